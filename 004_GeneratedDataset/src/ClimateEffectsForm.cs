// Data form of tblClimateEffects.

namespace GeneratedDataset
{
	public class ClimateEffectsForm : DataForm<ClimateEffectsForm, ClimateEffectsData>
	{
		protected ClimateEffectsForm() { }

		public static ClimateEffectsData.tblClimateEffectsDataTable Table
		{
			get { return GetInstance.DataSet.tblClimateEffects; }
		}

		public static bool AddRow(int SPUGroupClimateScenarioID, double GrowthIntercept, double GrowthSlope, double PrecipOnFireIntercept, double PrecipOnFireSlope, double PrecipOnInsectsIntercept, double PrecipOnInsectsSlope, double TempOnFireIntercept, double TempOnFireSlope, double TempOnInsectsIntercept, double TempOnInsectsSlope)
		{
			// The typed Add method takes SPUGroupClimateScenarioID seventh, after the growth and
			// precipitation coefficients, not first as in this parameter list. Keep that order
			// when changing the call.
			return Save(delegate { Table.AddtblClimateEffectsRow(GrowthIntercept, GrowthSlope, PrecipOnFireIntercept, PrecipOnFireSlope, PrecipOnInsectsIntercept, PrecipOnInsectsSlope, SPUGroupClimateScenarioID, TempOnFireIntercept, TempOnFireSlope, TempOnInsectsIntercept, TempOnInsectsSlope); });
		}

		public static bool DeleteRow(int SPUGroupClimateScenarioID)
		{
			// One row per SPUGroupClimateScenarioID is looked up. A missing ID returns false and
			// Save is never called.
			ClimateEffectsData.tblClimateEffectsRow row = Table.FindBySPUGroupClimateScenarioID(SPUGroupClimateScenarioID);
			if (row == null) return false;
			return Save(delegate { row.Delete(); });
		}
	}
}
