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
	public class ClassifierSetValueForm : GeneratedDataset.ClassifierSetValueForm
	{
		/// <summary>
		/// adds all of the SITest Classifier Set Values from Name to Table
		/// </summary>
		public static bool AddClassifierSetValues(Int16 classifierSetID, string name)
		{
			bool Result = false;
			char[] delimiter = {','} ;
			// Name holds one comma-separated classifier value name for each classifier, in
			// classifier order. For example, "a,b" with two classifiers maps classifier 1 to "a"
			// and classifier 2 to "b".
			string[] Names = name.Split(delimiter);


			// Classifier IDs are taken as 1..Count of the classifiers table. Names must have at
			// least that many entries, or Names[i-1] throws.
			for (Int16 i = 1; i <= GeneratedDataset.ClassifiersForm.Table.Rows.Count; i++)
			{
				AddRow(classifierSetID, i, GeneratedDataset.ClassifierValuesForm.GetClassifierValueID(i, Names[i-1]));
			}
			// The dataset is updated again after the loop, even though AddRow already updates it
			// after each row.
			GeneratedDataset.ClassifierSetValueForm.GetInstance.UpdateDataSet();
			Result = true;
			return Result;
		}


		/// <summary>
		/// adds the values passed in as new Rows to the Classifier Set Value Table
		/// </summary>     
		private static bool AddRow(int classifierSetID, Int16 classifierID, Int16 classifierValueID)	
		{
			bool Result = false;
			// The record stores classifierID first and classifierSetID second. The undo path swaps
			// them back for DeleteRow.
			UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblClassifierSetValue, ActionType.AddRow, new object[] {classifierID, classifierSetID, classifierValueID}));
			GeneratedDataset.ClassifierSetValueForm.Table.AddtblClassifierSetValuesRow(classifierID, classifierSetID, classifierValueID);
			GeneratedDataset.ClassifierSetValueForm.GetInstance.UpdateDataSet();
			Result = true;
			return Result;
		}
		
		/// <summary>
		/// Process UndoAction on incomming Action.
		/// </summary>
		public new static void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// DeleteRow takes the set ID first, so parameters 1 and 0 are passed in that
					// order, followed by the value ID.
					GeneratedDataset.ClassifierSetValueForm.DeleteRow(Convert.ToInt16(Action.Parameters[1]), Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[2]));
					
					break;
			}
		}

	}
}
