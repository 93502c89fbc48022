using System;
using System.Data;
using System.Collections;
using System.Collections.Generic;
using GeneratedDataset;



namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Class defines functions that overide default Enterprise functions due to the need to
	/// add form-based funtions that require SIT specific information.	
	/// </summary>
	public class GCForm : GeneratedDataset.GCForm
	{
		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRow(ref int GCID, string Name, int ClassifierSetID, short DefaultSPUGroup, bool Managed, int MaxAge)
		{
			// The base call runs first so that the ID it assigns through the ref parameter is the
			// one stored in the undo record.
			bool Result = GeneratedDataset.GCForm.AddRow(ref GCID, Name, ClassifierSetID, DefaultSPUGroup, Managed, MaxAge);
			// Parameter 0 holds the GCID, which is all UndoAction needs to delete the row again.
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblGC, ActionType.AddRow, new object[] {GCID, Name, ClassifierSetID, DefaultSPUGroup, Managed, MaxAge}));

			return Result;
		}
		
		/// <summary>
		/// Deletes tables/rows in a DataSet that contains tables with linked foreign keys.  For this function to operate properly all
		/// tables in the dataset that have a link as a primary table must detail all child tables to auto-delete in the Single Edit User
		/// Interface module that was used to generate their controls.
		/// </summary>
		public static new bool DeleteRow(int GCID)
		{
			bool Result = false;
			GCData.tblGCRow newRow = GeneratedDataset.GCForm.Table.FindByGCID(GCID);
			if (newRow != null)
			{
				// The row's values are copied before Delete, because a deleted DataRow no longer
				// exposes its current values. This snapshot is what UndoAction uses to rebuild the
				// row.
				UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblGC, ActionType.DeleteRow, new object[] {newRow.GCID, newRow.Name, newRow.ClassifierSetID, newRow.DefaultSPUGroup, newRow.Managed, newRow.MaxAge}));
				newRow.Delete();
				// Returns false without recording anything when no row has this GCID.
				GeneratedDataset.GCForm.GetInstance.UpdateDataSet();
				Result = true;
			}
		
			return Result;
		}
		
		/// <summary>
		/// Reverses one recorded GC action. An add is undone by deleting the row, and a delete is
		/// undone by re-adding the snapshot row with its original GCID.
		/// </summary>
		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					GeneratedDataset.GCForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]));
					break;
				case ActionType.DeleteRow:
					// Fields are read back in the order they were stored in DeleteRow: ID, Name,
					// ClassifierSetID, DefaultSPUGroup, Managed, MaxAge.
					GCData.tblGCRow newRow = (GCData.tblGCRow)GeneratedDataset.GCForm.Table.NewRow();
					newRow.GCID = Convert.ToInt32(Action.Parameters[0]);
					newRow.Name = Convert.ToString(Action.Parameters[1]);
					newRow.ClassifierSetID = Convert.ToInt32(Action.Parameters[2]);
					newRow.DefaultSPUGroup = Convert.ToInt16(Action.Parameters[3]);
					newRow.Managed = Convert.ToBoolean(Action.Parameters[4]);
					newRow.MaxAge = Convert.ToInt32(Action.Parameters[5]);
					GeneratedDataset.GCForm.Table.AddtblGCRow(newRow);
					GeneratedDataset.GCForm.GetInstance.UpdateDataSet();
					break;
			}
		}
	}
}
