using System;
using System.Data;
using System.Collections;
using System.Collections.Generic;
using GeneratedDataset;
using ArchiveIndexDataset;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Class defines functions that overide default Enterprise functions due to the need to
	/// add form-based funtions that require SIT specific information.	
	/// </summary>
	public class AfforestationPreTypeForm : GeneratedDataset.AfforestationPreTypeForm
	{
		/// <summary>
		/// Adds a set of AfforestationPreTypeValues to the AfforestationPreTypeTable Based on the defaults passed in.
		/// </summary>
		public static new bool AddRow(ref System.Data.DataView DvDefaultPreTypes)
		{
			bool Result = false;
			Int32 _PreTypeID = new Int32();
			Int32 _ID = new Int32();
			string _Name;
			string _Description;

			// One pre-type row is added for each row in the view. An empty view adds nothing but
			// still returns true.
			foreach (DataRowView drv in DvDefaultPreTypes)
			{    
				AfforestationPreTypeDefaultData.tblAfforestationPreTypeDefaultRow drTemp ;
				drTemp = (AfforestationPreTypeDefaultData.tblAfforestationPreTypeDefaultRow)drv.Row;

				// The next index is recomputed on every pass, because the previous pass has
				// already added its row to the table.
				_ID = GeneratedDataset.Utilities.GetNextIndex(GeneratedDataset.AfforestationPreTypeForm.Table);
				_Name = drTemp.Name;
				_Description = drTemp.Description;
				_PreTypeID = drTemp.PreTypeID;

				// Parameters follow the argument order of AddtblAfforestationPreTypeRow, so the
				// new row's ID ends up at index 3.
				UndoAction UA = new UndoAction( AffectedTable.tblAfforestationPreType, ActionType.AddRow, new object[] {_PreTypeID, _Description, _Name, _ID});
				UndoBufferStack.Stack.CurrentBuffer.AddItem(UA);
				GeneratedDataset.AfforestationPreTypeForm.Table.AddtblAfforestationPreTypeRow(_PreTypeID, _Description, _Name, _ID);
			}
			// The dataset is updated once, after all rows have been added.
			GeneratedDataset.AfforestationPreTypeForm.GetInstance.UpdateDataSet();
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
					// Parameter 3 is the generated ID stored when the row was added.
					GeneratedDataset.AfforestationPreTypeForm.DeleteRow(Convert.ToInt16(Action.Parameters[3]));
					break;
			}

		}
	}
}
