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
	public class ClassifiersForm : GeneratedDataset.ClassifiersForm
	{
		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRow(ref Int16 ClassifierID, string Name, byte RepdOrderDist, byte RepdOrderInd, byte RepdOrderSVOs)
		{
			// The base add writes into a local, and that value is then copied to the caller's ref
			// and stored in the record.
			Int16 Classifier = new Int16();
			bool Result = GeneratedDataset.ClassifiersForm.AddRow(ref Classifier, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs);
			ClassifierID = Classifier;
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblClassifiers, ActionType.AddRow, new object[] {Classifier, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs}));

			return Result;
		}
		
		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// Parameter 0 is the classifier ID assigned by the add.
					GeneratedDataset.ClassifiersForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]));
					break;
			}
		}
	}
}
