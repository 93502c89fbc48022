// Data form of tblDMAssociation.
using System.Data;

namespace GeneratedDataset
{
	public class DMAssociationForm : DataForm<DMAssociationForm, DMAssociationData>
	{
		protected DMAssociationForm() { }

		public static DMAssociationData.tblDMAssociationDataTable Table
		{
			get { return GetInstance.DataSet.tblDMAssociation; }
		}

		public static bool AddRow(short DMID, short DistTypeID, int SPUGroupDMScenarioID, short AnnualOrder, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// The typed Add method takes AnnualOrder and Description before the IDs. doUpdate and
			// doCommit are passed to Save unchanged.
			return Save(delegate { Table.AddtblDMAssociationRow(AnnualOrder, Description, DistTypeID, DMID, Name, SPUGroupDMScenarioID); }, doUpdate, doCommit);
		}

		public static bool UpdateAssociationDMID(short DMID, short oldDMID, short DistTypeID, int SPUGroupDMScenarioID, short AnnualOrder, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// The row is found by its old DMID and then DMID itself is reassigned, moving the
			// association to another matrix. DistTypeID and the scenario ID are not changed.
			DMAssociationData.tblDMAssociationRow row = Table.FindByDistTypeIDDMIDSPUGroupDMScenarioID(DistTypeID, oldDMID, SPUGroupDMScenarioID);
			if (row == null) return false;
			return Save(delegate
			{
				row.DMID = DMID;
				row.AnnualOrder = AnnualOrder;
				row.Name = Name;
				row.Description = Description;
			}, doUpdate, doCommit);
		}

		public static bool DeleteAssociationOnSPUGroupDMId(int SPUGroupDMScenarioID)
		{
			return Save(delegate
			{
				// Deletes every association of the scenario in one Save. Select hands back an
				// array, so rows can be deleted while iterating.
				foreach (DataRow row in Table.Select("SPUGroupDMScenarioID = " + SPUGroupDMScenarioID)) row.Delete();
			});
		}
	}
}
