using System;
using System.Collections;
using System.Collections.Generic;
using GeneratedDataset;



namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Class defines functions that overide default Enterprise functions due to the need to
	/// add form-based funtions that require SIT specific information.	
	/// </summary>
	public class StandInitHistoricGCLookupForm : GeneratedDataset.StandInitHistoricGCLookupForm
	{
		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRow(Int16 StandInitGCAssumptionID, Int16 InventoryGroupID, Int16 HistoricGCID, Int16 LastPassGCID)
		{
			// The first two arguments form the key that the undo path deletes by.
			bool Result = GeneratedDataset.StandInitHistoricGCLookupForm.AddRow(StandInitGCAssumptionID, InventoryGroupID, HistoricGCID, LastPassGCID);
			if (Result)
				UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblStandInitHistoricGCLookup, ActionType.AddRow, new object[] {StandInitGCAssumptionID,InventoryGroupID,HistoricGCID,LastPassGCID}));

			return Result;
		}
		
		public static new void UndoAction(UndoAction Action)
		{
			switch(Action.Actiontype)
			{
				case ActionType.AddRow:
					// These are direct unboxing casts, not conversions. They work because the
					// record stores these values as boxed Int16, and they would throw if another
					// numeric type were stored instead.
					GeneratedDataset.StandInitHistoricGCLookupForm.DeleteRow((Int16)Action.Parameters[0],(Int16)Action.Parameters[1]);
					break;
			}
		}
	}
}
