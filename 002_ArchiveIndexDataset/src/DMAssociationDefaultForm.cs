// Data form of tblDMAssociationDefault.

namespace ArchiveIndexDataset
{
	public class DMAssociationDefaultForm : ArchiveDefaultForm<DMAssociationDefaultForm, DMAssociationDefaultData>
	{
		protected DMAssociationDefaultForm() { }

		/// <summary>
		/// Each read goes through GetInstance, which creates and loads the form's only instance on
		/// first use.
		/// </summary>
		public static DMAssociationDefaultData.tblDMAssociationDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblDMAssociationDefault; }
		}
	}
}
