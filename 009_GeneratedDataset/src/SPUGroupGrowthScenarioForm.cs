// Data form of tblSPUGroupGrowthScenario.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update and delete helpers for tblSPUGroupGrowthScenario, keyed by a short ID; these
	/// call Save with no doUpdate or doCommit.
	/// </summary>
	public class SPUGroupGrowthScenarioForm : DataForm<SPUGroupGrowthScenarioForm, SPUGroupGrowthScenarioData>
	{
		protected SPUGroupGrowthScenarioForm() { }

		public static SPUGroupGrowthScenarioData.tblSPUGroupGrowthScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblSPUGroupGrowthScenario; }
		}

		public static bool AddRow(ref short SPUGroupGrowthScenarioID, string Name, string Description, short SPUGroupID)
		{
			// The index from Utilities.GetNextIndex is narrowed to short and returned through ref.
			// It is copied to id because a ref parameter cannot be captured by the anonymous
			// method.
			SPUGroupGrowthScenarioID = (short)Utilities.GetNextIndex(Table);
			short id = SPUGroupGrowthScenarioID;
			return Save(delegate { Table.AddtblSPUGroupGrowthScenarioRow(Description, Name, id, SPUGroupID); });
		}

		public static bool UpdateRow(short SPUGroupGrowthScenarioID, string Name, string Description, short SPUGroupID)
		{
			SPUGroupGrowthScenarioData.tblSPUGroupGrowthScenarioRow row = Table.FindBySPUGroupGrowthScenarioID(SPUGroupGrowthScenarioID);
			// A missing row returns false and Save is not called.
			if (row == null) return false;
			// Name, Description and SPUGroupID are all overwritten, so a caller that only renames
			// must pass the current SPUGroupID.
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
				row.SPUGroupID = SPUGroupID;
			});
		}

		public static bool DeleteRow(short SPUGroupGrowthScenarioID)
		{
			SPUGroupGrowthScenarioData.tblSPUGroupGrowthScenarioRow row = Table.FindBySPUGroupGrowthScenarioID(SPUGroupGrowthScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
