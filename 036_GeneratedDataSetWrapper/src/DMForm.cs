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
	public class DMForm : GeneratedDataset.DMForm
	{

		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRowWithExistingDMID(Int16 DMID, string Name, string Description, Int16 DMStructureID, bool doUpdate, bool doCommit)
		{
			// The add runs before the record is made. The undo path uses only the DMID in
			// parameter 0.
			bool Result = GeneratedDataset.DMForm.AddRowWithExistingDMID(DMID, Name, Description, DMStructureID, doUpdate, doCommit);
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblDM, ActionType.AddRow, new object[] {DMID, Name, Description, DMStructureID, doUpdate, doCommit}));

			return Result;
		}
		
		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// Undo always deletes with both flags set to true, whatever the original add
					// used.
					GeneratedDataset.DMForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true);
					break;
			}
		}
	}
}
