// Data form of tblSPUGroup.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update and delete helpers for tblSPUGroup, whose only non-key column is Description;
	/// each forwards doUpdate and doCommit to Save.
	/// </summary>
	public class SPUGroupForm : DataForm<SPUGroupForm, SPUGroupData>
	{
		protected SPUGroupForm() { }

		public static SPUGroupData.tblSPUGroupDataTable Table
		{
			get { return GetInstance.DataSet.tblSPUGroup; }
		}

		public static bool AddRow(ref short SPUGroupID, string Description, bool doUpdate, bool doCommit)
		{
			// The index from Utilities.GetNextIndex is narrowed to the short key type and returned
			// through ref. It is copied to id because the delegate cannot capture a ref parameter.
			SPUGroupID = (short)Utilities.GetNextIndex(Table);
			short id = SPUGroupID;
			return Save(delegate { Table.AddtblSPUGroupRow(Description, id); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(short SPUGroupID, string Description, bool doUpdate, bool doCommit)
		{
			SPUGroupData.tblSPUGroupRow row = Table.FindBySPUGroupID(SPUGroupID);
			// An unknown group returns false without calling Save.
			if (row == null) return false;
			return Save(delegate { row.Description = Description; }, doUpdate, doCommit);
		}

		public static bool DeleteRow(short SPUGroupID, bool doUpdate, bool doCommit)
		{
			SPUGroupData.tblSPUGroupRow row = Table.FindBySPUGroupID(SPUGroupID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
