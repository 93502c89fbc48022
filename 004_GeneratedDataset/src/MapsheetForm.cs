// Data form of tblMapSheet.

namespace GeneratedDataset
{
	public class MapsheetForm : DataForm<MapsheetForm, MapsheetData>
	{
		protected MapsheetForm() { }

		public static MapsheetData.tblMapSheetDataTable Table
		{
			// Only the typed table is exposed here.
			get { return GetInstance.DataSet.tblMapSheet; }
		}
	}
}
