// Data form of tblForestTypeDefault.

namespace ArchiveIndexDataset
{
	public class ForestTypeDefaultForm : ArchiveDefaultForm<ForestTypeDefaultForm, ForestTypeDefaultData>
	{
		protected ForestTypeDefaultForm() { }
	}
}
