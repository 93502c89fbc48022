// Data form of tblManagementType.

namespace GeneratedDataset
{
	public class ManagementTypeForm : DataForm<ManagementTypeForm, ManagementTypeData>
	{
		protected ManagementTypeForm() { }

		public static ManagementTypeData.tblManagementTypeDataTable Table
		{
			// Typed table only; callers use its rows directly.
			get { return GetInstance.DataSet.tblManagementType; }
		}
	}
}
