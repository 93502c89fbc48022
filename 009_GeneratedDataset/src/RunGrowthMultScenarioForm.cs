// Data form of tblRunGrowthMultScenario.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update and delete helpers for tblRunGrowthMultScenario, keyed by a short
	/// RunGrowthMultiplierScenarioID; each forwards doUpdate and doCommit to Save.
	/// </summary>
	public class RunGrowthMultScenarioForm : DataForm<RunGrowthMultScenarioForm, RunGrowthMultScenarioData>
	{
		protected RunGrowthMultScenarioForm() { }

		public static RunGrowthMultScenarioData.tblRunGrowthMultScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblRunGrowthMultScenario; }
		}

		public static bool AddRow(ref short RunGrowthMultiplierScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// The ID is taken from Utilities.GetNextIndex on this table, narrowed to short and set
			// on the ref parameter before the row is saved.
			RunGrowthMultiplierScenarioID = (short)Utilities.GetNextIndex(Table);
			// The value is copied to a local because an anonymous method cannot capture a ref
			// parameter.
			short id = RunGrowthMultiplierScenarioID;
			return Save(delegate { Table.AddtblRunGrowthMultScenarioRow(Description, Name, id); }, doUpdate, doCommit);
		}

		public static bool UpdateRow(short RunGrowthMultiplierScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			RunGrowthMultScenarioData.tblRunGrowthMultScenarioRow row = Table.FindByRunGrowthMultiplierScenarioID(RunGrowthMultiplierScenarioID);
			// An unknown ID returns false without calling Save.
			if (row == null) return false;
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
			}, doUpdate, doCommit);
		}

		/// <summary>
		/// This deletes only this row; lookup rows keyed by the same ID are not touched here.
		/// </summary>
		public static bool DeleteRow(short RunGrowthMultiplierScenarioID, bool doUpdate, bool doCommit)
		{
			RunGrowthMultScenarioData.tblRunGrowthMultScenarioRow row = Table.FindByRunGrowthMultiplierScenarioID(RunGrowthMultiplierScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); }, doUpdate, doCommit);
		}
	}
}
