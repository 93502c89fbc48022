// Data form of tblSPUGroupTRScenario.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update, delete and lookup helpers for tblSPUGroupTRScenario, keyed by an int ID; the
	/// first three forward doUpdate and doCommit to Save.
	/// </summary>
	public class SPUGroupTRScenarioForm : DataForm<SPUGroupTRScenarioForm, SPUGroupTRScenarioData>
	{
		protected SPUGroupTRScenarioForm() { }

		public static SPUGroupTRScenarioData.tblSPUGroupTRScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblSPUGroupTRScenario; }
		}

		public static bool AddRow(ref int SPUGroupTRScenarioID, string Name, string Description, int DistTypeID, short SPUGroupID, bool doUpdate, bool doCommit)
		{
			// The int index is used as is and returned through ref. It is then copied to id
			// because the delegate cannot capture a ref parameter.
			SPUGroupTRScenarioID = Utilities.GetNextIndex(Table);
			int id = SPUGroupTRScenarioID;
			// DistTypeID arrives as an int and is cast to the column's short type, here and in
			// UpdateRow.
			return Save(delegate { Table.AddtblSPUGroupTRScenarioRow(Description, (short)DistTypeID, Name, SPUGroupID, id); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(int SPUGroupTRScenarioID, string Name, string Description, int DistTypeID, short SPUGroupID, bool doUpdate, bool doCommit)
		{
			SPUGroupTRScenarioData.tblSPUGroupTRScenarioRow row = Table.FindBySPUGroupTRScenarioID(SPUGroupTRScenarioID);
			// An unknown ID returns false without calling Save.
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
				row.DistTypeID = (short)DistTypeID;
				row.SPUGroupID = SPUGroupID;
			}, doUpdate, doCommit);
		}

		public static bool DeleteRow(int SPUGroupTRScenarioID, bool doUpdate, bool doCommit)
		{
			SPUGroupTRScenarioData.tblSPUGroupTRScenarioRow row = Table.FindBySPUGroupTRScenarioID(SPUGroupTRScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}

		/// <summary>
		/// Returns the key of the first row that Select yields for the disturbance type, or
		/// Utilities.UN_DEFINED when none match. If several scenarios share the type, which one is
		/// returned depends on Select's order.
		/// </summary>
		public static int GetSPUGrpTRIDByDistType(short DistTypeID)
		{
			foreach (SPUGroupTRScenarioData.tblSPUGroupTRScenarioRow row in Table.Select("DistTypeID = " + DistTypeID))
			{
				return row.SPUGroupTRScenarioID;
			}
			return Utilities.UN_DEFINED;
		}
	}
}
