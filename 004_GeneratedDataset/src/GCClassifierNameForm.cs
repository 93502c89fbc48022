// Data form of qryGCClassifierName.

namespace GeneratedDataset
{
	public class GCClassifierNameForm : DataForm<GCClassifierNameForm, GCClassifierNameData>
	{
		protected GCClassifierNameForm() { }

		public static GCClassifierNameData.qryGCClassifierNameDataTable Table
		{
			get { return GetInstance.DataSet.qryGCClassifierName; }
		}
	}
}
