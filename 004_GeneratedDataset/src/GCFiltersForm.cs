// Data form of tblGCFilters.

namespace GeneratedDataset
{
	public class GCFiltersForm : DataForm<GCFiltersForm, GCFiltersData>
	{
		protected GCFiltersForm() { }

		public static GCFiltersData.tblGCFiltersDataTable Table
		{
			get { return GetInstance.DataSet.tblGCFilters; }
		}
	}
}
