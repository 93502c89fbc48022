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

		public static bool AddRow(int CriteriaID, string Description)
		{
			return Save(delegate { Table.AddtblDisturbanceEventCriteriaRow(CriteriaID, Description); });
		}
	}
}
