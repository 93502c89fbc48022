// Data form of tblProjectStatus.
namespace GeneratedDataset
{
	public class ProjectStatusForm : DataForm<ProjectStatusForm, ProjectStatusData>
	{
		protected ProjectStatusForm() { }

		public static ProjectStatusData.tblProjectStatusDataTable Table
		{
			get { return GetInstance.DataSet.tblProjectStatus; }
		}

		public static bool isRecordExisted(string tableName, int id)
		{
			return Table.FindByTableNameRecordID(tableName, id) != null;
		}
	}
}
