// Data form of tblDisturbanceEventCriteriaLookup.

namespace GeneratedDataset
{
	public class DisturbanceEventCriteriaLookupForm : DataForm<DisturbanceEventCriteriaLookupForm, DisturbanceEventCriteriaLookupData>
	{
		protected DisturbanceEventCriteriaLookupForm() { }

		/// <summary>
		/// Read access only; this form defines no add, update or delete methods, so the table is
		/// used as loaded.
		/// </summary>
		public static DisturbanceEventCriteriaLookupData.tblDisturbanceEventCriteriaLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblDisturbanceEventCriteriaLookup; }
		}
	}
}
