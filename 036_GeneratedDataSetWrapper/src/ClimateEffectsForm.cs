/*
 * Wraps the generated climate-effects table. AddRow forwards every value to the base add and, on
 * success, records all eleven values in the current undo buffer under
 * AffectedTable.ClimateEffects. UndoAction reverses only an add, deleting by the scenario ID
 * stored first; delete and update records are accepted but change nothing.
 */
using System;

namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for ClimateEffectsForm.
	/// </summary>
	public class ClimateEffectsForm : GeneratedDataset.ClimateEffectsForm
	{
		public static bool AddRow(int SPUGroupClimateScenarioID, double GrowthIntercept, double GrowthSlope, double PrecipOnFireIntercept, double PrecipOnFireSlope, double PrecipOnInsectsIntercept, double PrecipOnInsectsSlope, double TempOnFireIntercept, double TempOnFireSlope, double TempOnInsectsIntercept, double TempOnInsectsSlope)
		{
			// Nothing is recorded when the base add returns false, so a failed add leaves the undo
			// buffer unchanged.
			bool retVal = GeneratedDataset.ClimateEffectsForm.AddRow(SPUGroupClimateScenarioID, GrowthIntercept, GrowthSlope, PrecipOnFireIntercept, PrecipOnFireSlope, PrecipOnInsectsIntercept, PrecipOnInsectsSlope, TempOnFireIntercept, TempOnFireSlope, TempOnInsectsIntercept, TempOnInsectsSlope);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			// The array order mirrors the parameter list; undo reads only index 0, the
			// SPUGroupClimateScenarioID.
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.ClimateEffects, ActionType.AddRow, new object[]{SPUGroupClimateScenarioID, GrowthIntercept, GrowthSlope, PrecipOnFireIntercept, PrecipOnFireSlope, PrecipOnInsectsIntercept, PrecipOnInsectsSlope, TempOnFireIntercept, TempOnFireSlope, TempOnInsectsIntercept, TempOnInsectsSlope}));

			return retVal;
		}

		public static void UndoAction(UndoAction Action)
		{
		  switch(Action.Actiontype)
		  {
			case ActionType.AddRow:
			  // The value is converted with ToInt32 to match the int column type.
			  GeneratedDataset.ClimateEffectsForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]));
			  break;

			case ActionType.DeleteRow:
			  break;

			case ActionType.UpdateRow:
			  break;
		  }
		}
	}
}
