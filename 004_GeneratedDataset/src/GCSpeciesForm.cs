// Data form of tblGCSpecies.
using System.Collections;
using System.Data;

namespace GeneratedDataset
{
	public class GCSpeciesForm : DataForm<GCSpeciesForm, GCSpeciesData>
	{
		protected GCSpeciesForm() { }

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
