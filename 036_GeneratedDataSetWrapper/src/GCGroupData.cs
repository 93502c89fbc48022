namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for GCGroupData.
	/// </summary>
	public class GCGroupData : GeneratedDataset.GCGroupData
	{
		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public GCGroupData()
		{
		}

	}
}
