// Data form of tblAgeClassLookup.

namespace GeneratedDataset
{
	public class AgeClassLookupForm : DataForm<AgeClassLookupForm, AgeClassLookupData>
	{
		protected AgeClassLookupForm() { }

		public static AgeClassLookupData.tblAgeClassLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblAgeClassLookup; }
		}

		/// <summary>
		/// Adds an (Age, AgeClassID) pair with Save's default flags. AddRowWithoutUpdate below
		/// differs only by passing false as Save's second argument.
		/// </summary>
		public static bool AddRow(short Age, short AgeClassID)
		{
			return Save(delegate { Table.AddtblAgeClassLookupRow(Age, AgeClassID); });
		}

		public static bool AddRowWithoutUpdate(short Age, short AgeClassID)
		{
			return Save(delegate { Table.AddtblAgeClassLookupRow(Age, AgeClassID); }, false);
		}

		public static bool DeleteRow(short Age, short AgeClassID)
		{
			// The row is found by Age and AgeClassID together. A pair that is not present returns
			// false without saving.
			AgeClassLookupData.tblAgeClassLookupRow row = Table.FindByAgeAgeClassID(Age, AgeClassID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
