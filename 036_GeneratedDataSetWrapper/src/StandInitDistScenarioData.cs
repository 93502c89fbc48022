namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for StandInitDistScenarioData.
	/// </summary>
	public class StandInitDistScenarioData : GeneratedDataset.StandInitDistScenarioData
	{

		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public StandInitDistScenarioData()
		{

		}


  }
}
