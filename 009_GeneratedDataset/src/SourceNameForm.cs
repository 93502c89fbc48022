// Data form of tblSourceName.
namespace GeneratedDataset
{
	public class SourceNameForm : DataForm<SourceNameForm, SourceNameData>
	{
		protected SourceNameForm() { }

		public static SourceNameData.tblSourceNameDataTable Table
		{
			get { return GetInstance.DataSet.tblSourceName; }
		}
	}
}
