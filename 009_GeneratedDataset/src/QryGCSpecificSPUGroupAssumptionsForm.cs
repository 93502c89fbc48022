// Data form of qryGCSpecificSPUGroupAssumptions.
namespace GeneratedDataset
{
	public class QryGCSpecificSPUGroupAssumptionsForm : DataForm<QryGCSpecificSPUGroupAssumptionsForm, QryGCSpecificSPUGroupAssumptionsData>
	{
		protected QryGCSpecificSPUGroupAssumptionsForm() { }

		public static QryGCSpecificSPUGroupAssumptionsData.qryGCSpecificSPUGroupAssumptionsDataTable Table
		{
			get { return GetInstance.DataSet.qryGCSpecificSPUGroupAssumptions; }
		}
	}
}
