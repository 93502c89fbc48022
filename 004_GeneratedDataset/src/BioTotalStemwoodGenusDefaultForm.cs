// Data form of the archive index table tblBioTotalStemwoodGenusDefault.

namespace GeneratedDataset
{
	public class BioTotalStemwoodGenusDefaultForm : DataForm<BioTotalStemwoodGenusDefaultForm, BioTotalStemwoodGenusDefaultData>
	{
		protected BioTotalStemwoodGenusDefaultForm() { }

		public static BioTotalStemwoodGenusDefaultData.tblBioTotalStemwoodGenusDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblBioTotalStemwoodGenusDefault; }
		}

		/// <summary>
		/// Connects the form's OLE DB connection to the global archive index database, so the genus
		/// defaults are read from there.
		/// </summary>
		protected override void ConnectToDataSource()
		{
			ArchiveIndexDataset.Utilities.ConnectToGlobalArchiveIndexDb(oleDbConnection1);
		}

		/// <summary>
		/// Reload need is decided by the archive index helper from this form's connection and
		/// adapter, with null as the third argument.
		/// </summary>
		protected override bool DataSourceChanged()
		{
			return ArchiveIndexDataset.Utilities.ConnectionChangedRequiresReload(oleDbConnection1, oleDbDataAdapter1, null);
		}
	}
}
