// Data form of tblStatus, the form of the Status controller.

namespace ArchiveIndexDataset
{
	public class StatusForm : ArchiveDataForm<StatusData>
	{
		public StatusForm() : base(true) { }

		public StatusData objStatusData
		{
			get { return DataSet; }
		}
	}
}
