// Data form of the archive index table tblBioTotalStemwoodSpeciesTypeDefault.

namespace GeneratedDataset
{
	public class BioTotalStemwoodSpeciesTypeDefaultForm : DataForm<BioTotalStemwoodSpeciesTypeDefaultForm, BioTotalStemwoodSpeciesTypeDefaultData>
	{
		protected BioTotalStemwoodSpeciesTypeDefaultForm() { }

		public static BioTotalStemwoodSpeciesTypeDefaultData.tblBioTotalStemwoodSpeciesTypeDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblBioTotalStemwoodSpeciesTypeDefault; }
		}

		/// <summary>
		/// Uses the global archive index database as this table's source instead of the form's
		/// default connection target.
		/// </summary>
		protected override void ConnectToDataSource()
		{
			ArchiveIndexDataset.Utilities.ConnectToGlobalArchiveIndexDb(oleDbConnection1);
		}

		/// <summary>
		/// Returns whether a connection change means the table must be reloaded, as reported by the
		/// archive index helper for this connection and adapter.
		/// </summary>
		protected override bool DataSourceChanged()
		{
			return ArchiveIndexDataset.Utilities.ConnectionChangedRequiresReload(oleDbConnection1, oleDbDataAdapter1, null);
		}
	}
}
