// Data form of tblStandInitHistoricGCScenario.
namespace GeneratedDataset
{
	public class StandInitHistoricGCScenarioForm : DataForm<StandInitHistoricGCScenarioForm, StandInitHistoricGCScenarioData>
	{
		protected StandInitHistoricGCScenarioForm() { }

		public static StandInitHistoricGCScenarioData.tblStandInitHistoricGCScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblStandInitHistoricGCScenario; }
		}

		public static bool AddRow(ref short StandInitGCAssumptionID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			StandInitGCAssumptionID = (short)Utilities.GetNextIndex(Table);
			short id = StandInitGCAssumptionID;
			return Save(delegate { Table.AddtblStandInitHistoricGCScenarioRow(Description, Name, id); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(short StandInitGCAssumptionID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			StandInitHistoricGCScenarioData.tblStandInitHistoricGCScenarioRow row = Table.FindByStandInitGCAssumptionID(StandInitGCAssumptionID);
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
			}, doUpdate, doCommit);
		}

		public static bool DeleteRow(short StandInitGCAssumptionID, bool doUpdate, bool doCommit)
		{
			StandInitHistoricGCScenarioData.tblStandInitHistoricGCScenarioRow row = Table.FindByStandInitGCAssumptionID(StandInitGCAssumptionID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
