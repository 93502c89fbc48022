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
	public class SPUGroupForm : GeneratedDataset.SPUGroupForm
	{
		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRow(ref Int16 SPUGroupID, string Description, bool doUpdate, bool doCommit)
		{
			// SPUGroupID is assigned through ref before the undo record captures it.
			bool Result = GeneratedDataset.SPUGroupForm.AddRow(ref SPUGroupID, Description, doUpdate, doCommit);
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblSPUGroup, ActionType.AddRow, new object[] {SPUGroupID, Description, doUpdate, doCommit}));

			return Result;
		}

		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// Undo deletes by that ID with both flags set to true.
					GeneratedDataset.SPUGroupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true);
					break;
			}
		}
	}
}
