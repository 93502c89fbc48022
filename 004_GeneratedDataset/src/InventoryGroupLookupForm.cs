// Data form of tblInventoryGroupLookup.

namespace GeneratedDataset
{
	public class InventoryGroupLookupForm : DataForm<InventoryGroupLookupForm, InventoryGroupLookupData>
	{
		protected InventoryGroupLookupForm() { }

		public static InventoryGroupLookupData.tblInventoryGroupLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblInventoryGroupLookup; }
		}

		/// <summary>
		/// Adds the pair without checking first whether it already exists.
		/// </summary>
		public static bool AddRow(short InventoryGroupID, int InventoryID)
		{
			return Save(delegate { Table.AddtblInventoryGroupLookupRow(InventoryGroupID, InventoryID); });
		}

		public static bool DeleteRow(short InventoryGroupID, int InventoryID)
		{
			// The lookup uses both key columns; if either does not match, the method returns
			// false.
			InventoryGroupLookupData.tblInventoryGroupLookupRow row = Table.FindByInventoryGroupIDInventoryID(InventoryGroupID, InventoryID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
