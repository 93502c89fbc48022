// Data form of qrySumOfAreaToDisturbByGroup.
namespace GeneratedDataset
{
	public class QrySumOfAreaToDisturbByGroupForm : DataForm<QrySumOfAreaToDisturbByGroupForm, QrySumOfAreaToDisturbByGroupData>
	{
		protected QrySumOfAreaToDisturbByGroupForm() { }

		public static QrySumOfAreaToDisturbByGroupData.qrySumOfAreaToDisturbByGroupDataTable Table
		{
			get { return GetInstance.DataSet.qrySumOfAreaToDisturbByGroup; }
		}
	}
}
