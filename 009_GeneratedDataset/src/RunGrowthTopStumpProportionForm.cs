// Data form of tblRunGrowthTopStumpProportion.
namespace GeneratedDataset
{
	/// <summary>
	/// Only adds rows to tblRunGrowthTopStumpProportion; this form has no update or delete method.
	/// </summary>
	public class RunGrowthTopStumpProportionForm : DataForm<RunGrowthTopStumpProportionForm, RunGrowthTopStumpProportionData>
	{
		protected RunGrowthTopStumpProportionForm() { }

		public static RunGrowthTopStumpProportionData.tblRunGrowthTopStumpProportionDataTable Table
		{
			get { return GetInstance.DataSet.tblRunGrowthTopStumpProportion; }
		}

		public static bool AddRow(short RunGrowthScenarioID, short SPUGroupGrowthScenarioID, int SPUID, float SoftwoodTopProportion, float SoftwoodStumpProportion, float HardwoodTopProportion, float HardwoodStumpProportion, bool doUpdate, bool doCommit)
		{
			// The generated add method takes the columns in a different order from the parameters,
			// starting with the hardwood stump proportion and ending with SPUID. The four
			// proportions are all float, so swapped arguments would compile and be stored in the
			// wrong columns.
			return Save(delegate { Table.AddtblRunGrowthTopStumpProportionRow(HardwoodStumpProportion, HardwoodTopProportion, RunGrowthScenarioID, SoftwoodStumpProportion, SoftwoodTopProportion, SPUGroupGrowthScenarioID, SPUID); }, doUpdate, doCommit);
		}
	}
}
