/*
 * Wraps the generated stand initialization table so that a successful add also pushes an
 * UndoAction onto the current undo buffer, and undoing that action deletes the row again by its
 * ID.
 */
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
	public class StandInitializationForm : GeneratedDataset.StandInitializationForm
	{
		public static new bool AddRow(ref int StandInitID, string Name, string Description, Int16 RunBiomassConversionScenarioID, Int16 RunBiomassTurnoverScenarioID, Int16 RunClimateScenarioID, Int16 RunDMScenarioID, Int16 RunDOMTurnoverScenarioID, Int16 RunGrowthScenarioID, int StabilizeMaxPasses, Int16 RunGrowthMultiplierScenarioID, Int16 StandInitDistAssumptionID, Int16 StandInitGCAssumptionID, Int16 StandInitNonForestAssumptionID, bool doUpdate, bool doCommit)
		{
			// StandInitID is passed by ref, so the ID recorded on the next line is whatever value
			// the base add left in it, and that is the ID undo later deletes.
			bool Result = GeneratedDataset.StandInitializationForm.AddRow(ref StandInitID, Name, Description, RunBiomassConversionScenarioID, RunBiomassTurnoverScenarioID, RunClimateScenarioID, RunDMScenarioID, RunDOMTurnoverScenarioID, RunGrowthScenarioID, StabilizeMaxPasses, RunGrowthMultiplierScenarioID, StandInitDistAssumptionID, StandInitGCAssumptionID, StandInitNonForestAssumptionID, doUpdate, doCommit);
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblStandInitialization, ActionType.AddRow, new object[] {StandInitID, Name, Description, RunBiomassConversionScenarioID, RunBiomassTurnoverScenarioID, RunClimateScenarioID, RunDMScenarioID, RunDOMTurnoverScenarioID, RunGrowthScenarioID, StabilizeMaxPasses, doUpdate, doCommit       }));

			return Result;
		}

		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// Only Parameters[0], the recorded StandInitID, is read; the two true flags
					// are passed whatever doUpdate and doCommit were when the row was added.
					GeneratedDataset.StandInitializationForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]),true, true);
					break;
			}
		}
	}
}
