// Data form of tblDOMParametersDefault.

namespace ArchiveIndexDataset
{
	public class DOMParametersDefaultForm : ArchiveDefaultForm<DOMParametersDefaultForm, DOMParametersDefaultData>
	{
		protected DOMParametersDefaultForm() { }

		public static DOMParametersDefaultData.tblDOMParametersDefaultDataTable Table
		{
			// Reads go through GetInstance, which creates and loads the single form on first use.
			get { return GetInstance.DataSet.tblDOMParametersDefault; }
		}
	}
}
