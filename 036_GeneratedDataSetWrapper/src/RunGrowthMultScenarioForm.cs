/*
 * Wraps the generated growth multiplier scenario table: a successful add queues an undo item in
 * the current buffer, and undo deletes the scenario by the ID stored first, passing true for both
 * trailing flags of the base delete.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for RunGrowthMultScenarioForm.
	/// </summary>
	public class RunGrowthMultScenarioForm : GeneratedDataset.RunGrowthMultScenarioForm
	{
		public static bool AddRow(ref short RunGrowthMultScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// The recorded ID is the ref value as left by the base add.
			bool retVal = GeneratedDataset.RunGrowthMultScenarioForm.AddRow(ref RunGrowthMultScenarioID, Name, Description, doUpdate, doCommit);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.RunGrowthMultScenarios, ActionType.AddRow, new object[]{RunGrowthMultScenarioID, Name, Description, doUpdate, doCommit}));

      return retVal;
    }


		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          GeneratedDataset.RunGrowthMultScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true);
          break;
      }
    }
	}
}
