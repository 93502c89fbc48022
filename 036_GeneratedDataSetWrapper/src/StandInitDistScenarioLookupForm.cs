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
	public class StandInitDistScenarioLookupForm : GeneratedDataset.StandInitDistScenarioLookupForm
	{
		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRow(Int16 StandInitDistAssumptionID, Int16 InventoryGroupID, Int16 HistoricDistTypeID, Int16 LastPassDistTypeID)
		{
			// The key is the assumption ID and the inventory group ID, stored at indices 0 and 1.
			bool Result = GeneratedDataset.StandInitDistScenarioLookupForm.AddRow(StandInitDistAssumptionID, InventoryGroupID, HistoricDistTypeID, LastPassDistTypeID);
			if (Result)
				UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblStandInitDistScenarioLookup, ActionType.AddRow, new object[] {StandInitDistAssumptionID, InventoryGroupID, HistoricDistTypeID, LastPassDistTypeID}));

			return Result;
		}
		
		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// These are direct unboxing casts. They rely on the record holding boxed Int16
					// values, as AddRow stores them.
					GeneratedDataset.StandInitDistScenarioLookupForm.DeleteRow((Int16)Action.Parameters[0], (Int16)Action.Parameters[1]);
					break;
			}
		}
	}
}
