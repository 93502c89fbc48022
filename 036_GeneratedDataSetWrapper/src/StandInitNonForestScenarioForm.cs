/*
 * Wraps the generated StandInitNonForestScenario table: a successful add queues an undo item under
 * AffectedTable.StandInitNonForestAssumptions, and undo deletes the row by the ID stored first,
 * with both trailing flags true.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for StandInitNonForestScenarioForm.
	/// </summary>
	public class StandInitNonForestScenarioForm : GeneratedDataset.StandInitNonForestScenarioForm
	{
		public static bool AddRow(ref short StandInitNonForestAssumptionID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// The ID is passed by ref, so the undo item stores the value the base add left in it;
			// nothing is queued when the add fails.
			bool retVal = GeneratedDataset.StandInitNonForestScenarioForm.AddRow(ref StandInitNonForestAssumptionID, Name, Description, doUpdate, doCommit);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.StandInitNonForestAssumptions, ActionType.AddRow, new object[]{StandInitNonForestAssumptionID, Name, Description, doUpdate, doCommit}));

			return retVal;
		}
    
    
		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          GeneratedDataset.StandInitNonForestScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true);
          break;
      }
    }
	}
}
