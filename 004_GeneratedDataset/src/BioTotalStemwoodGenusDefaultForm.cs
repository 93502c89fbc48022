// Data form of tblBioTotalStemwoodGenusDefault.

namespace GeneratedDataset
{
	public class BioTotalStemwoodGenusDefaultForm : DataForm<BioTotalStemwoodGenusDefaultForm, BioTotalStemwoodGenusDefaultData>
	{
		protected BioTotalStemwoodGenusDefaultForm() { }

		public static BioTotalStemwoodGenusDefaultData.tblBioTotalStemwoodGenusDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblBioTotalStemwoodGenusDefault; }
		}
	}
}
