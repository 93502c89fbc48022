/*
 * Wraps the generated growth scenario lookup table: a successful add records the run scenario, SPU
 * group scenario and SPU IDs in the undo buffer, and undo removes the link through the base
 * DeleteLookupRow.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for RunGrowthScenarioLookupForm.
	/// </summary>
	public class RunGrowthScenarioLookupForm : GeneratedDataset.RunGrowthScenarioLookupForm
	{
		public static bool AddRow(short RunGrowthScenarioID, short SPUGroupGrowthScenarioID, int SPUID)
		{
			bool retVal = GeneratedDataset.RunGrowthScenarioLookupForm.AddRow(RunGrowthScenarioID, SPUGroupGrowthScenarioID, SPUID);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.RunGrowthScenarioLookup, ActionType.AddRow, new object[]{RunGrowthScenarioID, SPUGroupGrowthScenarioID, SPUID}));

      return retVal;
    }


		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          // Only the two short scenario IDs are passed; the SPUID at index 2 is not used to find
          // the row.
          GeneratedDataset.RunGrowthScenarioLookupForm.DeleteLookupRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]));
          break;
      }
    }
	}
}
