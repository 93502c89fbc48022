// Data form of tblGC2Factors.

namespace GeneratedDataset
{
	public class GC2FactorsForm : DataForm<GC2FactorsForm, GC2FactorsData>
	{
		protected GC2FactorsForm() { }

		/// <summary>
		/// The form only exposes the typed table; rows are edited directly.
		/// </summary>
		public static GC2FactorsData.tblGC2FactorsDataTable Table
		{
			get { return GetInstance.DataSet.tblGC2Factors; }
		}
	}
}
