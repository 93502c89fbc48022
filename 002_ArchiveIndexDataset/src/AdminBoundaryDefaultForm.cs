// Data form of tblAdminBoundaryDefault.

namespace ArchiveIndexDataset
{
	public class AdminBoundaryDefaultForm : ArchiveDefaultForm<AdminBoundaryDefaultForm, AdminBoundaryDefaultData>
	{
		protected AdminBoundaryDefaultForm() { }

		/// <summary>
		/// Each read goes through GetInstance, which creates and loads the form's single instance
		/// on first use before returning the table.
		/// </summary>
		public static AdminBoundaryDefaultData.tblAdminBoundaryDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblAdminBoundaryDefault; }
		}
	}
}
