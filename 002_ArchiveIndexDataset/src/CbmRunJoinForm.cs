// Data form of the saved query qryCBMRunJoin, the form of the CbmRunJoin controller.

namespace ArchiveIndexDataset
{
	public class CbmRunJoinForm : ArchiveDataForm<CbmRunJoinData>
	{
		public CbmRunJoinForm() : base(false) { }

		public CbmRunJoinData objCbmRunJoinData
		{
			get { return DataSet; }
		}
	}
}
