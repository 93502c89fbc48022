// Data form of tblRunDisturbanceScenario.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update and delete helpers for tblRunDisturbanceScenario, keyed by a short
	/// RunDisturbanceScenarioID; each forwards doUpdate and doCommit to Save.
	/// </summary>
	public class RunDisturbanceScenarioForm : DataForm<RunDisturbanceScenarioForm, RunDisturbanceScenarioData>
	{
		protected RunDisturbanceScenarioForm() { }

		public static RunDisturbanceScenarioData.tblRunDisturbanceScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblRunDisturbanceScenario; }
		}

		public static bool AddRow(ref short RunDisturbanceScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// The new key from Utilities.GetNextIndex is narrowed to short and returned through
			// ref. It is then copied to id, because the anonymous method cannot capture a ref
			// parameter.
			RunDisturbanceScenarioID = (short)Utilities.GetNextIndex(Table);
			short id = RunDisturbanceScenarioID;
			return Save(delegate { Table.AddtblRunDisturbanceScenarioRow(Description, Name, id); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(short RunDisturbanceScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			RunDisturbanceScenarioData.tblRunDisturbanceScenarioRow row = Table.FindByRunDisturbanceScenarioID(RunDisturbanceScenarioID);
			// A missing row returns false before Save is reached.
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
			}, doUpdate, doCommit);
		}

		/// <summary>
		/// This removes only the scenario row. Rows in tblRunDisturbanceScenarioLookup with the
		/// same RunDisturbanceScenarioID are left to the lookup form.
		/// </summary>
		public static bool DeleteRow(short RunDisturbanceScenarioID, bool doUpdate, bool doCommit)
		{
			RunDisturbanceScenarioData.tblRunDisturbanceScenarioRow row = Table.FindByRunDisturbanceScenarioID(RunDisturbanceScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
