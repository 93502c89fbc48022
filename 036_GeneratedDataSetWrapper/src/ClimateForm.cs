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
	public class ClimateForm : GeneratedDataset.ClimateForm
	{
		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRow(int SPUGroupClimateScenarioID, Int16 TimeStep, float MeanAnnualPrecip, float MeanAnnualTemp)
		{
			// The row is keyed by scenario ID and time step, which are parameters 0 and 1 of the
			// record.
			bool Result = GeneratedDataset.ClimateForm.AddRow(SPUGroupClimateScenarioID, TimeStep, MeanAnnualPrecip, MeanAnnualTemp);
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblClimate, ActionType.AddRow, new object[] {SPUGroupClimateScenarioID, TimeStep, MeanAnnualPrecip, MeanAnnualTemp}));

			return Result;
		}
		
		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// The scenario ID is stored as an int but is converted to Int16 for DeleteRow,
					// so it must fit in the Int16 range.
					GeneratedDataset.ClimateForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]));
					break;
			}
		}
	}
}
