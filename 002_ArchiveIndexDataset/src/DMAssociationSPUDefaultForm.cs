// Data form of tblDMAssociationSPUDefault.

namespace ArchiveIndexDataset
{
	public class DMAssociationSPUDefaultForm : ArchiveDefaultForm<DMAssociationSPUDefaultForm, DMAssociationSPUDefaultData>
	{
		protected DMAssociationSPUDefaultForm() { }

		/// <summary>
		/// DMForm.GetDMAssociationSPUDefaultForSPUID filters this table, which loads this form's
		/// instance when needed.
		/// </summary>
		public static DMAssociationSPUDefaultData.tblDMAssociationSPUDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblDMAssociationSPUDefault; }
		}
	}
}
