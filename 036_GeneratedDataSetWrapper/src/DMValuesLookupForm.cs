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
	public class DMValuesLookupForm : GeneratedDataset.DMValuesLookupForm
	{
		public static new bool UpdateRow(Int16 DMID, byte DMRow, byte DMColumn, float Proportion, bool doUpdate, bool doCommit)
		{
			// The row is written through the base AddRow and recorded as an add, so undo removes
			// it by the key (DMID, row, column).
			bool Result = GeneratedDataset.DMValuesLookupForm.AddRow(DMID, DMRow, DMColumn, Proportion, doUpdate, doCommit);
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblDMValuesLookup, ActionType.AddRow, new object[] {DMID, DMRow, DMColumn, Proportion, doUpdate, doCommit}));

			return Result;
		}
		
		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// The row and column are stored as byte and converted back to byte for the
					// key.
					GeneratedDataset.DMValuesLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToByte(Action.Parameters[1]), Convert.ToByte(Action.Parameters[2]), true, true);
					break;
			}
		}
	}
}
