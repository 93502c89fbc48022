namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for RunClimateScenarioData.
	/// </summary>
	public class RunClimateScenarioData : GeneratedDataset.RunClimateScenarioData
	{

		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public RunClimateScenarioData()
		{

		}


  }
}
