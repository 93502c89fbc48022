namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for RunGrowthMultScenarioLookupData.
	/// </summary>
	public class RunGrowthMultScenarioLookupData : GeneratedDataset.RunGrowthMultScenarioLookupData
	{

		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public RunGrowthMultScenarioLookupData()
		{

		}


  }
}
