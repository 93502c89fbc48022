// Data form of tblBioTotalStemwoodForestTypeDefault.

namespace GeneratedDataset
{
	public class BioTotalStemwoodForestTypeDefaultForm : DataForm<BioTotalStemwoodForestTypeDefaultForm, BioTotalStemwoodForestTypeDefaultData>
	{
		protected BioTotalStemwoodForestTypeDefaultForm() { }

		public static BioTotalStemwoodForestTypeDefaultData.tblBioTotalStemwoodForestTypeDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblBioTotalStemwoodForestTypeDefault; }
		}
	}
}
