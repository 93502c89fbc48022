// Data form of tblGC.
using System.Collections;

namespace GeneratedDataset
{
	/// <summary>
	/// Adds, updates and deletes growth curves; the constructor keeps the loaded species, yield and
	/// association tables in step with deletes.
	/// </summary>
	public class GCForm : DataForm<GCForm, GCData>
	{
		/// <summary>
		/// The input DB deletes a curve's species (with their yields) and associations with it
		/// (trgGCDelete): once a curve's delete is written, the loaded tables let them go too.
		/// </summary>
		protected GCForm()
		{
			// The callback receives a filter string and applies it to two child tables. Matching
			// species go through GCSpeciesForm.Forget, which also drops their yield rows, and
			// matching associations go through DropLoaded.
			AfterDeleteWritten("GCID", filter =>
			{
				// Select returns an array, so Forget removing rows from tblGCSpecies does not
				// disturb this loop.
				foreach (GCSpeciesData.tblGCSpeciesRow species in GCSpeciesForm.Table.Select(filter)) GCSpeciesForm.Forget(species);
				DropLoaded(GCAssociationForm.Table, filter);
			});
		}

		public static GCData.tblGCDataTable Table
		{
			get { return GetInstance.DataSet.tblGC; }
		}

		public static bool AddRow(ref int GCID, string Name, int ClassifierSetID, short DefaultSPUGroup, bool Managed, int MaxAge)
		{
			// GCID is an int here, so the next index is used without a cast.
			GCID = Utilities.GetNextIndex(Table);
			int id = GCID;
			return Save(delegate { Table.AddtblGCRow(ClassifierSetID, DefaultSPUGroup, id, Managed, MaxAge, Name); });
		}

		public static int AddGCWithoutSpecies(int ClassifierSetID, short DefaultSPUGroup)
		{
			int GCID = 0;
			// A ClassifierSetID that is not loaded makes FindByClassifierSetID return null, and
			// reading .Name then throws NullReferenceException.
			string name = ClassifierSetsForm.Table.FindByClassifierSetID(ClassifierSetID).Name;
			// The new curve is named after its classifier set, starts unmanaged with MaxAge 0, and
			// a failed Save yields UN_DEFINED instead of the ID.
			return AddRow(ref GCID, name, ClassifierSetID, DefaultSPUGroup, false, 0) ? GCID : Utilities.UN_DEFINED;
		}

		public static ArrayList GetGCIDsBySpuGroupAndForestTypes(short DefaultSPUGroup, ArrayList ClassifierSetIDs)
		{
			ArrayList ids = new ArrayList();
			// For example, DefaultSPUGroup 4 gives "DefaultSPUGroup = 4 AND " followed by the
			// ClassifierSetID clause from SetDataviewRowFilterStr.
			foreach (GCData.tblGCRow row in Table.Select("DefaultSPUGroup = " + DefaultSPUGroup + " AND " + Utilities.SetDataviewRowFilterStr("ClassifierSetID", ClassifierSetIDs)))
			{
				ids.Add(row.GCID);
			}
			return ids;
		}

		public static bool UpdateRow(int GCID, string Name, int ClassifierSetID, short DefaultSPUGroup, bool Managed, int MaxAge)
		{
			GCData.tblGCRow row = Table.FindByGCID(GCID);
			if (row == null) return false;
			// All five columns are overwritten, so the caller must pass current values for the
			// fields it does not mean to change.
			return Save(delegate
			{
				row.Name = Name;
				row.ClassifierSetID = ClassifierSetID;
				row.DefaultSPUGroup = DefaultSPUGroup;
				row.Managed = Managed;
				row.MaxAge = MaxAge;
			});
		}

		public static bool DeleteRow(int GCID)
		{
			GCData.tblGCRow row = Table.FindByGCID(GCID);
			if (row == null) return false;
			// Only the curve row is marked here; its species, yields and associations leave the
			// loaded tables through the constructor's callback.
			return Save(delegate { row.Delete(); });
		}
	}
}
