// Data form of tblRunGrowthScenarioLookup.
using System.Data;

namespace GeneratedDataset
{
	/// <summary>
	/// Adds and deletes rows of tblRunGrowthScenarioLookup, which link a RunGrowthScenarioID to an
	/// SPUGroupGrowthScenarioID and an SPUID. Both delete methods go through DeleteRows and differ
	/// only in their filter.
	/// </summary>
	public class RunGrowthScenarioLookupForm : DataForm<RunGrowthScenarioLookupForm, RunGrowthScenarioLookupData>
	{
		protected RunGrowthScenarioLookupForm() { }

		public static RunGrowthScenarioLookupData.tblRunGrowthScenarioLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblRunGrowthScenarioLookup; }
		}

		public static bool AddRow(short RunGrowthScenarioID, short SPUGroupGrowthScenarioID, int SPUID)
		{
			return Save(delegate { Table.AddtblRunGrowthScenarioLookupRow(RunGrowthScenarioID, SPUGroupGrowthScenarioID, SPUID); });
		}

		/// <summary>
		/// Removes every row for the run scenario and SPU group scenario; for example, 1 and 4
		/// filter on "RunGrowthScenarioID = 1 AND SPUGroupGrowthScenarioID = 4".
		/// </summary>
		public static bool DeleteLookupRow(short RunGrowthScenarioID, short SPUGroupGrowthScenarioID)
		{
			return DeleteRows("RunGrowthScenarioID = " + RunGrowthScenarioID + " AND SPUGroupGrowthScenarioID = " + SPUGroupGrowthScenarioID);
		}

		/// <summary>
		/// The same as DeleteLookupRow, but matches on SPUID, so it removes that SPU's rows across
		/// all group scenarios of the run scenario.
		/// </summary>
		public static bool deleteLookupRowBySpuid(short RunGrowthScenarioID, int SPUID)
		{
			return DeleteRows("RunGrowthScenarioID = " + RunGrowthScenarioID + " AND SPUID = " + SPUID);
		}

		/// <summary>
		/// Shared by both deletes: it returns false when the filter matches nothing. Otherwise it
		/// deletes all matched rows inside one Save call, with no flags.
		/// </summary>
		private static bool DeleteRows(string filter)
		{
			DataRow[] rows = Table.Select(filter);
			if (rows.Length == 0) return false;
			return Save(delegate
			{
				foreach (DataRow row in rows) row.Delete();
			});
		}
	}
}
