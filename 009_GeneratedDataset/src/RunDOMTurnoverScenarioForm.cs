// Data form of tblRunDOMTurnoverScenario.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update and delete helpers for tblRunDOMTurnoverScenario; unlike most scenario forms
	/// here, these call Save with no doUpdate or doCommit flags.
	/// </summary>
	public class RunDOMTurnoverScenarioForm : DataForm<RunDOMTurnoverScenarioForm, RunDOMTurnoverScenarioData>
	{
		protected RunDOMTurnoverScenarioForm() { }

		public static RunDOMTurnoverScenarioData.tblRunDOMTurnoverScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblRunDOMTurnoverScenario; }
		}

		public static bool AddRow(ref short RunDOMTurnoverScenarioID, string Name, string Description)
		{
			// The new ID comes from Utilities.GetNextIndex, is narrowed to short and is returned
			// through ref. It is then copied to id, because the anonymous method cannot capture a
			// ref parameter.
			RunDOMTurnoverScenarioID = (short)Utilities.GetNextIndex(Table);
			short id = RunDOMTurnoverScenarioID;
			return Save(delegate { Table.AddtblRunDOMTurnoverScenarioRow(Description, Name, id); });
		}

		public static bool UpdateRow(short RunDOMTurnoverScenarioID, string Name, string Description)
		{
			RunDOMTurnoverScenarioData.tblRunDOMTurnoverScenarioRow row = Table.FindByRunDOMTurnoverScenarioID(RunDOMTurnoverScenarioID);
			// An unknown ID returns false and nothing is saved.
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
			});
		}

		/// <summary>
		/// Finds the row by its key and deletes it inside Save; an unknown ID returns false without
		/// calling Save.
		/// </summary>
		public static bool delteRow(short RunDOMTurnoverScenarioID)
		{
			RunDOMTurnoverScenarioData.tblRunDOMTurnoverScenarioRow row = Table.FindByRunDOMTurnoverScenarioID(RunDOMTurnoverScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
