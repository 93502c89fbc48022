// Data form of the archive index's default disturbance matrices, tblDM.
using System.Data;

namespace ArchiveIndexDataset
{
	public class DMForm : ArchiveDefaultForm<DMForm, DMData>
	{
		protected DMForm() { }

		public static DMData.tblDMDataTable Table
		{
			get { return GetInstance.DataSet.tblDM; }
		}

		/// <summary>
		/// The new ID from GetNextIndex is written to DMID before Save runs, so the caller gets it
		/// even when Save fails and returns false.
		/// </summary>
		public static bool AddRow(ref short DMID, string Name, string Description, short DMStructureID, bool doUpdate, bool doCommit)
		{
			short newDMID = (short)Utilities.GetNextIndex(Table);
			DMID = newDMID;
			return Save(delegate { Table.AddtblDMRow(Description, newDMID, DMStructureID, Name); }, doUpdate, doCommit);
		}

		public static DataRow[] GetDMAssociationSPUDefaultForSPUID(int SPUID, int DefaultDisturbanceTypeID)
		{
			// With SPUID 12 and type 3 the filter is "SPUID = 12 AND DefaultDisturbanceTypeID =
			// 3"; an empty array means no match.
			return DMAssociationSPUDefaultForm.Table.Select("SPUID = " + SPUID + " AND DefaultDisturbanceTypeID = " + DefaultDisturbanceTypeID);
		}
	}
}
