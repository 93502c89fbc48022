/*
 * Wraps the generated climate scenario table: a successful add queues an AddRow undo item with the
 * ID, name and description, and undo deletes the scenario by that ID.
 */
using System;

namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for RunClimateScenarioForm.
	/// </summary>
	public class RunClimateScenarioForm : GeneratedDataset.RunClimateScenarioForm
	{
		public static bool AddRow(ref short RunClimateScenarioID, string Name, string Description)
		{
			bool retVal = GeneratedDataset.RunClimateScenarioForm.AddRow(ref RunClimateScenarioID, Name, Description);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.RunClimateScenario, ActionType.AddRow, new object[]{RunClimateScenarioID, Name, Description}));

      return retVal;
		}

		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          // Only add records are reversed; any other action type leaves the table unchanged.
          GeneratedDataset.RunClimateScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]));
          break;
      }
		}
	}
}
