// Data form of tblClassifierSets.
using System;
using System.Collections;

namespace GeneratedDataset
{
	public class ClassifierSetsForm : DataForm<ClassifierSetsForm, ClassifierSetsData>
	{
		protected ClassifierSetsForm() { }

		public static ClassifierSetsData.tblClassifierSetsDataTable Table
		{
			get { return GetInstance.DataSet.tblClassifierSets; }
		}

		/// <summary>
		/// A linear scan that returns the first row whose Name equals name exactly.
		/// Utilities.UN_DEFINED means no row matched.
		/// </summary>
		public static int GetClassiferSetID(string name)
		{
			foreach (ClassifierSetsData.tblClassifierSetsRow row in Table.Rows)
			{
				if (row.Name == name) return row.ClassifierSetID;
			}
			return Utilities.UN_DEFINED;
		}

		// With matchAnyClassifierValue, a "?" in the forest type (one value per classifier, as the
		// forest-type picker gives it) stands for any value of that classifier.
		public static ArrayList GetClassiferSetID(string name, bool matchAnyClassifierValue)
		{
			ArrayList ids = new ArrayList();
			string[] values = name.Split(',');
			foreach (ClassifierSetsData.tblClassifierSetsRow row in Table.Rows)
			{
				bool matches = row.Name == name;
				string[] rowValues = row.Name.Split(',');
				// The wildcard comparison only runs for rows with as many comma-separated parts as
				// name. With "?,B", rows "A,B" and "C,B" match, while "A,C" and "A,B,C" do not.
				if (!matches && matchAnyClassifierValue && rowValues.Length == values.Length)
				{
					matches = true;
					for (int i = 0; i < values.Length; i++)
					{
						if (values[i] != "?" && values[i] != rowValues[i]) matches = false;
					}
				}
				// A row equal to name is added whether wildcards are on or not, so with
				// matchAnyClassifierValue false only exact-name rows come back.
				if (matches) ids.Add(row.ClassifierSetID);
			}
			return ids;
		}

		/// <summary>
		/// Returns the existing ID when a set with this exact name exists, so repeated calls with
		/// one name add nothing.
		/// </summary>
		public static int AddClassifierSet(string name, bool hasGrowthCurve)
		{
			int classifierSetID = GetClassiferSetID(name);
			if (classifierSetID != Utilities.UN_DEFINED) return classifierSetID;
			classifierSetID = Utilities.GetNextIndex(Table);
			Table.AddtblClassifierSetsRow(classifierSetID, hasGrowthCurve, name);
			// The set row is written before the value rows that refer to classifierSetID are
			// added.
			GetInstance.UpdateDataSet();
			string[] names = name.Split(',');
			// Uses 1 through the classifier row count as ClassifierIDs, taking the i-th
			// comma-separated part of name for each. name needs at least one part per classifier,
			// or names[i - 1] throws.
			for (short i = 1; i <= ClassifiersForm.Table.Rows.Count; i++)
			{
				ClassifierSetValueForm.Table.AddtblClassifierSetValuesRow(i, classifierSetID, ClassifierValuesForm.GetClassifierValueID(i, names[i - 1]));
			}
			ClassifierSetValueForm.GetInstance.UpdateDataSet();
			return classifierSetID;
		}

		public static bool UpdateRow(int ClassifierSetID, bool HasGrowthCurve, string Name)
		{
			ClassifierSetsData.tblClassifierSetsRow row = Table.FindByClassifierSetID(ClassifierSetID);
			if (row == null) return false;
			return Save(delegate
			{
				row.HasGrowthCurve = HasGrowthCurve;
				row.Name = Name;
			});
		}

		public static bool DeleteRow(int ClassifierSetID)
		{
			ClassifierSetsData.tblClassifierSetsRow row = Table.FindByClassifierSetID(ClassifierSetID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
