// Data form of tblSpeciesTypeDefault.

namespace ArchiveIndexDataset
{
	public class SpeciesTypeDefaultForm : ArchiveDefaultForm<SpeciesTypeDefaultForm, SpeciesTypeDefaultData>
	{
		protected SpeciesTypeDefaultForm() { }

		public static SpeciesTypeDefaultData.tblSpeciesTypeDefaultDataTable Table
		{
			// Each read goes through GetInstance, which loads the form once.
			get { return GetInstance.DataSet.tblSpeciesTypeDefault; }
		}
	}
}
