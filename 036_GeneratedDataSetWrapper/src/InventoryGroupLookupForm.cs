/*
 * Wraps the generated inventory group lookup table so each successful link added is queued in the
 * current undo buffer, and undo removes the link by its group and inventory IDs.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for InventoryGroupLookupForm.
	/// </summary>
	public class InventoryGroupLookupForm : GeneratedDataset.InventoryGroupLookupForm
	{
		public static bool AddRow(short InventoryGroupID, int InventoryID)
		{
			bool retVal = GeneratedDataset.InventoryGroupLookupForm.AddRow(InventoryGroupID, InventoryID);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.InventoryGroupLookup, ActionType.AddRow, new object[]{InventoryGroupID, InventoryID}));

      return retVal;
    }


		public static void UndoAction(UndoAction Action)
		{
			switch(Action.Actiontype)
			{
				case ActionType.AddRow:
					// Index 0 holds the short InventoryGroupID and index 1 the int InventoryID,
					// matching the order AddRow stored them.
					GeneratedDataset.InventoryGroupLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt32(Action.Parameters[1]));
					break;
			}
		}
    
    #region For Contructing - to satisfy schema change requirements
    public InventoryGroupLookupForm()
    {
    }
    #endregion
  }
}
