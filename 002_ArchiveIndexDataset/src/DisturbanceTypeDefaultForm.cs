// Data form of tblDisturbanceTypeDefault.

namespace ArchiveIndexDataset
{
	public class DisturbanceTypeDefaultForm : ArchiveDefaultForm<DisturbanceTypeDefaultForm, DisturbanceTypeDefaultData>
	{
		protected DisturbanceTypeDefaultForm() { }

		public static DisturbanceTypeDefaultData.tblDisturbanceTypeDefaultDataTable Table
		{
			// Each read goes through GetInstance, so the first read builds the form and fills its
			// DataSet.
			get { return GetInstance.DataSet.tblDisturbanceTypeDefault; }
		}
	}
}
