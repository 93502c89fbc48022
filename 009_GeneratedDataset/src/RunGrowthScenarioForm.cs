// Data form of tblRunGrowthScenario.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update and delete helpers for tblRunGrowthScenario; like RunDOMTurnoverScenarioForm,
	/// these call Save with no doUpdate or doCommit.
	/// </summary>
	public class RunGrowthScenarioForm : DataForm<RunGrowthScenarioForm, RunGrowthScenarioData>
	{
		protected RunGrowthScenarioForm() { }

		public static RunGrowthScenarioData.tblRunGrowthScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblRunGrowthScenario; }
		}

		public static bool AddRow(ref short RunGrowthScenarioID, string Name, string Description)
		{
			// The new key from Utilities.GetNextIndex is narrowed to short and returned through
			// ref. It is copied to id because a ref parameter cannot be captured by the delegate.
			RunGrowthScenarioID = (short)Utilities.GetNextIndex(Table);
			short id = RunGrowthScenarioID;
			return Save(delegate { Table.AddtblRunGrowthScenarioRow(Description, Name, id); });
		}

		public static bool UpdateRow(short RunGrowthScenarioID, string Name, string Description)
		{
			RunGrowthScenarioData.tblRunGrowthScenarioRow row = Table.FindByRunGrowthScenarioID(RunGrowthScenarioID);
			// A missing row returns false and nothing is saved.
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
			});
		}

		/// <summary>
		/// This deletes only the scenario row; lookup rows with the same ID remain.
		/// </summary>
		public static bool DeleteRow(short RunGrowthScenarioID)
		{
			RunGrowthScenarioData.tblRunGrowthScenarioRow row = Table.FindByRunGrowthScenarioID(RunGrowthScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
