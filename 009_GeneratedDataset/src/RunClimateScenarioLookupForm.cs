// Data form of tblRunClimateScenarioLookup.
using System.Collections;
using System.Data;

namespace GeneratedDataset
{
	public class RunClimateScenarioLookupForm : DataForm<RunClimateScenarioLookupForm, RunClimateScenarioLookupData>
	{
		protected RunClimateScenarioLookupForm() { }

		public static RunClimateScenarioLookupData.tblRunClimateScenarioLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblRunClimateScenarioLookup; }
		}

		public static bool AddRow(short RunClimateScenarioID, int SPUGroupClimateScenarioID, int SPUID)
		{
			return Save(delegate { Table.AddtblRunClimateScenarioLookupRow(RunClimateScenarioID, SPUGroupClimateScenarioID, SPUID); });
		}

		public static bool DeleteRow(short RunClimateScenarioID, int SPUID)
		{
			RunClimateScenarioLookupData.tblRunClimateScenarioLookupRow row = Table.FindByRunClimateScenarioIDSPUID(RunClimateScenarioID, SPUID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}

		public static ArrayList getSpuGroupClimateScenarioIDsByLookupRunClimate(short RunClimateScenarioID)
		{
			ArrayList ids = new ArrayList();
			foreach (DataRow row in Table.Select("RunClimateScenarioID = " + RunClimateScenarioID))
			{
				if (!ids.Contains(row["SPUGroupClimateScenarioID"])) ids.Add(row["SPUGroupClimateScenarioID"]);
			}
			return ids;
		}
	}
}
