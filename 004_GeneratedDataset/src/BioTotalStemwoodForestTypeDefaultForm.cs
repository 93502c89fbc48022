// Data form of the archive index table tblBioTotalStemwoodForestTypeDefault.

namespace GeneratedDataset
{
	public class BioTotalStemwoodForestTypeDefaultForm : DataForm<BioTotalStemwoodForestTypeDefaultForm, BioTotalStemwoodForestTypeDefaultData>
	{
		protected BioTotalStemwoodForestTypeDefaultForm() { }

		public static BioTotalStemwoodForestTypeDefaultData.tblBioTotalStemwoodForestTypeDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblBioTotalStemwoodForestTypeDefault; }
		}

		/// <summary>
		/// Points this form's connection at the global archive index database, so this table loads
		/// from there and not from the default source.
		/// </summary>
		protected override void ConnectToDataSource()
		{
			ArchiveIndexDataset.Utilities.ConnectToGlobalArchiveIndexDb(oleDbConnection1);
		}

		/// <summary>
		/// Says whether the loaded data must be reread after a connection change, leaving the
		/// decision to the archive index helper with this form's connection and adapter.
		/// </summary>
		protected override bool DataSourceChanged()
		{
			return ArchiveIndexDataset.Utilities.ConnectionChangedRequiresReload(oleDbConnection1, oleDbDataAdapter1, null);
		}
	}
}
