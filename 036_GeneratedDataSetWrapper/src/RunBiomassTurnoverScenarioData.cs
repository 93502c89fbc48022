namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for RunBiomassTurnoverScenarioData.
	/// </summary>
	public class RunBiomassTurnoverScenarioData : GeneratedDataset.RunBiomassTurnoverScenarioData
	{

		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public RunBiomassTurnoverScenarioData()
		{

		}


  }
}
