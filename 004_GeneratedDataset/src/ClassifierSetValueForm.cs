// Data form of tblClassifierSetValues.
using System.Collections;

namespace GeneratedDataset
{
	public class ClassifierSetValueForm : DataForm<ClassifierSetValueForm, ClassifierSetValueData>
	{
		protected ClassifierSetValueForm() { }

		public static ClassifierSetValueData.tblClassifierSetValuesDataTable Table
		{
			get { return GetInstance.DataSet.tblClassifierSetValues; }
		}

		/// <summary>
		/// Collects the ClassifierSetID of every row with this classifier but a different value.
		/// For ClassifierID 2 and value 5, sets holding 3 or 7 for classifier 2 are returned and
		/// sets holding 5 are not.
		/// </summary>
		public static ArrayList GetClassifierSetIdsExceptClassifierIDAndValue(short ClassifierID, short ClassifierValueID)
		{
			ArrayList ids = new ArrayList();
			foreach (ClassifierSetValueData.tblClassifierSetValuesRow row in Table.Select("ClassifierID = " + ClassifierID + " AND ClassifierValueID <> " + ClassifierValueID))
			{
				ids.Add(row.ClassifierSetID);
			}
			return ids;
		}

		public static bool DeleteRow(short ClassifierSetID, short ClassifierID, short ClassifierValueID)
		{
			ClassifierSetValueData.tblClassifierSetValuesRow row = Table.FindByClassifierIDClassifierSetID(ClassifierID, ClassifierSetID);
			// Also refuses when the found row holds a different value, so a row is deleted only
			// when set, classifier and value all match.
			if (row == null || row.ClassifierValueID != ClassifierValueID) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
