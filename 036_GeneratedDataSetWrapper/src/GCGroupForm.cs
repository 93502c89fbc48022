/*
 * Wraps the generated GC group table so a successful add queues an undo item in the current
 * buffer, and undoing it deletes the group by the ID stored first.
 */
using System;

namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for GCGroupForm.
	/// </summary>
	public class GCGroupForm : GeneratedDataset.GCGroupForm
	{
		public static bool AddRow(ref short GCGroupID, string GCGroupName)
		{
			// The ref GCGroupID carries back the base add's ID, which is the value recorded.
			bool retVal = GeneratedDataset.GCGroupForm.AddRow(ref GCGroupID, GCGroupName);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.GCGroup, ActionType.AddRow, new object[]{GCGroupID, GCGroupName}));

      return retVal;
    }
    

		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          GeneratedDataset.GCGroupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]));
          break;
      }
    }
	}
}
