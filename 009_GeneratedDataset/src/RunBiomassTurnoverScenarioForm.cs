// Data form of tblRunBiomassTurnoverScenario.
namespace GeneratedDataset
{
	public class RunBiomassTurnoverScenarioForm : DataForm<RunBiomassTurnoverScenarioForm, RunBiomassTurnoverScenarioData>
	{
		protected RunBiomassTurnoverScenarioForm() { }

		public static RunBiomassTurnoverScenarioData.tblRunBiomassTurnoverScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblRunBiomassTurnoverScenario; }
		}

		public static bool AddRow(ref short RunBiomassTurnoverScenarioID, string Name, string Description)
		{
			RunBiomassTurnoverScenarioID = (short)Utilities.GetNextIndex(Table);
			short id = RunBiomassTurnoverScenarioID;
			return Save(delegate { Table.AddtblRunBiomassTurnoverScenarioRow(Description, Name, id); });
		}

		public static bool UpdateRow(short RunBiomassTurnoverScenarioID, string Name, string Description)
		{
			RunBiomassTurnoverScenarioData.tblRunBiomassTurnoverScenarioRow row = Table.FindByRunBiomassTurnoverScenarioID(RunBiomassTurnoverScenarioID);
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
			});
		}

		public static bool DeleteRow(short RunBiomassTurnoverScenarioID)
		{
			RunBiomassTurnoverScenarioData.tblRunBiomassTurnoverScenarioRow row = Table.FindByRunBiomassTurnoverScenarioID(RunBiomassTurnoverScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
