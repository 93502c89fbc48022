// Data form of tblSPUGroupClimateScenario.
namespace GeneratedDataset
{
	/// <summary>
	/// Create, update and delete helpers for tblSPUGroupClimateScenario, keyed by an int ID; these
	/// call Save with no doUpdate or doCommit.
	/// </summary>
	public class SPUGroupClimateScenarioForm : DataForm<SPUGroupClimateScenarioForm, SPUGroupClimateScenarioData>
	{
		protected SPUGroupClimateScenarioForm() { }

		public static SPUGroupClimateScenarioData.tblSPUGroupClimateScenarioDataTable Table
		{
			get { return GetInstance.DataSet.tblSPUGroupClimateScenario; }
		}

		public static bool AddRow(ref int SPUGroupClimateScenarioID, string Name, string Description, short SPUGroupID)
		{
			// The int index from Utilities.GetNextIndex is used as is. It is returned through ref
			// and copied to id because the anonymous method cannot capture a ref parameter.
			SPUGroupClimateScenarioID = Utilities.GetNextIndex(Table);
			int id = SPUGroupClimateScenarioID;
			return Save(delegate { Table.AddtblSPUGroupClimateScenarioRow(Description, Name, id, SPUGroupID); });
		}

		public static bool UpdateRow(int SPUGroupClimateScenarioID, string Name, string Description, short SPUGroupID)
		{
			SPUGroupClimateScenarioData.tblSPUGroupClimateScenarioRow row = Table.FindBySPUGroupClimateScenarioID(SPUGroupClimateScenarioID);
			// A missing row returns false without calling Save.
			if (row == null) return false;
			// Name, Description and SPUGroupID are all replaced, so this is also how a scenario is
			// moved to another SPU group.
			return Save(delegate
			{
				row.Name = Name;
				row.Description = Description;
				row.SPUGroupID = SPUGroupID;
			});
		}

		public static bool DeleteRow(int SPUGroupClimateScenarioID)
		{
			SPUGroupClimateScenarioData.tblSPUGroupClimateScenarioRow row = Table.FindBySPUGroupClimateScenarioID(SPUGroupClimateScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
