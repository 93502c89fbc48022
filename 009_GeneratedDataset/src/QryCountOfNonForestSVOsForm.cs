// Data form of qryCountOfNonForestSVOs.
namespace GeneratedDataset
{
	public class QryCountOfNonForestSVOsForm : DataForm<QryCountOfNonForestSVOsForm, QryCountOfNonForestSVOsData>
	{
		protected QryCountOfNonForestSVOsForm() { }

		public static QryCountOfNonForestSVOsData.qryCountOfNonForestSVOsDataTable Table
		{
			get { return GetInstance.DataSet.qryCountOfNonForestSVOs; }
		}
	}
}
