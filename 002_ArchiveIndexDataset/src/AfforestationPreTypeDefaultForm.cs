// Data form of tblAfforestationPreTypeDefault.

namespace ArchiveIndexDataset
{
	public class AfforestationPreTypeDefaultForm : ArchiveDefaultForm<AfforestationPreTypeDefaultForm, AfforestationPreTypeDefaultData>
	{
		protected AfforestationPreTypeDefaultForm() { }

		/// <summary>
		/// Reading this table goes through GetInstance, so the first read creates the form and
		/// fills its DataSet from the database.
		/// </summary>
		public static AfforestationPreTypeDefaultData.tblAfforestationPreTypeDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblAfforestationPreTypeDefault; }
		}
	}
}
