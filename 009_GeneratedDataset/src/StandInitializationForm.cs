// Data form of the project's tblStandInitialization.
namespace GeneratedDataset
{
	public class StandInitializationForm : DataForm<StandInitializationForm, StandInitializationData>
	{
		/// <summary>
		/// Protected so that instances come only from GetInstance, which creates them through
		/// Activator with non-public access.
		/// </summary>
		protected StandInitializationForm() { }

		public static StandInitializationData.tblStandInitializationDataTable Table
		{
			get { return GetInstance.DataSet.tblStandInitialization; }
		}

		public static bool AddRow(ref int StandInitID, string Name, string Description, short RunBiomassConversionScenarioID, short RunBiomassTurnoverScenarioID, short RunClimateScenarioID, short RunDMScenarioID, short RunDOMTurnoverScenarioID, short RunGrowthScenarioID, int StabilizeMaxPasses, short RunGrowthMultiplierScenarioID, short StandInitDistAssumptionID, short StandInitGCAssumptionID, short StandInitNonForestAssumptionID, bool doUpdate, bool doCommit)
		{
			// The ref parameter receives the new key before the save, so it holds it even if Save
			// fails.
			StandInitID = Utilities.GetNextIndex(Table);
			int id = StandInitID;
			// The generated add method takes the columns sorted by name, with Description first
			// and the new key between StandInitGCAssumptionID and StandInitNonForestAssumptionID,
			// so the argument order differs from this method's parameters; it uses the local id
			// because a ref parameter cannot be captured.
			return Save(delegate { Table.AddtblStandInitializationRow(Description, Name, RunBiomassConversionScenarioID, RunBiomassTurnoverScenarioID, RunClimateScenarioID, RunDMScenarioID, RunDOMTurnoverScenarioID, RunGrowthMultiplierScenarioID, RunGrowthScenarioID, StabilizeMaxPasses, StandInitDistAssumptionID, StandInitGCAssumptionID, id, StandInitNonForestAssumptionID); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(int StandInitID, string Name, string Description, short RunBiomassConversionScenarioID, short RunBiomassTurnoverScenarioID, short RunClimateScenarioID, short RunDMScenarioID, short RunDOMTurnoverScenarioID, short RunGrowthScenarioID, int StabilizeMaxPasses, short RunGrowthMultiplierScenarioID, short StandInitDistAssumptionID, short StandInitGCAssumptionID, short StandInitNonForestAssumptionID, bool doUpdate, bool doCommit)
		{
			// An unknown StandInitID returns false before anything is changed.
			StandInitializationData.tblStandInitializationRow row = Table.FindByStandInitID(StandInitID);
			if (row == null) return false;
			// All assignments run inside one Save; if any of them or the write fails, Save rejects
			// every pending change in the data set, not only these.
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
				row.RunBiomassConversionScenarioID = RunBiomassConversionScenarioID;
				row.RunBiomassTurnoverScenarioID = RunBiomassTurnoverScenarioID;
				row.RunClimateScenarioID = RunClimateScenarioID;
				row.RunDMScenarioID = RunDMScenarioID;
				row.RunDOMTurnoverScenarioID = RunDOMTurnoverScenarioID;
				row.RunGrowthScenarioID = RunGrowthScenarioID;
				row.StabilizeMaxPasses = StabilizeMaxPasses;
				row.RunGrowthMultiplierScenarioID = RunGrowthMultiplierScenarioID;
				row.StandInitDistAssumptionID = StandInitDistAssumptionID;
				row.StandInitGCAssumptionID = StandInitGCAssumptionID;
				row.StandInitNonForestAssumptionID = StandInitNonForestAssumptionID;
			}, doUpdate, doCommit);
		}

		public static bool DeleteRow(int StandInitID, bool doUpdate, bool doCommit)
		{
			StandInitializationData.tblStandInitializationRow row = Table.FindByStandInitID(StandInitID);
			// As in UpdateRow, a missing row returns false; Delete only marks the row, and the
			// database sees it when doUpdate is true or a later UpdateDataSet runs.
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
