// Data form of tblGCFilterValueLookup.

namespace GeneratedDataset
{
	public class GCFilterValueLookupForm : DataForm<GCFilterValueLookupForm, GCFilterValueLookupData>
	{
		protected GCFilterValueLookupForm() { }

		public static GCFilterValueLookupData.tblGCFilterValueLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblGCFilterValueLookup; }
		}
	}
}
