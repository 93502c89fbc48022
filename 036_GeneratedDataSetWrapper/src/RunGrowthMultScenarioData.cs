namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for RunGrowthMultScenarioData.
	/// </summary>
	public class RunGrowthMultScenarioData : GeneratedDataset.RunGrowthMultScenarioData
	{

		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public RunGrowthMultScenarioData()
		{

		}


	}
}
