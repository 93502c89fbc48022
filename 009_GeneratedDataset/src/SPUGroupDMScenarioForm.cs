// Data form of tblSPUGroupDMScenario.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update and delete helpers for tblSPUGroupDMScenario, keyed by an int
	/// SPUGroupDMScenarioID; each passes doUpdate and doCommit on to Save.
	/// </summary>
	public class SPUGroupDMScenarioForm : DataForm<SPUGroupDMScenarioForm, SPUGroupDMScenarioData>
	{
		protected SPUGroupDMScenarioForm() { }

		public static SPUGroupDMScenarioData.tblSPUGroupDMScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblSPUGroupDMScenario; }
		}

		public static bool AddRow(ref int SPUGroupDMScenarioID, string Name, string Description, short DistTypeID, short SPUGroupID, bool doUpdate, bool doCommit)
		{
			// The int index is used without narrowing and returned through ref before the save. It
			// is then copied to id because ref parameters cannot be captured by the delegate.
			SPUGroupDMScenarioID = Utilities.GetNextIndex(Table);
			int id = SPUGroupDMScenarioID;
			// The generated add method takes Description, DistTypeID, Name, ID and SPUGroupID in
			// that order, not the order of the parameters.
			return Save(delegate { Table.AddtblSPUGroupDMScenarioRow(Description, DistTypeID, Name, id, SPUGroupID); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(int SPUGroupDMScenarioID, string Name, string Description, short DistTypeID, short SPUGroupID, bool doUpdate, bool doCommit)
		{
			SPUGroupDMScenarioData.tblSPUGroupDMScenarioRow row = Table.FindBySPUGroupDMScenarioID(SPUGroupDMScenarioID);
			// An unknown ID returns false before Save.
			if (row == null) return false;
			// All four non-key columns are replaced, so callers pass current values for the fields
			// they keep.
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
				row.DistTypeID = DistTypeID;
				row.SPUGroupID = SPUGroupID;
			}, doUpdate, doCommit);
		}

		public static bool DeleteRow(int SPUGroupDMScenarioID, bool doUpdate, bool doCommit)
		{
			SPUGroupDMScenarioData.tblSPUGroupDMScenarioRow row = Table.FindBySPUGroupDMScenarioID(SPUGroupDMScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
