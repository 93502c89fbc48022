// Data form of tblSinkName.
namespace GeneratedDataset
{
	public class SinkNameForm : DataForm<SinkNameForm, SinkNameData>
	{
		protected SinkNameForm() { }

		public static SinkNameData.tblSinkNameDataTable Table
		{
			get { return GetInstance.DataSet.tblSinkName; }
		}
	}
}
