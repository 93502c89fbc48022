namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for RunTableData.
	/// </summary>
	public class RunTableData : GeneratedDataset.RunTableData
	{
		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public RunTableData()
		{
		}

  }
}
