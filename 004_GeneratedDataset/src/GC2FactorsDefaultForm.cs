// Data form of tblGC2FactorsDefault.

namespace GeneratedDataset
{
	public class GC2FactorsDefaultForm : DataForm<GC2FactorsDefaultForm, GC2FactorsDefaultData>
	{
		protected GC2FactorsDefaultForm() { }

		/// <summary>
		/// Read-only access to the typed table; this form adds no helper methods.
		/// </summary>
		public static GC2FactorsDefaultData.tblGC2FactorsDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblGC2FactorsDefault; }
		}
	}
}
