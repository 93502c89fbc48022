// Data form of tblRunDMScenarioLookup.
using System.Data;

namespace GeneratedDataset
{
	/// <summary>
	/// Adds and deletes rows of tblRunDMScenarioLookup; a delete addresses rows by the pair
	/// RunDMScenarioID and SPUGroupDMScenarioID rather than by a single key.
	/// </summary>
	public class RunDMScenarioLookupForm : DataForm<RunDMScenarioLookupForm, RunDMScenarioLookupData>
	{
		protected RunDMScenarioLookupForm() { }

		public static RunDMScenarioLookupData.tblRunDMScenarioLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblRunDMScenarioLookup; }
		}

		public static bool AddRow(short RunDMScenarioID, int SPUGroupDMScenarioID, int SPUID, short DistTypeID, bool doUpdate, bool doCommit)
		{
			return Save(delegate { Table.AddtblRunDMScenarioLookupRow(DistTypeID, RunDMScenarioID, SPUGroupDMScenarioID, SPUID); }, doUpdate, doCommit);
		}

		public static bool DeleteRow(short RunDMScenarioID, int SPUGroupDMScenarioID, bool doUpdate, bool doCommit)
		{
			// The filter is built from the two numbers; for example, 3 and 17 give
			// "RunDMScenarioID = 3 AND SPUGroupDMScenarioID = 17", and any number of rows may
			// match.
			DataRow[] rows = Table.Select("RunDMScenarioID = " + RunDMScenarioID + " AND SPUGroupDMScenarioID = " + SPUGroupDMScenarioID);
			// No match returns false before Save; otherwise the loop deletes from the fixed array
			// that Select returned.
			if (rows.Length == 0) return false;
			return Save(delegate
			{
				foreach (DataRow row in rows) row.Delete();
			}, doUpdate, doCommit);
		}
	}
}
