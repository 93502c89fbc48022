// Data form of tblRunDMScenario.
namespace GeneratedDataset
{
	/// <summary>
	/// Static create, update and delete helpers over the tblRunDMScenario table, keyed by a short
	/// RunDMScenarioID; each method returns false or the result of Save, and passes doUpdate and
	/// doCommit on to it.
	/// </summary>
	public class RunDMScenarioForm : DataForm<RunDMScenarioForm, RunDMScenarioData>
	{
		protected RunDMScenarioForm() { }

		public static RunDMScenarioData.tblRunDMScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblRunDMScenario; }
		}

		public static bool AddRow(ref short RunDMScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// The new key comes from Utilities.GetNextIndex on this table and is narrowed to
			// short, the key column's type. It is handed back through ref before the save, so the
			// caller holds it even if Save returns false.
			RunDMScenarioID = (short)Utilities.GetNextIndex(Table);
			// An anonymous method cannot capture a ref parameter, so the value is copied to a
			// local for the delegate.
			short id = RunDMScenarioID;
			return Save(delegate { Table.AddtblRunDMScenarioRow(Description, Name, id); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(short RunDMScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			RunDMScenarioData.tblRunDMScenarioRow row = Table.FindByRunDMScenarioID(RunDMScenarioID);
			// An unknown ID returns false without calling Save.
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
			}, doUpdate, doCommit);
		}

		public static bool DeleteRow(short RunDMScenarioID, bool doUpdate, bool doCommit)
		{
			RunDMScenarioData.tblRunDMScenarioRow row = Table.FindByRunDMScenarioID(RunDMScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
