// Data form of tblGCAssociation.
using System.Collections;
using System.Data;

namespace GeneratedDataset
{
	/// <summary>
	/// Rows are keyed by the three columns ClassifierSetID, GCID and SPUGroupGrowthScenarioID;
	/// deletes and queries build DataTable.Select filter strings from these numbers.
	/// </summary>
	public class GCAssociationForm : DataForm<GCAssociationForm, GCAssociationData>
	{
		protected GCAssociationForm() { }

		public static GCAssociationData.tblGCAssociationDataTable Table
		{
			get { return GetInstance.DataSet.tblGCAssociation; }
		}

		public static bool AddRow(int ClassifierSetID, int GCID, short SPUGroupGrowthScenarioID)
		{
			// Unlike AddRowsWithDelayedUpdate, this does not look for the triple before adding it.
			return Save(delegate { Table.AddtblGCAssociationRow(ClassifierSetID, GCID, SPUGroupGrowthScenarioID); });
		}

		public static bool AddRowsWithDelayedUpdate(int ClassifierSetID, int GCID, short SPUGroupGrowthScenarioID)
		{
			// An existing triple returns false before Save, so repeating a call for the same
			// association adds nothing.
			if (Table.FindByClassifierSetIDGCIDSPUGroupGrowthScenarioID(ClassifierSetID, GCID, SPUGroupGrowthScenarioID) != null) return false;
			// Passes false as Save's second argument, the same slot that DeleteRows fills with its
			// doUpdate flag.
			return Save(delegate { Table.AddtblGCAssociationRow(ClassifierSetID, GCID, SPUGroupGrowthScenarioID); }, false);
		}

		public static bool DeleteRow(int ClassifierSetID, int GCID, short SPUGroupGrowthScenarioID)
		{
			GCAssociationData.tblGCAssociationRow row = Table.FindByClassifierSetIDGCIDSPUGroupGrowthScenarioID(ClassifierSetID, GCID, SPUGroupGrowthScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}

		public static bool DeleteRowsOnClassifierSetIDWithDelayUpdate(int ClassifierSetID, short SPUGroupGrowthScenarioID, bool doUpdate)
		{
			// For example, ClassifierSetID 12 and scenario 3 give the filter "ClassifierSetID = 12
			// AND SPUGroupGrowthScenarioID = 3".
			return DeleteRows("ClassifierSetID = " + ClassifierSetID + " AND SPUGroupGrowthScenarioID = " + SPUGroupGrowthScenarioID, doUpdate);
		}

		public static bool DeleteRowsOnGCIDWithDelayUpdate(int GCID, short SPUGroupGrowthScenarioID)
		{
			// Always passes false for doUpdate.
			return DeleteRows("GCID = " + GCID + " AND SPUGroupGrowthScenarioID = " + SPUGroupGrowthScenarioID, false);
		}

		public static bool DeleteAllExceptDefaultWithDelayUpdate(short SPUGroupGrowthScenarioID)
		{
			// Rows of the scenario whose GCID is -1 are kept, and every other row of that scenario
			// is deleted.
			return DeleteRows("GCID <> -1 AND SPUGroupGrowthScenarioID = " + SPUGroupGrowthScenarioID, false);
		}

		/// <summary>
		/// Select returns an array before the loop starts, so marking rows deleted does not affect
		/// the iteration. All matching rows go through a single Save call, and Save is still called
		/// when nothing matches.
		/// </summary>
		private static bool DeleteRows(string filter, bool doUpdate)
		{
			return Save(delegate
			{
				foreach (DataRow row in Table.Select(filter)) row.Delete();
			}, doUpdate);
		}

		/// <summary>
		/// Returns each GCID of the scenario once, in the order it was first seen.
		/// </summary>
		public static ArrayList GetGCIDsBySPUGroupGrothAssumption(short SPUGroupGrowthScenarioID)
		{
			return Distinct("GCID", "SPUGroupGrowthScenarioID = " + SPUGroupGrowthScenarioID);
		}

		public static ArrayList GetGCIDsBySPUGroupGrothAssumptionAndForestTypes(short SPUGroupGrowthScenarioID, ArrayList ClassifierSetIDs)
		{
			// The ClassifierSetID clause comes from Utilities.SetDataviewRowFilterStr and is
			// joined to the scenario clause with AND.
			return Distinct("GCID", "SPUGroupGrowthScenarioID = " + SPUGroupGrowthScenarioID + " AND " + Utilities.SetDataviewRowFilterStr("ClassifierSetID", ClassifierSetIDs));
		}

		public static ArrayList GetSPUGroupGrowthAssumptionsByGCID(int GCID)
		{
			return Distinct("SPUGroupGrowthScenarioID", "GCID = " + GCID);
		}

		/// <summary>
		/// Select with only a filter returns current rows, so rows already marked deleted are
		/// skipped. Values stay boxed as row[column] returns them, and ArrayList.Contains compares
		/// with Equals, so each value appears once. Each Contains is a linear search.
		/// </summary>
		private static ArrayList Distinct(string column, string filter)
		{
			ArrayList values = new ArrayList();
			foreach (DataRow row in Table.Select(filter))
			{
				if (!values.Contains(row[column])) values.Add(row[column]);
			}
			return values;
		}
	}
}
