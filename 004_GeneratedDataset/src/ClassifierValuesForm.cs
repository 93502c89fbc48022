// Data form of tblClassifierValues.

namespace GeneratedDataset
{
	public class ClassifierValuesForm : DataForm<ClassifierValuesForm, ClassifierValuesData>
	{
		protected ClassifierValuesForm() { }

		public static ClassifierValuesData.tblClassifierValuesDataTable Table
		{
			get { return GetInstance.DataSet.tblClassifierValues; }
		}

		/// <summary>
		/// Filters rows by ClassifierID with DataTable.Select, then compares Name with ordinal,
		/// case-sensitive equality and returns the first match's ClassifierValueID, or
		/// Utilities.UN_DEFINED when none matches.
		/// </summary>
		public static short GetClassifierValueID(short ClassifierID, string Name)
		{
			foreach (ClassifierValuesData.tblClassifierValuesRow row in Table.Select("ClassifierID = " + ClassifierID))
			{
				if (row.Name == Name) return row.ClassifierValueID;
			}
			return Utilities.UN_DEFINED;
		}

		public static bool AddRow(short ClassifierID, short ClassifierValueID, string Name, string Description)
		{
			return Save(delegate { Table.AddtblClassifierValuesRow(ClassifierID, ClassifierValueID, Description, Name); });
		}

		public static bool DeleteRow(short ClassifierID, short ClassifierValueID)
		{
			ClassifierValuesData.tblClassifierValuesRow row = Table.FindByClassifierIDClassifierValueID(ClassifierID, ClassifierValueID);
			// When no row has this key pair there is nothing to delete, so false is returned
			// without calling Save.
			if (row == null) return false;
			// DataRow.Delete marks an existing row as deleted rather than removing it, and the
			// call runs inside the delegate handed to Save.
			return Save(delegate { row.Delete(); });
		}
	}
}
