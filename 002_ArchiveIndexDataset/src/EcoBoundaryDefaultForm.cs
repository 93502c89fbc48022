// Data form of tblEcoBoundaryDefault.

namespace ArchiveIndexDataset
{
	public class EcoBoundaryDefaultForm : ArchiveDefaultForm<EcoBoundaryDefaultForm, EcoBoundaryDefaultData>
	{
		protected EcoBoundaryDefaultForm() { }

		public static EcoBoundaryDefaultData.tblEcoBoundaryDefaultDataTable Table
		{
			// The table comes from the single instance, which GetInstance creates and loads when
			// first needed.
			get { return GetInstance.DataSet.tblEcoBoundaryDefault; }
		}
	}
}
