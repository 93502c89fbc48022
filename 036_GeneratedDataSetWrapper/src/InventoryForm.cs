/*
 * Wraps the generated inventory table: a successful AddRow queues an undo item with all eight
 * values, and UndoAction reverses an add by deleting the inventory row whose ID was stored first;
 * delete and update records do nothing.
 */
using System;

namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for InventoryForm.
	/// </summary>
	public class InventoryForm : GeneratedDataset.InventoryForm
	{
		public static bool AddRow(ref int InventoryID, int SPUID, int ClassifierSetID, short Age, float Area, int PolygonID,short Delay, short LandClass)
		{
			// InventoryID is ref, so the undo item records the ID the base add left in it.
			bool retVal = GeneratedDataset.InventoryForm.AddRow(ref InventoryID, SPUID, ClassifierSetID, Age, Area, PolygonID, Delay, LandClass);
			
			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.Inventory, ActionType.AddRow, new object[]{InventoryID, SPUID, ClassifierSetID, Age, Area, PolygonID, Delay, LandClass}));

			return retVal;
		}

		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          GeneratedDataset.InventoryForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]));
          break;

        case ActionType.DeleteRow:
          break;

        case ActionType.UpdateRow:
          break;
      }
		}
	}
}
