// Data form of tblInventory.

namespace GeneratedDataset
{
	public class InventoryForm : DataForm<InventoryForm, InventoryData>
	{
		protected InventoryForm() { }

		public static InventoryData.tblInventoryDataTable Table
		{
			get { return GetInstance.DataSet.tblInventory; }
		}

		public static bool AddRow(ref int InventoryID, int SPUID, int ClassifierSetID, short Age, float Area, int PolygonID, short Delay, short LandClass)
		{
			// The ID goes back through the ref parameter first. The empty Save runs only when
			// AddRowWithDelay succeeded, because && short-circuits.
			InventoryID = Utilities.GetNextIndex(Table);
			return AddRowWithDelay(InventoryID, SPUID, ClassifierSetID, Age, Area, PolygonID, Delay, LandClass) && Save(delegate { });
		}

		public static bool AddRowWithDelay(int InventoryID, int SPUID, int ClassifierSetID, short Age, float Area, int PolygonID, short Delay, short LandClass)
		{
			// The caller supplies the ID, and Save gets false as its second argument. AddRow
			// follows this with an empty Save, so a batch of these calls can end with one such
			// Save.
			return Save(delegate { Table.AddtblInventoryRow(Age, Area, ClassifierSetID, Delay, InventoryID, LandClass, PolygonID, SPUID); }, false);
		}

		public static bool DeleteRow(int InventoryID)
		{
			InventoryData.tblInventoryRow row = Table.FindByInventoryID(InventoryID);
			if (row == null) return false;
			// An unknown ID returns false.
			return Save(delegate { row.Delete(); });
		}

		public static bool IsSpatial()
		{
			// True as soon as one current row has a PolygonID other than -1; an empty table gives
			// false.
			return Table.Select("PolygonID <> -1").Length > 0;
		}
	}
}
