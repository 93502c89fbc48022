// What every archive index controller does: load its data.

namespace ArchiveIndexDataset
{
	public interface IDataController
	{
		void LoadData();
	}
}
