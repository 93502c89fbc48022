/*
 * Wraps the generated growth multiplier lookup table: a successful add records both IDs, the
 * biomass and growth multipliers and the flags in the current undo buffer, and undo removes the
 * row keyed by the scenario and GC group IDs.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for RunGrowthMultScenarioLookupForm.
	/// </summary>
	public class RunGrowthMultScenarioLookupForm : GeneratedDataset.RunGrowthMultScenarioLookupForm
	{
		public static bool AddRow(short RunGrowthMultiplierScenarioID, short GCGroupID, float biomaxMult, float growthMult, bool doUpdate, bool doCommit)
		{
			bool retVal = GeneratedDataset.RunGrowthMultScenarioLookupForm.AddRow(RunGrowthMultiplierScenarioID,GCGroupID,biomaxMult, growthMult, doUpdate, doCommit);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.RunGrowthMultLookup, ActionType.AddRow, new object[]{RunGrowthMultiplierScenarioID, GCGroupID, biomaxMult, growthMult, doUpdate, doCommit}));

      return retVal;
    }


		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          // Indexes 0 and 1 hold the two short keys; the multipliers at 2 and 3 are stored but not
          // read here.
          GeneratedDataset.RunGrowthMultScenarioLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]));
          break;
      }
    }
	}
}
