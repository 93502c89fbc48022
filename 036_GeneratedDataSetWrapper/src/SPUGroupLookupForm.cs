/*
 * Wraps the generated SPU group lookup table so a successful add queues an undo item with both IDs
 * and flags, and undo deletes the link by group and SPU ID.
 */
using System;

namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for SPUGroupLookupForm.
	/// </summary>
	public class SPUGroupLookupForm : GeneratedDataset.SPUGroupLookupForm
	{
		public static bool AddRow(short SPUGroupID, int SPUID, bool doUpdate, bool doCommit)
		{
			bool retVal = GeneratedDataset.SPUGroupLookupForm.AddRow(SPUGroupID, SPUID, doUpdate, doCommit);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.SPUGroupLookup, ActionType.AddRow, new object[]{SPUGroupID, SPUID, doUpdate, doCommit}));

      return retVal;
		}
    

		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          // The group ID converts back to short and the SPU ID to int, matching the types AddRow
          // stored.
          GeneratedDataset.SPUGroupLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt32(Action.Parameters[1]), true, true);
          break;
      }
		}
	}
}
