// Data form of tblSPU.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update and delete helpers for tblSPU, keyed by an int SPUID; each forwards doUpdate
	/// and doCommit to Save.
	/// </summary>
	public class SPUForm : DataForm<SPUForm, SPUData>
	{
		protected SPUForm() { }

		public static SPUData.tblSPUDataTable Table
		{
			get { return GetInstance.DataSet.tblSPU; }
		}

		public static bool AddRow(ref int SPUID, short AdminBoundaryID, int DefaultSPUID, short EcoBoundaryID, int MapsheetID, bool SPUOnOffSwitch, bool doUpdate, bool doCommit)
		{
			// SPUID is an int column, so the index from Utilities.GetNextIndex is used without
			// narrowing. It is returned through ref and copied to id for the delegate, which
			// cannot capture a ref parameter.
			SPUID = Utilities.GetNextIndex(Table);
			int id = SPUID;
			return Save(delegate { Table.AddtblSPURow(AdminBoundaryID, DefaultSPUID, EcoBoundaryID, MapsheetID, id, SPUOnOffSwitch); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(int SPUID, short AdminBoundaryID, int DefaultSPUID, short EcoBoundaryID, int MapsheetID, bool SPUOnOffSwitch, bool doUpdate, bool doCommit)
		{
			SPUData.tblSPURow row = Table.FindBySPUID(SPUID);
			// An unknown SPUID returns false before Save.
			if (row == null) return false;
			// All five non-key columns are overwritten, so callers must supply current values for
			// fields they keep.
			return Save(delegate
			{
				row.AdminBoundaryID = AdminBoundaryID;
				row.DefaultSPUID = DefaultSPUID;
				row.EcoBoundaryID = EcoBoundaryID;
				row.MapsheetID = MapsheetID;
				row.SPUOnOffSwitch = SPUOnOffSwitch;
			}, doUpdate, doCommit);
		}

		public static bool DeleteRow(int SPUID, bool doUpdate, bool doCommit)
		{
			SPUData.tblSPURow row = Table.FindBySPUID(SPUID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
