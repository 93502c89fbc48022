/*
 * Wraps the generated disturbance multiplier scenario lookup table: a successful add queues an
 * undo item with both IDs, the multiplier and the update flags, and undo deletes the link using
 * the two IDs stored first.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for RunDistMultScenarioLookupForm.
	/// </summary>
	public class RunDistMultScenarioLookupForm : GeneratedDataset.RunDistMultScenarioLookupForm
	{
		public static bool AddRow(short RunDistMultScenarioID, short DisturbanceGroupScenarioID, short Multiplier, bool doUpdate, bool doCommit)
		{
			bool retVal = GeneratedDataset.RunDistMultScenarioLookupForm.AddRow(RunDistMultScenarioID, DisturbanceGroupScenarioID, Multiplier, doUpdate, doCommit);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.RunDistMultLookup, ActionType.AddRow, new object[]{RunDistMultScenarioID, DisturbanceGroupScenarioID, Multiplier, doUpdate, doCommit}));

      return retVal;
    }


		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          // Both IDs are shorts; the multiplier and flags stored after them are not read during
          // undo.
          GeneratedDataset.RunDistMultScenarioLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]));
          break;
      }
    }
	}
}
