// Data form of tblTransitionRuleOptions.
namespace GeneratedDataset
{
	public class TransitionRuleOptionsForm : DataForm<TransitionRuleOptionsForm, TransitionRuleOptionsData>
	{
		protected TransitionRuleOptionsForm() { }

		public static TransitionRuleOptionsData.tblTransitionRuleOptionsDataTable Table
		{
			get { return GetInstance.DataSet.tblTransitionRuleOptions; }
		}

		/// <summary>
		/// Without doUpdate or doCommit parameters, Save's defaults apply: the change is written to
		/// the database at once and no transaction commit is made.
		/// </summary>
		public static bool AddRow(ref int OptionID, string Description, int BeginSWAge, int EndSWAge, int BeginHWAge, int EndHWAge)
		{
			OptionID = Utilities.GetNextIndex(Table);
			int id = OptionID;
			// Arguments follow the generated method's column order, sorted by name with the new
			// key last, not this method's parameter order.
			return Save(delegate { Table.AddtblTransitionRuleOptionsRow(BeginHWAge, BeginSWAge, Description, EndHWAge, EndSWAge, id); });
		}

		public static bool UpdateRow(int OptionID, string Description, int BeginSWAge, int EndSWAge, int BeginHWAge, int EndHWAge)
		{
			TransitionRuleOptionsData.tblTransitionRuleOptionsRow row = Table.FindByOptionID(OptionID);
			// A missing OptionID returns false with nothing changed.
			if (row == null) return false;
			return Save(delegate
			{
				row.Description = Description;
				row.BeginSWAge = BeginSWAge;
				row.EndSWAge = EndSWAge;
				row.BeginHWAge = BeginHWAge;
				row.EndHWAge = EndHWAge;
			});
		}

		public static bool DeleteRow(int OptionID)
		{
			TransitionRuleOptionsData.tblTransitionRuleOptionsRow row = Table.FindByOptionID(OptionID);
			if (row == null) return false;
			// DeleteRow uses the same defaults, so the delete is written immediately.
			return Save(delegate { row.Delete(); });
		}
	}
}
