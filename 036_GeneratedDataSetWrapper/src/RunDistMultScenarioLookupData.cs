namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for RunDistMultScenarioLookupData.
	/// </summary>
	public class RunDistMultScenarioLookupData : GeneratedDataset.RunDistMultScenarioLookupData
	{

		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public RunDistMultScenarioLookupData()
		{

		}


  }
}
