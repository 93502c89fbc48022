namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for GCGroupLookupData.
	/// </summary>
	public class GCGroupLookupData : GeneratedDataset.GCGroupLookupData
	{

		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public GCGroupLookupData()
		{

		}


  }
}
