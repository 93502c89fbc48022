// Data form of tblDM.

namespace GeneratedDataset
{
	public class DMForm : DataForm<DMForm, DMData>
	{
		/// <summary>
		/// The input DB deletes a matrix's values with it (trgDMDelete): once a matrix's delete
		/// is written, the loaded values table lets them go too.
		/// </summary>
		protected DMForm()
		{
			AfterDeleteWritten("DMID", filter => DropLoaded(DMValuesLookupForm.Table, filter));
		}

		public static DMData.tblDMDataTable Table
		{
			get { return GetInstance.DataSet.tblDM; }
		}

		public static bool AddRow(ref short DMID, string Name, string Description, short DMStructureID, bool doUpdate, bool doCommit)
		{
			DMID = (short)Utilities.GetNextIndex(Table);
			return AddRowWithExistingDMID(DMID, Name, Description, DMStructureID, doUpdate, doCommit);
		}

		public static bool AddRowWithExistingDMID(short DMID, string Name, string Description, short DMStructureID, bool doUpdate, bool doCommit)
		{
			return Save(delegate { Table.AddtblDMRow(Description, DMID, DMStructureID, Name); }, doUpdate, doCommit);
		}

		public static bool DeleteRow(short DMID, bool doUpdate, bool doCommit)
		{
			DMData.tblDMRow row = Table.FindByDMID(DMID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
