// Data form of tblGCGroup.

namespace GeneratedDataset
{
	public class GCGroupForm : DataForm<GCGroupForm, GCGroupData>
	{
		protected GCGroupForm() { }

		public static GCGroupData.tblGCGroupDataTable Table
		{
			get { return GetInstance.DataSet.tblGCGroup; }
		}

		public static bool AddRow(ref short GCGroupID, string GCGroupName)
		{
			// The index is cast to short, the type of GCGroupID, and the local copy lets the
			// delegate use it.
			GCGroupID = (short)Utilities.GetNextIndex(Table);
			short id = GCGroupID;
			return Save(delegate { Table.AddtblGCGroupRow(id, GCGroupName); });
		}

		public static bool DeleteRow(short GCGroupID)
		{
			GCGroupData.tblGCGroupRow row = Table.FindByGCGroupID(GCGroupID);
			if (row == null) return false;
			// An unknown ID returns false before Save.
			return Save(delegate { row.Delete(); });
		}
	}
}
