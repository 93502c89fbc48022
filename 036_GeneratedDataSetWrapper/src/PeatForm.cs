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
	public class PeatForm : GeneratedDataset.PeatForm
	{
		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRow(Int16 RunDOMTurnoverScenarioID, Int16 SoilPoolID, float AnnualCarbonAddition, float AnnualCarbonLossRate, bool doUpdate)
		{
			// The undo record stores the composite key (scenario ID, soil pool ID) in parameters 0
			// and 1, and the undo path deletes the row by that key.
			bool Result = GeneratedDataset.PeatForm.AddRow(RunDOMTurnoverScenarioID, SoilPoolID, AnnualCarbonAddition, AnnualCarbonLossRate, doUpdate);
			if (Result)
				UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblPeat, ActionType.AddRow, new object[] {RunDOMTurnoverScenarioID, SoilPoolID, AnnualCarbonAddition, AnnualCarbonLossRate, doUpdate }));

			return Result;
		}
		
		/// <summary>
		/// Updates an existing row in the underlying dataet.
		/// </summary>
		public static new bool UpdateRow(Int16 RunDOMTurnoverScenarioID, Int16 SoilPoolID, float AnnualCarbonAddition, float AnnualCarbonLossRate)
		{
			bool Result = false;
			// Rows are found by the pair (RunDOMTurnoverScenarioID, SoilPoolID). Returns false and
			// records nothing when no row has that pair.
			GeneratedDataset.PeatData.tblPeatRow newRow = GeneratedDataset.PeatForm.Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(RunDOMTurnoverScenarioID, SoilPoolID);
			if (newRow != null)
			{
				// The old values are saved before they are overwritten, so undo can write them
				// back through UpdateRow.
				UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblPeat, ActionType.UpdateRow, new object[] {newRow.RunDOMTurnoverScenarioID, newRow.SoilPoolID, newRow.AnnualCarbonAddition, newRow.AnnualCarbonLossRate }));
				newRow.AnnualCarbonAddition = AnnualCarbonAddition;
				newRow.AnnualCarbonLossRate = AnnualCarbonLossRate;
				GeneratedDataset.PeatForm.GetInstance.UpdateDataSet();
				Result = true;
			}
		
			return Result;
		}
		
		/// <summary>
		/// Reverses one peat action. An add is undone by deleting the row by its key, and an update
		/// is undone by restoring the saved values.
		/// </summary>
		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					GeneratedDataset.PeatForm.DelteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]));
					break;
				case ActionType.UpdateRow:
					// Parameter order matches the snapshot: key pair, then addition, then loss
					// rate.
					GeneratedDataset.PeatForm.UpdateRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]), Convert.ToSingle(Action.Parameters[2]), Convert.ToSingle(Action.Parameters[3]));
					break;
			}
		}
	}
}
