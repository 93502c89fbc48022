// Data form of tblDisturbanceEventCriteriaType.

namespace GeneratedDataset
{
	public class DisturbanceEventCriteriaTypeForm : DataForm<DisturbanceEventCriteriaTypeForm, DisturbanceEventCriteriaTypeData>
	{
		protected DisturbanceEventCriteriaTypeForm() { }

		/// <summary>
		/// Only the table getter exists here; rows are read as loaded and never edited through this
		/// form.
		/// </summary>
		public static DisturbanceEventCriteriaTypeData.tblDisturbanceEventCriteriaTypeDataTable Table
		{
			get { return GetInstance.DataSet.tblDisturbanceEventCriteriaType; }
		}
	}
}
