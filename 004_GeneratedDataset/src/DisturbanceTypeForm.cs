// Data form of tblDisturbanceType.

namespace GeneratedDataset
{
	/// <summary>
	/// Adds and deletes disturbance types and converts between a type's name and its short ID.
	/// </summary>
	public class DisturbanceTypeForm : DataForm<DisturbanceTypeForm, DisturbanceTypeData>
	{
		protected DisturbanceTypeForm() { }

		public static DisturbanceTypeData.tblDisturbanceTypeDataTable Table
		{
			get { return GetInstance.DataSet.tblDisturbanceType; }
		}

		/// <summary>
		/// The new ID goes back through the ref parameter before Save runs, so the caller receives
		/// it even when Save returns false.
		/// </summary>
		public static bool AddRow(ref short DistTypeID, string DistTypeName, bool OnOffSwitch, string Description, short DefaultDistTypeID, bool IsStandReplacing, bool IsMultiYear, int MultiYearCount, bool IsMonteCarlo, bool doUpdate, bool doCommit)
		{
			DistTypeID = (short)Utilities.GetNextIndex(Table);
			// Copied into a local because an anonymous method cannot capture a ref parameter.
			short id = DistTypeID;
			// The typed Add method takes its columns in its own order, with DefaultDistTypeID
			// first and OnOffSwitch last, not in AddRow's parameter order.
			return Save(delegate { Table.AddtblDisturbanceTypeRow(DefaultDistTypeID, Description, id, DistTypeName, IsMonteCarlo, IsMultiYear, IsStandReplacing, MultiYearCount, OnOffSwitch); }, doUpdate, doCommit);
		}

		public static bool DeleteRow(short DistTypeID, bool doUpdate, bool doCommit)
		{
			DisturbanceTypeData.tblDisturbanceTypeRow row = Table.FindByDistTypeID(DistTypeID);
			// An unknown ID returns false without calling Save.
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}

		public static bool DistTypeNameDefined(string DistTypeName)
		{
			// Depends on GetIDFromName returning UN_DEFINED when no row has this name.
			return GetIDFromName(DistTypeName) != Utilities.UN_DEFINED;
		}

		public static short GetIDFromName(string DistTypeName)
		{
			// Scans rows in table order, so when a name appears twice the first row's ID wins; ==
			// on strings is ordinal and case-sensitive.
			foreach (DisturbanceTypeData.tblDisturbanceTypeRow row in Table.Rows)
			{
				if (row.DistTypeName == DistTypeName) return row.DistTypeID;
			}
			return Utilities.UN_DEFINED;
		}

		public static string GetNameFromID(short DistTypeID)
		{
			DisturbanceTypeData.tblDisturbanceTypeRow row = Table.FindByDistTypeID(DistTypeID);
			// A missing ID gives an empty string rather than null.
			return row == null ? string.Empty : row.DistTypeName;
		}
	}
}
