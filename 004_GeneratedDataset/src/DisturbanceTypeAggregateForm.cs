// Data form of tblDisturbanceTypeAggregate.

namespace GeneratedDataset
{
	/// <summary>
	/// Exposes only the typed tblDisturbanceTypeAggregate table, so callers read and edit its rows
	/// directly through Table.
	/// </summary>
	public class DisturbanceTypeAggregateForm : DataForm<DisturbanceTypeAggregateForm, DisturbanceTypeAggregateData>
	{
		/// <summary>
		/// Protected, so code outside the class hierarchy cannot create the form with new.
		/// </summary>
		protected DisturbanceTypeAggregateForm() { }

		public static DisturbanceTypeAggregateData.tblDisturbanceTypeAggregateDataTable Table
		{
			get { return GetInstance.DataSet.tblDisturbanceTypeAggregate; }
		}
	}
}
