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
	public class RunDistMultScenarioForm : GeneratedDataset.RunDistMultScenarioForm
	{
		public static new bool AddRow(ref Int16 RunDistMultScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
		{
			// RunDistMultScenarioID is assigned through ref before the record is built. Undo uses
			// only parameter 0.
			bool Result = GeneratedDataset.RunDistMultScenarioForm.AddRow(ref RunDistMultScenarioID, Name, Description, doUpdate, doCommit);
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunDistMultScenario, ActionType.AddRow, new object[] {RunDistMultScenarioID, Name, Description, doUpdate, doCommit}));

			return Result;
		}

		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// Undo deletes with both flags set to true.
					GeneratedDataset.RunDistMultScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true);
					break;
			}
		}
	}
}
