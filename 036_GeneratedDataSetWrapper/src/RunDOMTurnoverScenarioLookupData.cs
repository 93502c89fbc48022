using GeneratedDataset;



namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Class defines functions that overide default Enterprise functions due to the need to
	/// add form-based funtions that require SIT specific information.	
	/// </summary>
	public class RunDOMTurnoverScenarioLookupData : GeneratedDataset.RunDOMTurnoverScenarioLookupData
	{
		
	}
}
