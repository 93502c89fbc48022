// Data form of tblDisturbanceEventCriteria.

namespace GeneratedDataset
{
	public class DisturbanceEventCriteriaForm : DataForm<DisturbanceEventCriteriaForm, DisturbanceEventCriteriaData>
	{
		protected DisturbanceEventCriteriaForm() { }

		public static DisturbanceEventCriteriaData.tblDisturbanceEventCriteriaDataTable Table
		{
			get { return GetInstance.DataSet.tblDisturbanceEventCriteria; }
		}

		public static bool AddRow(ref int CriteriaID, string Description)
		{
			// The ID goes into the ref parameter before Save and is copied to a local, because
			// anonymous methods cannot capture ref parameters. A failed Save still leaves it set.
			CriteriaID = Utilities.GetNextIndex(Table);
			int id = CriteriaID;
			return Save(delegate { Table.AddtblDisturbanceEventCriteriaRow(id, Description); });
		}
	}
}
