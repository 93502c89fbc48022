// Data form of tblRunDistMultScenario.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update and delete helpers for tblRunDistMultScenario, keyed by a short
	/// RunDisturbanceMultiplierScenarioID; each one forwards doUpdate and doCommit to Save.
	/// </summary>
	public class RunDistMultScenarioForm : DataForm<RunDistMultScenarioForm, RunDistMultScenarioData>
	{
		protected RunDistMultScenarioForm() { }

		public static RunDistMultScenarioData.tblRunDistMultScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblRunDistMultScenario; }
		}

		public static bool AddRow(ref short RunDisturbanceMultiplierScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// The new ID comes from Utilities.GetNextIndex and is narrowed to short. It is written
			// to the ref parameter before the save, so the caller sees it even when Save returns
			// false.
			RunDisturbanceMultiplierScenarioID = (short)Utilities.GetNextIndex(Table);
			// The value is copied to a local because the anonymous method cannot capture a ref
			// parameter.
			short id = RunDisturbanceMultiplierScenarioID;
			return Save(delegate { Table.AddtblRunDistMultScenarioRow(Description, Name, id); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(short RunDisturbanceMultiplierScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			RunDistMultScenarioData.tblRunDistMultScenarioRow row = Table.FindByRunDisturbanceMultiplierScenarioID(RunDisturbanceMultiplierScenarioID);
			// An unknown ID returns false and Save is never called.
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
			}, doUpdate, doCommit);
		}

		/// <summary>
		/// This deletes only this table's row; the code does not touch lookup rows that carry the
		/// same ID.
		/// </summary>
		public static bool DeleteRow(short RunDisturbanceMultiplierScenarioID, bool doUpdate, bool doCommit)
		{
			RunDistMultScenarioData.tblRunDistMultScenarioRow row = Table.FindByRunDisturbanceMultiplierScenarioID(RunDisturbanceMultiplierScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
