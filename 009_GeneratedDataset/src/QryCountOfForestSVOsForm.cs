// Data form of qryCountOfForestSVOs.
namespace GeneratedDataset
{
	public class QryCountOfForestSVOsForm : DataForm<QryCountOfForestSVOsForm, QryCountOfForestSVOsData>
	{
		protected QryCountOfForestSVOsForm() { }

		public static QryCountOfForestSVOsData.qryCountOfForestSVOsDataTable Table
		{
			get { return GetInstance.DataSet.qryCountOfForestSVOs; }
		}
	}
}
