// Data form of tblTransitionRuleOptionsLookup.
namespace GeneratedDataset
{
	public class TransitionRuleOptionsLookupForm : DataForm<TransitionRuleOptionsLookupForm, TransitionRuleOptionsLookupData>
	{
		protected TransitionRuleOptionsLookupForm() { }

		public static TransitionRuleOptionsLookupData.tblTransitionRuleOptionsLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblTransitionRuleOptionsLookup; }
		}

		/// <summary>
		/// OptionNumber is the caller's; a pair that the table already holds fails on its key
		/// inside Save, which then rejects pending changes and returns false.
		/// </summary>
		public static bool AddRow(int OptionID, int OptionNumber, int ClassifierSetID, short ManagementTypeID, double Proportion, int RegenDelay, short ResetAge)
		{
			return Save(delegate { Table.AddtblTransitionRuleOptionsLookupRow(ClassifierSetID, ManagementTypeID, OptionID, OptionNumber, Proportion, RegenDelay, ResetAge); });
		}

		public static bool AddRowForMultipleOptionNumbers(int OptionID, int ClassifierSetID, short ManagementTypeID, double Proportion, int RegenDelay, short ResetAge)
		{
			// An option with no rows yet gets number 1.
			int OptionNumber = 1;
			// Rows of this option come sorted by OptionNumber descending, so the first one holds
			// the highest number and the loop stops after it; numbers 1, 2 and 5 give 6.
			foreach (TransitionRuleOptionsLookupData.tblTransitionRuleOptionsLookupRow row in Table.Select("OptionID = " + OptionID, "OptionNumber DESC"))
			{
				OptionNumber = row.OptionNumber + 1;
				break;
			}
			return AddRow(OptionID, OptionNumber, ClassifierSetID, ManagementTypeID, Proportion, RegenDelay, ResetAge);
		}

		public static bool UpdateRow(int OptionID, int OptionNumber, int ClassifierSetID, short ManagementTypeID, double Proportion, int RegenDelay, short ResetAge)
		{
			// Only the non-key columns are changed; the key pair just finds the row, and a missing
			// pair returns false.
			TransitionRuleOptionsLookupData.tblTransitionRuleOptionsLookupRow row = Table.FindByOptionIDOptionNumber(OptionID, OptionNumber);
			if (row == null) return false;
			return Save(delegate
			{
				row.ClassifierSetID = ClassifierSetID;
				row.ManagementTypeID = ManagementTypeID;
				row.Proportion = Proportion;
				row.RegenDelay = RegenDelay;
				row.ResetAge = ResetAge;
			});
		}

		public static bool DeleteRow(int OptionID, int OptionNumber)
		{
			TransitionRuleOptionsLookupData.tblTransitionRuleOptionsLookupRow row = Table.FindByOptionIDOptionNumber(OptionID, OptionNumber);
			if (row == null) return false;
			// Save's defaults write the delete at once without a commit.
			return Save(delegate { row.Delete(); });
		}
	}
}
