// Data form of tblBiomassToCarbonDefault.

namespace ArchiveIndexDataset
{
	public class BiomassToCarbonDefaultForm : ArchiveDefaultForm<BiomassToCarbonDefaultForm, BiomassToCarbonDefaultData>
	{
		protected BiomassToCarbonDefaultForm() { }

		/// <summary>
		/// The table comes from the single loaded instance, which GetInstance builds on the first
		/// read.
		/// </summary>
		public static BiomassToCarbonDefaultData.tblBiomassToCarbonDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblBiomassToCarbonDefault; }
		}
	}
}
