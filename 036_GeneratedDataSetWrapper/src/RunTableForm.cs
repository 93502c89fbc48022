/*
 * Wraps the generated run table. AddRow passes the run's length, name, description, the IDs of
 * every scenario it uses, the random seed settings and the update flags to the base add, and on
 * success queues all seventeen values as one AddRow undo item. UndoAction reverses that add by
 * deleting the run with the ID stored first, passing true for both trailing flags.
 */
using System;

namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for RunTableForm.
	/// </summary>
	public class RunTableForm : GeneratedDataset.RunTableForm
	{
		public static bool AddRow(ref int RunID, int runLength, string Name, string Description, short RunBiomassConversionScenarioID, short RunBiomassTurnoverScenarioID, short RunClimateScenarioID, short RunDisturbanceScenarioID, short RunDMScenarioID, short RunDOMTurnoverScenarioID, short RunGrowthScenarioID, short RunGrowthMultiplierScenarioID, short RunDisturbanceMultiplierScenarioID, int randSeedValue, bool isRandSeedOn, bool doUpdate, bool doCommit)
		{
			// RunID is ref, so the undo item records the ID the base add left in it, which is the
			// ID undo later deletes.
			bool retVal = GeneratedDataset.RunTableForm.AddRow(ref RunID, runLength, Name, Description, RunBiomassConversionScenarioID, RunBiomassTurnoverScenarioID, RunClimateScenarioID, RunDisturbanceScenarioID, RunDMScenarioID, RunDOMTurnoverScenarioID, RunGrowthScenarioID, RunGrowthMultiplierScenarioID, RunDisturbanceMultiplierScenarioID, randSeedValue, isRandSeedOn, doUpdate, doCommit);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.runTable, ActionType.AddRow, new object[]{RunID, runLength, Name, Description, RunBiomassConversionScenarioID, RunBiomassTurnoverScenarioID, RunClimateScenarioID, RunDisturbanceScenarioID, RunDMScenarioID, RunDOMTurnoverScenarioID, RunGrowthScenarioID, RunGrowthMultiplierScenarioID, RunDisturbanceMultiplierScenarioID, randSeedValue, isRandSeedOn, doUpdate, doCommit}));

			return retVal;
		}
     

		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          GeneratedDataset.RunTableForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]), true, true);
          break;
      }
		}
	}
}
