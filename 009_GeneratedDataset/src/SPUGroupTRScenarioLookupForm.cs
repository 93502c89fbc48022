// Data form of tblSPUGroupTRScenarioLookup.
using System.Collections;
using System.Data;

namespace GeneratedDataset
{
	public class SPUGroupTRScenarioLookupForm : DataForm<SPUGroupTRScenarioLookupForm, SPUGroupTRScenarioLookupData>
	{
		protected SPUGroupTRScenarioLookupForm() { }

		public static SPUGroupTRScenarioLookupData.tblSPUGroupTRScenarioLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblSPUGroupTRScenarioLookup; }
		}

		public static bool AddRow(int SPUGroupTRScenarioID, int ClassifierSetID, int OptionID, int BeginSWAge, int EndSWAge, int BeginHWAge, int EndHWAge)
		{
			return Save(delegate { Table.AddtblSPUGroupTRScenarioLookupRow(BeginHWAge, BeginSWAge, ClassifierSetID, EndHWAge, EndSWAge, OptionID, SPUGroupTRScenarioID); });
		}

		public static bool UpdateRowSpecial(int SPUGroupTRScenarioID, int ClassifierSetID, int OptionID, int BeginSWAge, int EndSWAge, int BeginHWAge, int EndHWAge)
		{
			DataRow[] rows = Table.Select("SPUGroupTRScenarioID = " + SPUGroupTRScenarioID + " AND ClassifierSetID = " + ClassifierSetID + " AND OptionID = " + OptionID);
			if (rows.Length == 0) return false;
			return Save(delegate
			{
				foreach (DataRow row in rows)
				{
					row.Delete();
					Table.AddtblSPUGroupTRScenarioLookupRow(BeginHWAge, BeginSWAge, ClassifierSetID, EndHWAge, EndSWAge, OptionID, SPUGroupTRScenarioID);
				}
			});
		}

		public static bool DeleteRow(int SPUGroupTRScenarioID, int ClassifierSetID, int BeginSWAge, int EndSWAge, int BeginHWAge, int EndHWAge)
		{
			SPUGroupTRScenarioLookupData.tblSPUGroupTRScenarioLookupRow row = Table.FindBySPUGroupTRScenarioIDClassifierSetIDBeginSWAgeEndSWAgeBeginHWAgeEndHWAge(SPUGroupTRScenarioID, ClassifierSetID, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}

		public static ArrayList GetClassifierSetIDsFilteredBySPUGroupTrID(int SPUGroupTRScenarioID)
		{
			ArrayList ids = new ArrayList();
			foreach (DataRow row in Table.Select("SPUGroupTRScenarioID = " + SPUGroupTRScenarioID))
			{
				if (!ids.Contains(row["ClassifierSetID"])) ids.Add(row["ClassifierSetID"]);
			}
			return ids;
		}
	}
}
