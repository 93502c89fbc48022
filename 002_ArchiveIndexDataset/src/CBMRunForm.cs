// Data form of tblCBMRun, the form of the CbmRun controller.

namespace ArchiveIndexDataset
{
	public class CBMRunForm : ArchiveDataForm<CBMRunData>
	{
		public CBMRunForm() : base(true) { }

		public CBMRunData objCbmRunData
		{
			get { return DataSet; }
		}
	}
}
