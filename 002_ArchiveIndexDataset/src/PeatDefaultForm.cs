// Data form of tblPeatDefault.

namespace ArchiveIndexDataset
{
	public class PeatDefaultForm : ArchiveDefaultForm<PeatDefaultForm, PeatDefaultData>
	{
		protected PeatDefaultForm() { }

		public static PeatDefaultData.tblPeatDefaultDataTable Table
		{
			// Reads go through GetInstance, which builds the form once.
			get { return GetInstance.DataSet.tblPeatDefault; }
		}
	}
}
