// Data form of tblRunGrowthMultScenarioLookup.
namespace GeneratedDataset
{
	/// <summary>
	/// Adds and deletes rows of tblRunGrowthMultScenarioLookup, each holding bioMaxMult and
	/// growthMult for one pair of RunGrowthMultiplierScenarioID and GCGroupID.
	/// </summary>
	public class RunGrowthMultScenarioLookupForm : DataForm<RunGrowthMultScenarioLookupForm, RunGrowthMultScenarioLookupData>
	{
		protected RunGrowthMultScenarioLookupForm() { }

		public static RunGrowthMultScenarioLookupData.tblRunGrowthMultScenarioLookupDataTable Table
		{
			get { return GetInstance.DataSet.tblRunGrowthMultScenarioLookup; }
		}

		public static bool AddRow(short RunGrowthMultiplierScenarioID, short GCGroupID, float bioMaxMult, float growthMult, bool doUpdate, bool doCommit)
		{
			// The generated method's order is bioMaxMult, GCGroupID, growthMult, then the scenario
			// ID. This mixes two floats and two shorts, so swapping within either pair would
			// compile.
			return Save(delegate { Table.AddtblRunGrowthMultScenarioLookupRow(bioMaxMult, GCGroupID, growthMult, RunGrowthMultiplierScenarioID); }, doUpdate, doCommit);
		}

		/// <summary>
		/// This takes no flags and calls Save without them; an unknown pair returns false.
		/// </summary>
		public static bool DeleteRow(short RunGrowthMultiplierScenarioID, short GCGroupID)
		{
			RunGrowthMultScenarioLookupData.tblRunGrowthMultScenarioLookupRow row = Table.FindByRunGrowthMultiplierScenarioIDGCGroupID(RunGrowthMultiplierScenarioID, GCGroupID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
