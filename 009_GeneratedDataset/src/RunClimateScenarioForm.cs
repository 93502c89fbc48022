// Data form of tblRunClimateScenario.
namespace GeneratedDataset
{
	public class RunClimateScenarioForm : DataForm<RunClimateScenarioForm, RunClimateScenarioData>
	{
		protected RunClimateScenarioForm() { }

		public static RunClimateScenarioData.tblRunClimateScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblRunClimateScenario; }
		}

		public static bool AddRow(ref short RunClimateScenarioID, string Name, string Description)
		{
			RunClimateScenarioID = (short)Utilities.GetNextIndex(Table);
			short id = RunClimateScenarioID;
			return Save(delegate { Table.AddtblRunClimateScenarioRow(Description, Name, id); });
		}

		public static bool UpdateRow(short RunClimateScenarioID, string Name, string Description)
		{
			RunClimateScenarioData.tblRunClimateScenarioRow row = Table.FindByRunClimateScenarioID(RunClimateScenarioID);
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
			});
		}

		public static bool DeleteRow(short RunClimateScenarioID)
		{
			RunClimateScenarioData.tblRunClimateScenarioRow row = Table.FindByRunClimateScenarioID(RunClimateScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
