// Data form of tblMaturityType.

namespace GeneratedDataset
{
	public class MaturityTypeForm : DataForm<MaturityTypeForm, MaturityTypeData>
	{
		protected MaturityTypeForm() { }

		public static MaturityTypeData.tblMaturityTypeDataTable Table
		{
			// Only the typed table is exposed, with no row helpers.
			get { return GetInstance.DataSet.tblMaturityType; }
		}
	}
}
