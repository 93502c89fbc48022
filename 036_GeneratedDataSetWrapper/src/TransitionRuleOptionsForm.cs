/*
 * Wraps the generated transition rule options table: a successful add queues an undo item with the
 * option ID, description and the four age bounds, and undo deletes the option by that ID.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for TransitionRuleOptionsForm.
	/// </summary>
	public class TransitionRuleOptionsForm : GeneratedDataset.TransitionRuleOptionsForm
	{
		public static bool AddRow(ref int OptionID, string Description, int BeginSWAge, int EndSWAge, int BeginHWAge, int EndHWAge)
		{
			bool retVal = GeneratedDataset.TransitionRuleOptionsForm.AddRow(ref OptionID, Description, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge);

			if (retVal)
			{
				// OptionID is ref, so the recorded ID is the one the base add wrote back.
				UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
				undobuf.AddItem(new UndoAction(AffectedTable.TransitionRuleOptions, ActionType.AddRow, new object[]{OptionID, Description, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge}));
			}

      return retVal;
    }


		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          GeneratedDataset.TransitionRuleOptionsForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]));
          break;
      }
    }
	}
}
