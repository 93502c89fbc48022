/*
 * Wraps the generated StandInitDistScenario table: a successful add queues an undo item with the
 * ID, name, description and flags, and undo deletes the scenario by that ID with both trailing
 * flags true.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for StandInitDistScenarioForm.
	/// </summary>
	public class StandInitDistScenarioForm : GeneratedDataset.StandInitDistScenarioForm
	{
		public static bool AddRow(ref short StandInitDistScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// The ref ID holds the base add's value afterwards, and that is what gets recorded.
			bool retVal = GeneratedDataset.StandInitDistScenarioForm.AddRow(ref StandInitDistScenarioID, Name, Description, doUpdate, doCommit);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.StandInitDistScenarios, ActionType.AddRow, new object[]{StandInitDistScenarioID, Name, Description, doUpdate, doCommit}));

      return retVal;
		}


		public static void UndoAction(UndoAction Action)
		{
	  switch(Action.Actiontype)
	  {
		case ActionType.AddRow:
		  GeneratedDataset.StandInitDistScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true);
		  break;
	  }
    }
	}
}
