namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for DisturbanceGroupScenarioData.
	/// </summary>
	public class DisturbanceGroupScenarioData : GeneratedDataset.DisturbanceGroupScenarioData
	{

		/// <summary>
		/// Empty constructor. All data members come from the generated base class.
		/// </summary>
		public DisturbanceGroupScenarioData()
		{

		}


	}
}
