// Data form of tblSPUGroupLookup.
using System.Collections;
using System.Data;

namespace GeneratedDataset
{
	/// <summary>
	/// Adds, deletes and lists rows of tblSPUGroupLookup, which pair an SPUGroupID with an SPUID;
	/// the pair is also the key used by DeleteRow.
	/// </summary>
	public class SPUGroupLookupForm : DataForm<SPUGroupLookupForm, SPUGroupLookupData>
	{
		protected SPUGroupLookupForm() { }

		public static SPUGroupLookupData.tblSPUGroupLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblSPUGroupLookup; }
		}

		public static bool AddRow(short SPUGroupID, int SPUID, bool doUpdate, bool doCommit)
		{
			return Save(delegate { Table.AddtblSPUGroupLookupRow(SPUGroupID, SPUID); }, doUpdate, doCommit);
		}

		public static bool DeleteRow(short SPUGroupID, int SPUID, bool doUpdate, bool doCommit)
		{
			SPUGroupLookupData.tblSPUGroupLookupRow row = Table.FindBySPUGroupIDSPUID(SPUGroupID, SPUID);
			// A pair with no row returns false before Save.
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}

		/// <summary>
		/// Returns the SPUID of every lookup row in the group, as boxed objects from the row
		/// indexer, in the order Select yields them. An unknown or empty group gives an empty list,
		/// not null.
		/// </summary>
		public static ArrayList GetSpuIdsBySpuGrpId(short SPUGroupID)
		{
			ArrayList ids = new ArrayList();
			foreach (DataRow row in Table.Select("SPUGroupID = " + SPUGroupID)) ids.Add(row["SPUID"]);
			return ids;
		}
	}
}
