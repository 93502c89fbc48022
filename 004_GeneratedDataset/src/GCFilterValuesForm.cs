// Data form of tblGCFilterValues.

namespace GeneratedDataset
{
	public class GCFilterValuesForm : DataForm<GCFilterValuesForm, GCFilterValuesData>
	{
		protected GCFilterValuesForm() { }

		public static GCFilterValuesData.tblGCFilterValuesDataTable Table
		{
			get { return GetInstance.DataSet.tblGCFilterValues; }
		}
	}
}
