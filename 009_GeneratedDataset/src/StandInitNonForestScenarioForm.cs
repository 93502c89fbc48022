// Data form of tblStandInitNonForestScenario.
namespace GeneratedDataset
{
	public class StandInitNonForestScenarioForm : DataForm<StandInitNonForestScenarioForm, StandInitNonForestScenarioData>
	{
		protected StandInitNonForestScenarioForm() { }

		public static StandInitNonForestScenarioData.tblStandInitNonForestScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblStandInitNonForestScenario; }
		}

		public static bool AddRow(ref short StandInitNonForestAssumptionID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// The new key comes from Utilities.GetNextIndex, cast to short, and is written to the
			// ref parameter before the save runs, so the caller holds it even when Save returns
			// false.
			StandInitNonForestAssumptionID = (short)Utilities.GetNextIndex(Table);
			// A ref parameter cannot be used inside an anonymous method, so the key is copied to a
			// local for the delegate.
			short id = StandInitNonForestAssumptionID;
			return Save(delegate { Table.AddtblStandInitNonForestScenarioRow(Description, Name, id); }, doUpdate, doCommit);
		}

		public static bool DeleteRow(short StandInitNonForestAssumptionID, bool doUpdate, bool doCommit)
		{
			StandInitNonForestScenarioData.tblStandInitNonForestScenarioRow row = Table.FindByStandInitNonForestAssumptionID(StandInitNonForestAssumptionID);
			// An unknown key returns false and saves nothing.
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
