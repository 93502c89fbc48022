// Data form of tblInventoryGroup.

namespace GeneratedDataset
{
	public class InventoryGroupForm : DataForm<InventoryGroupForm, InventoryGroupData>
	{
		protected InventoryGroupForm() { }

		public static InventoryGroupData.tblInventoryGroupDataTable Table
		{
			get { return GetInstance.DataSet.tblInventoryGroup; }
		}

		public static bool AddRow(ref short InventoryGroupID, string Name)
		{
			// The short cast matches the ID column, and the local copy is what the delegate
			// captures.
			InventoryGroupID = (short)Utilities.GetNextIndex(Table);
			short id = InventoryGroupID;
			return Save(delegate { Table.AddtblInventoryGroupRow(id, Name); });
		}

		public static bool DeleteRow(short InventoryGroupID)
		{
			InventoryGroupData.tblInventoryGroupRow row = Table.FindByInventoryGroupID(InventoryGroupID);
			if (row == null) return false;
			// An unknown ID returns false without calling Save.
			return Save(delegate { row.Delete(); });
		}
	}
}
