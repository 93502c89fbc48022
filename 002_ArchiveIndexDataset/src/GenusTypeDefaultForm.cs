// Data form of tblGenusTypeDefault.

namespace ArchiveIndexDataset
{
	public class GenusTypeDefaultForm : ArchiveDefaultForm<GenusTypeDefaultForm, GenusTypeDefaultData>
	{
		protected GenusTypeDefaultForm() { }
	}
}
