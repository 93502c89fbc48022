// Data form of tblStandInitDistScenarioLookup.
namespace GeneratedDataset
{
	public class StandInitDistScenarioLookupForm : DataForm<StandInitDistScenarioLookupForm, StandInitDistScenarioLookupData>
	{
		protected StandInitDistScenarioLookupForm() { }

		public static StandInitDistScenarioLookupData.tblStandInitDistScenarioLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblStandInitDistScenarioLookup; }
		}

		public static bool AddRow(short StandInitDistAssumptionID, short InventoryGroupID, short HistoricDistTypeID, short LastPassDistTypeID)
		{
			return Save(delegate { Table.AddtblStandInitDistScenarioLookupRow(HistoricDistTypeID, InventoryGroupID, LastPassDistTypeID, StandInitDistAssumptionID); });
		}

		public static bool AddRowWithDelay(short StandInitDistAssumptionID, short InventoryGroupID, short HistoricDistTypeID, short LastPassDistTypeID)
		{
			return Save(delegate { Table.AddtblStandInitDistScenarioLookupRow(HistoricDistTypeID, InventoryGroupID, LastPassDistTypeID, StandInitDistAssumptionID); }, false);
		}

		public static bool UpdateRow(short StandInitDistAssumptionID, short InventoryGroupID, short HistoricDistTypeID, short LastPassDistTypeID)
		{
			StandInitDistScenarioLookupData.tblStandInitDistScenarioLookupRow row = Table.FindByStandInitDistAssumptionIDInventoryGroupID(StandInitDistAssumptionID, InventoryGroupID);
			if (row == null) return false;
			return Save(delegate
			{
				row.HistoricDistTypeID = HistoricDistTypeID;
				row.LastPassDistTypeID = LastPassDistTypeID;
			});
		}

		public static bool DeleteRow(short StandInitDistAssumptionID, short InventoryGroupID)
		{
			StandInitDistScenarioLookupData.tblStandInitDistScenarioLookupRow row = Table.FindByStandInitDistAssumptionIDInventoryGroupID(StandInitDistAssumptionID, InventoryGroupID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
