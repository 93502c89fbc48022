// Data form of tblBioTotalStemwoodSpeciesTypeDefault.

namespace GeneratedDataset
{
	public class BioTotalStemwoodSpeciesTypeDefaultForm : DataForm<BioTotalStemwoodSpeciesTypeDefaultForm, BioTotalStemwoodSpeciesTypeDefaultData>
	{
		protected BioTotalStemwoodSpeciesTypeDefaultForm() { }

		public static BioTotalStemwoodSpeciesTypeDefaultData.tblBioTotalStemwoodSpeciesTypeDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblBioTotalStemwoodSpeciesTypeDefault; }
		}
	}
}
