// Data form of tblGCSpecies.
using System.Collections;
using System.Data;

namespace GeneratedDataset
{
	public class GCSpeciesForm : DataForm<GCSpeciesForm, GCSpeciesData>
	{
		/// <summary>
		/// The input DB deletes a curve species' yields with it (trgGCSpeciesDelete): once its
		/// delete is written, the loaded yield table lets them go too.
		/// </summary>
		protected GCSpeciesForm()
		{
			AfterDeleteWritten("GCSpeciesID", filter => DropLoaded(YieldLookupForm.Table, filter));
		}

		/// <summary>A species row (and its yields) that the input DB deleted with its curve.</summary>
		internal static void Forget(GCSpeciesData.tblGCSpeciesRow row)
		{
			DropLoaded(YieldLookupForm.Table, "GCSpeciesID = " + row.GCSpeciesID);
			Table.Rows.Remove(row);
		}

		public static GCSpeciesData.tblGCSpeciesDataTable Table
		{
			get { return GetInstance.DataSet.tblGCSpecies; }
		}

		public static bool AddRow(ref int GCSpeciesID, int GCID, short SpeciesTypeID, byte GCType, short MerchantabilityID, float SpeciesComposition)
		{
			GCSpeciesID = Utilities.GetNextIndex(Table);
			int id = GCSpeciesID;
			return Save(delegate { Table.AddtblGCSpeciesRow(GCID, id, GCType, MerchantabilityID, SpeciesComposition, SpeciesTypeID); });
		}

		public static bool DeleteRow(int GCSpeciesID)
		{
			GCSpeciesData.tblGCSpeciesRow row = Table.FindByGCSpeciesID(GCSpeciesID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}

		public static int GetGCSpeciesID(int GCID, short SpeciesTypeID)
		{
			DataRow[] rows = Table.Select("GCID = " + GCID + " AND SpeciesTypeID = " + SpeciesTypeID);
			return rows.Length > 0 ? ((GCSpeciesData.tblGCSpeciesRow)rows[0]).GCSpeciesID : Utilities.UN_DEFINED;
		}

		public static ArrayList GetGCSpeciesIDsForOneGCID(int GCID)
		{
			ArrayList ids = new ArrayList();
			foreach (GCSpeciesData.tblGCSpeciesRow row in Table.Select("GCID = " + GCID)) ids.Add(row.GCSpeciesID);
			return ids;
		}

		public static ArrayList GetSpeciesIDsForOneGCID(int GCID)
		{
			ArrayList ids = new ArrayList();
			foreach (GCSpeciesData.tblGCSpeciesRow row in Table.Select("GCID = " + GCID)) ids.Add(row.SpeciesTypeID);
			return ids;
		}
	}
}
