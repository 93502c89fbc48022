// Data form of tblGCBiomassEquations.

namespace GeneratedDataset
{
	public class GCBiomassEquationsForm : DataForm<GCBiomassEquationsForm, GCBiomassEquationsData>
	{
		protected GCBiomassEquationsForm() { }

		public static GCBiomassEquationsData.tblGCBiomassEquationsDataTable Table
		{
			get { return GetInstance.DataSet.tblGCBiomassEquations; }
		}
	}
}
