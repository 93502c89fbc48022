// Data form of tblStandInitHistoricGCLookup.
namespace GeneratedDataset
{
	public class StandInitHistoricGCLookupForm : DataForm<StandInitHistoricGCLookupForm, StandInitHistoricGCLookupData>
	{
		protected StandInitHistoricGCLookupForm() { }

		public static StandInitHistoricGCLookupData.tblStandInitHistoricGCLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblStandInitHistoricGCLookup; }
		}

		public static bool AddRow(short StandInitGCAssumptionID, short InventoryGroupID, short HistoricGCID, short LastPassGCID)
		{
			return Save(delegate { Table.AddtblStandInitHistoricGCLookupRow(HistoricGCID, InventoryGroupID, LastPassGCID, StandInitGCAssumptionID); });
		}

		public static bool AddRowWithDelay(short StandInitGCAssumptionID, short InventoryGroupID, short HistoricGCID, short LastPassGCID)
		{
			return Save(delegate { Table.AddtblStandInitHistoricGCLookupRow(HistoricGCID, InventoryGroupID, LastPassGCID, StandInitGCAssumptionID); }, false);
		}

		public static bool DeleteRow(short StandInitGCAssumptionID, short InventoryGroupID)
		{
			StandInitHistoricGCLookupData.tblStandInitHistoricGCLookupRow row = Table.FindByStandInitGCAssumptionIDInventoryGroupID(StandInitGCAssumptionID, InventoryGroupID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
