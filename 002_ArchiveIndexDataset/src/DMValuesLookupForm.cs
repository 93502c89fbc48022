// Data form of the archive index default disturbance matrices' values, tblDMValuesLookup.
using System;
using System.Data;

namespace ArchiveIndexDataset
{
	public class DMValuesLookupForm : ArchiveDefaultForm<DMValuesLookupForm, DMValuesLookupData>
	{
		protected DMValuesLookupForm() { }

		public static DMValuesLookupData.tblDMValuesLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblDMValuesLookup; }
		}

		/// <summary>
		/// Adds one cell keyed by DMID, DMRow and DMColumn, writing and committing as the flags
		/// ask.
		/// </summary>
		public static bool AddRow(short DMID, byte DMRow, byte DMColumn, float Proportion, bool doUpdate, bool doCommit)
		{
			return Save(delegate { Table.AddtblDMValuesLookupRow(DMColumn, DMID, DMRow, Proportion); }, doUpdate, doCommit);
		}

		public static bool AddRow(short DMID, DataTable values, short DMStructureID)
		{
			// Grid row r and column c become DMRow r+1 and DMColumn c+1, so a cell at row 0,
			// column 2 holding "0.5" adds DMRow 1, DMColumn 3, Proportion 0.5. Null cells convert
			// to an empty string and are skipped, and text is parsed with the current culture.
			return Save(delegate
			{
				for (int r = 0; r < values.Rows.Count; r++)
				{
					for (int c = 0; c < values.Columns.Count; c++)
					{
						string value = Convert.ToString(values.Rows[r][c]);
						if (value.Length > 0)
						{
							Table.AddtblDMValuesLookupRow((byte)(c + 1), DMID, (byte)(r + 1), Convert.ToSingle(value));
						}
					}
				}
			});
		}

		public static bool UpdateRow(short DMID, byte DMRow, byte DMColumn, float Proportion, bool doUpdate, bool doCommit)
		{
			// The typed finder takes the key in the order column, DMID, row.
			DMValuesLookupData.tblDMValuesLookupRow row = Table.FindByDMColumnDMIDDMRow(DMColumn, DMID, DMRow);
			if (row == null) return false;
			return Save(delegate { row.Proportion = Proportion; }, doUpdate, doCommit);
		}

		public static bool DeleteRow(short DMID, byte DMRow, byte DMColumn, bool doUpdate, bool doCommit)
		{
			DMValuesLookupData.tblDMValuesLookupRow row = Table.FindByDMColumnDMIDDMRow(DMColumn, DMID, DMRow);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}

		public static bool DeleteOnDMID(short DMID)
		{
			return Save(delegate
			{
				// Select returns an array, so rows can be deleted while looping; with no match,
				// Save finds nothing to write and returns true.
				foreach (DataRow row in Table.Select("DMID = " + DMID)) row.Delete();
			});
		}

		public static bool CopyDistMatrixLookup(short fromDMID, short toDMID)
		{
			return Save(delegate
			{
				// The selected rows are fixed before any row is added, so copied rows are not
				// visited again.
				foreach (DMValuesLookupData.tblDMValuesLookupRow row in Table.Select("DMID = " + fromDMID))
				{
					Table.AddtblDMValuesLookupRow(row.DMColumn, toDMID, row.DMRow, row.Proportion);
				}
			});
		}
	}
}
