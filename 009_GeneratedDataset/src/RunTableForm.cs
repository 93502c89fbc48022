// Data form of tblRunTable; a run also keeps its length in tblRunTableDetails and its random seed in tblRandomSeed.
namespace GeneratedDataset
{
	/// <summary>
	/// Create and delete helpers for tblRunTable that also create or remove the run's
	/// tblRunTableDetails and random seed rows.
	/// </summary>
	public class RunTableForm : DataForm<RunTableForm, RunTableData>
	{
		protected RunTableForm() { }

		public static RunTableData.tblRunTableDataTable Table
		{
			get { return GetInstance.DataSet.tblRunTable; }
		}

		public static bool AddRow(ref int RunID, int runLength, string Name, string Description, short RunBiomassConversionScenarioID, short RunBiomassTurnoverScenarioID, short RunClimateScenarioID, short RunDisturbanceScenarioID, short RunDMScenarioID, short RunDOMTurnoverScenarioID, short RunGrowthScenarioID, short RunGrowthMultiplierScenarioID, short RunDisturbanceMultiplierScenarioID, int randSeedValue, bool isRandSeedOn, bool doUpdate, bool doCommit)
		{
			// The RunID is an int, so it needs no narrowing. It is copied to id because the
			// delegate cannot capture the ref parameter.
			RunID = Utilities.GetNextIndex(Table);
			int id = RunID;
			// There are three steps joined by &&: add the run row, add a details row unless one
			// exists for the ID, then add a seed row unless one exists. A false step skips the
			// rest, and an existing details row means runLength is never stored. The generated add
			// method puts RunDisturbanceMultiplierScenarioID before RunDisturbanceScenarioID.
			bool saved = Save(delegate { Table.AddtblRunTableRow(Description, Name, RunBiomassConversionScenarioID, RunBiomassTurnoverScenarioID, RunClimateScenarioID, RunDisturbanceMultiplierScenarioID, RunDisturbanceScenarioID, RunDMScenarioID, RunDOMTurnoverScenarioID, RunGrowthMultiplierScenarioID, RunGrowthScenarioID, id); }, doUpdate)
				&& (RunTableDetailsForm.Table.FindByRunID(id) != null || RunTableDetailsForm.AddRunLength(id, runLength, doUpdate))
				&& (RandomSeedForm.Table.FindByCBMRunID(id) != null || RandomSeedForm.AddRow(id, randSeedValue, isRandSeedOn));
			// The steps pass no commit flag, so one commit is made here, and only when all three
			// succeeded.
			if (saved && doCommit) Utilities.CommitTransaction();
			return saved;
		}

		public static bool DeleteRow(int RunID, bool doUpdate, bool doCommit)
		{
			RunTableData.tblRunTableRow row = Table.FindByRunID(RunID);
			if (row == null) return false;
			// The details and seed rows are deleted first with doCommit false and their results
			// ignored, so a run without them is still deleted. Only the final Save gets the
			// caller's doCommit.
			RunTableDetailsForm.DeleteRow(RunID, doUpdate, false);
			RandomSeedForm.DeleteRow(RunID, doUpdate, false);
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
