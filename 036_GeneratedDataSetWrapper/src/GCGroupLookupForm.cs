/*
 * Wraps the generated GC group lookup table; a successful add queues an undo item holding the
 * group and GC IDs, and undo deletes the link using both.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for GCGroupLookupForm.
	/// </summary>
	public class GCGroupLookupForm : GeneratedDataset.GCGroupLookupForm
	{
		public static bool AddRow(short GCGroupID, int GCID)
		{
			bool retVal = GeneratedDataset.GCGroupLookupForm.AddRow(GCGroupID, GCID);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.GCGroupLookup, ActionType.AddRow, new object[]{GCGroupID, GCID}));

      return retVal;
    }


		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          // The pair identifies the link, so both values are converted back to short and int.
          GeneratedDataset.GCGroupLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt32(Action.Parameters[1]));
          break;
			}
		}
	}
}
