// Data form of tblStandInitDistScenario.
namespace GeneratedDataset
{
	public class StandInitDistScenarioForm : DataForm<StandInitDistScenarioForm, StandInitDistScenarioData>
	{
		protected StandInitDistScenarioForm() { }

		public static StandInitDistScenarioData.tblStandInitDistScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblStandInitDistScenario; }
		}

		public static bool AddRow(ref short StandInitDistAssumptionID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			StandInitDistAssumptionID = (short)Utilities.GetNextIndex(Table);
			short id = StandInitDistAssumptionID;
			return Save(delegate { Table.AddtblStandInitDistScenarioRow(Description, Name, id); }, doUpdate, doCommit);
		}

		public static bool DeleteRow(short StandInitDistAssumptionID, bool doUpdate, bool doCommit)
		{
			StandInitDistScenarioData.tblStandInitDistScenarioRow row = Table.FindByStandInitDistAssumptionID(StandInitDistAssumptionID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
