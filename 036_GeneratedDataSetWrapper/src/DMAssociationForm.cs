/*
 * Wraps the generated DM association table and records each successful add in the current undo
 * buffer. Undo finds the added row by the four key values stored first in the record, deletes it
 * and pushes the change back with UpdateDataSet.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for DMAssociationForm.
	/// </summary>
	public class DMAssociationForm : GeneratedDataset.DMAssociationForm
	{
		public static bool AddRow(short DMID, short DistTypeID, int SPUGroupDMScenarioID, short AnnualOrder, string Name, string Description, bool doUpdate, bool doCommit)
		{
			bool retVal = GeneratedDataset.DMAssociationForm.AddRow(DMID, DistTypeID, SPUGroupDMScenarioID, AnnualOrder, Name, Description, doUpdate, doCommit);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.DMAssociationForm, ActionType.AddRow, new object[]{DMID, DistTypeID, SPUGroupDMScenarioID, AnnualOrder, Name, Description, doUpdate, doCommit}));

      return retVal;
    }
    

		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          // Example: stored keys 3, 2, 15 and 1 give "DMID = 3 AND DistTypeID = 2 AND
          // SPUGroupDMScenarioID = 15 AND AnnualOrder = 1".
          String whereClause = "DMID = " + Action.Parameters[0] + " AND DistTypeID = " + Action.Parameters[1] +
          " AND SPUGroupDMScenarioID = " + Action.Parameters[2] + " AND AnnualOrder = " + Action.Parameters[3];
          // Indexing the result at [0] throws if no row matches, and only the first match is
          // deleted when several do.
          DataRow findRow = GeneratedDataset.DMAssociationForm.Table.Select(whereClause)[0];

          findRow.Delete();
          GeneratedDataset.DMAssociationForm.GetInstance.UpdateDataSet();
          break;

        case ActionType.DeleteRow:
          break;

        case ActionType.UpdateRow:
          break;
      }
    }
	}
}
