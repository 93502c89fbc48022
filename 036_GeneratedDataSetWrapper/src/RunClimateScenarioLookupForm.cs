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
	public class RunClimateScenarioLookupForm : GeneratedDataset.RunClimateScenarioLookupForm
	{
		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRow(Int16 RunClimateScenarioID, int SPUGroupClimateScenarioID, int SPUID)
		{
			// After the base add, parameters 0 and 1 of the record hold the key that the undo path
			// deletes by.
			bool Result = GeneratedDataset.RunClimateScenarioLookupForm.AddRow(RunClimateScenarioID, SPUGroupClimateScenarioID, SPUID);
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunClimateScenarioLookup, ActionType.AddRow, new object[] {RunClimateScenarioID, SPUGroupClimateScenarioID, SPUID}));

			return Result;
		}
		
		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// Only the scenario ID and the SPU group climate scenario ID identify the row.
					// The SPUID is not used.
					GeneratedDataset.RunClimateScenarioLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt32(Action.Parameters[1]));
					break;
			}
		}
	}
}
