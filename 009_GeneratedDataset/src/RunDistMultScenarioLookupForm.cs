// Data form of tblRunDistMultScenarioLookup.
namespace GeneratedDataset
{
	/// <summary>
	/// Adds and deletes rows of tblRunDistMultScenarioLookup; each row holds a Multiplier for one
	/// pair of RunDisturbanceMultiplierScenarioID and DisturbanceGroupScenarioID.
	/// </summary>
	public class RunDistMultScenarioLookupForm : DataForm<RunDistMultScenarioLookupForm, RunDistMultScenarioLookupData>
	{
		protected RunDistMultScenarioLookupForm() { }

		public static RunDistMultScenarioLookupData.tblRunDistMultScenarioLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblRunDistMultScenarioLookup; }
		}

		public static bool AddRow(short RunDisturbanceMultiplierScenarioID, short DisturbanceGroupScenarioID, float Multiplier, bool doUpdate, bool doCommit)
		{
			// The generated add method takes DisturbanceGroupScenarioID first and the run scenario
			// ID last, the reverse of this method's parameters. Both are short, so a swap would
			// compile.
			return Save(delegate { Table.AddtblRunDistMultScenarioLookupRow(DisturbanceGroupScenarioID, Multiplier, RunDisturbanceMultiplierScenarioID); }, doUpdate, doCommit);
		}

		/// <summary>
		/// Unlike AddRow, this takes no doUpdate or doCommit and calls Save without them. It
		/// returns false when the pair has no row.
		/// </summary>
		public static bool DeleteRow(short RunDisturbanceMultiplierScenarioID, short DisturbanceGroupScenarioID)
		{
			RunDistMultScenarioLookupData.tblRunDistMultScenarioLookupRow row = Table.FindByRunDisturbanceMultiplierScenarioIDDisturbanceGroupScenarioID(RunDisturbanceMultiplierScenarioID, DisturbanceGroupScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
