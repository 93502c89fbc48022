// Data form of tblClassifiers.

namespace GeneratedDataset
{
	public class ClassifiersForm : DataForm<ClassifiersForm, ClassifiersData>
	{
		protected ClassifiersForm() { }

		public static ClassifiersData.tblClassifiersDataTable Table
		{
			get { return GetInstance.DataSet.tblClassifiers; }
		}

		public static bool AddRow(ref short ClassifierID, string Name, byte RepdOrderDist, byte RepdOrderInd, byte RepdOrderSVOs)
		{
			// The new ID is written to the ref parameter before Save, so the caller sees it even
			// when Save returns false.
			ClassifierID = (short)Utilities.GetNextIndex(Table);
			// Anonymous methods cannot use ref parameters, so the ID is copied into a local that
			// the delegate captures.
			short id = ClassifierID;
			return Save(delegate { Table.AddtblClassifiersRow(id, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs); });
		}

		/// <summary>
		/// Rewrites the name and the three report-order bytes, while the ClassifierID key stays
		/// fixed. A missing ID returns false without saving.
		/// </summary>
		public static bool UpdateRow(short ClassifierID, string Name, byte RepdOrderDist, byte RepdOrderInd, byte RepdOrderSVOs)
		{
			ClassifiersData.tblClassifiersRow row = Table.FindByClassifierID(ClassifierID);
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.RepdOrderDist = RepdOrderDist;
				row.RepdOrderInd = RepdOrderInd;
				row.RepdOrderSVOs = RepdOrderSVOs;
			});
		}

		public static bool DeleteRow(short ClassifierID)
		{
			ClassifiersData.tblClassifiersRow row = Table.FindByClassifierID(ClassifierID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
