// Data form of tblEcoBoundary.

namespace GeneratedDataset
{
	public class EcoBoundaryForm : DataForm<EcoBoundaryForm, EcoBoundaryData>
	{
		protected EcoBoundaryForm() { }

		public static EcoBoundaryData.tblEcoBoundaryDataTable Table
		{
			get { return GetInstance.DataSet.tblEcoBoundary; }
		}

		/// <summary>
		/// Picks the next index and hands it back through the ref parameter, then adds the row
		/// inside Save.
		/// </summary>
		public static bool AddRow(ref short EcoBoundaryID, string EcoBoundaryName, short DefaultEcoBoundaryID)
		{
			EcoBoundaryID = (short)Utilities.GetNextIndex(Table);
			short id = EcoBoundaryID;
			// Uses the local copy because the delegate cannot use the ref parameter; the typed Add
			// takes DefaultEcoBoundaryID first.
			return Save(delegate { Table.AddtblEcoBoundaryRow(DefaultEcoBoundaryID, id, EcoBoundaryName); });
		}

		public static bool UpdateRow(short EcoBoundaryID, string EcoBoundaryName, short DefaultEcoBoundaryID)
		{
			EcoBoundaryData.tblEcoBoundaryRow row = Table.FindByEcoBoundaryID(EcoBoundaryID);
			// An unknown ID returns false and nothing is changed.
			if (row == null) return false;
			// Both columns are set inside the delegate, so the edit happens inside the Save call.
			return Save(delegate
			{
				row.EcoBoundaryName = EcoBoundaryName;
				row.DefaultEcoBoundaryID = DefaultEcoBoundaryID;
			});
		}

		public static bool DeleteRow(short EcoBoundaryID)
		{
			EcoBoundaryData.tblEcoBoundaryRow row = Table.FindByEcoBoundaryID(EcoBoundaryID);
			if (row == null) return false;
			// An unknown ID returns false; otherwise the row is marked deleted inside Save.
			return Save(delegate { row.Delete(); });
		}
	}
}
