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
	public class EcoBoundaryForm : GeneratedDataset.EcoBoundaryForm
	{
		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRow(ref Int16 EcoBoundaryID, string EcoBoundaryName, Int16 DefaultEcoBoundaryID)
		{
			// The base call fills EcoBoundaryID through ref before the undo record is built, so
			// the record holds the assigned ID.
			bool Result = GeneratedDataset.EcoBoundaryForm.AddRow(ref EcoBoundaryID, EcoBoundaryName, DefaultEcoBoundaryID);
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblEcoBoundary, ActionType.AddRow, new object[] {EcoBoundaryID, EcoBoundaryName, DefaultEcoBoundaryID}));

			return Result;
		}
		
		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// Parameter 0 is that assigned ID.
					GeneratedDataset.EcoBoundaryForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]));
					break;
			}
		}
	}
}
