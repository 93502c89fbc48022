// Data form of qryDistEventsAndTransitionsSummary.
namespace GeneratedDataset
{
	public class QryDistEventsAndTransitionsSummaryForm : DataForm<QryDistEventsAndTransitionsSummaryForm, QryDistEventsAndTransitionsSummaryData>
	{
		protected QryDistEventsAndTransitionsSummaryForm() { }

		public static QryDistEventsAndTransitionsSummaryData.qryDistEventsAndTransitionsSummaryDataTable Table
		{
			get { return GetInstance.DataSet.qryDistEventsAndTransitionsSummary; }
		}
	}
}
