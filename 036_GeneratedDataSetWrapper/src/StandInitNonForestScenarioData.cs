namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for StandInitNonForestScenarioData.
	/// </summary>
	public class StandInitNonForestScenarioData : GeneratedDataset.StandInitNonForestScenarioData
	{

		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public StandInitNonForestScenarioData()
		{
		}

  }
}
