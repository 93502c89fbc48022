/*
 * Wraps the generated DOM turnover scenario lookup table so that each successful add or update
 * also pushes an UndoAction onto the current undo buffer, and replays those actions on undo. A row
 * is found by the pair EcoBoundaryID and RunDOMTurnoverScenarioID, which undo reads from fixed
 * slots in the recorded parameter array. An add records the new values and an update records the
 * old ones, so undo either deletes the row or restores its earlier values.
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
	public class RunDOMTurnoverScenarioLookupForm : GeneratedDataset.RunDOMTurnoverScenarioLookupForm
	{
		/// <summary>
		/// Adds new values to tables without updating the underlying database table/tables.
		/// </summary>
		public static new bool AddRow(float AverageAge, float AverageDOM, float DecayMult, Int16 EcoBoundaryID, float HardwoodBranchSnagToDOM, float HardwoodBranchTurnOverRate, float HardwoodFoliageFallRate, float HardwoodStemSnagToDOM, Int16 RunDOMTurnoverScenarioID, float SoftwoodBranchSnagToDOM, float SoftwoodBranchTurnOverRate, float SoftwoodFoliageFallRate, float SoftwoodStemSnagToDOM, float StemAnnualTurnOverRate, bool doUpdate)
		{
			// The base add does the insert, and its result decides whether an undo entry is
			// written, so a failed add leaves nothing to undo.
			bool Result = GeneratedDataset.RunDOMTurnoverScenarioLookupForm.AddRow(AverageAge, AverageDOM, DecayMult, EcoBoundaryID, HardwoodBranchSnagToDOM, HardwoodBranchTurnOverRate, HardwoodFoliageFallRate, HardwoodStemSnagToDOM, RunDOMTurnoverScenarioID, SoftwoodBranchSnagToDOM, SoftwoodBranchTurnOverRate, SoftwoodFoliageFallRate, SoftwoodStemSnagToDOM, StemAnnualTurnOverRate, doUpdate);
			// The order of this array fixes the indexes UndoAction reads: EcoBoundaryID is at 3
			// and RunDOMTurnoverScenarioID is at 8. Reordering it would make undo delete by the
			// wrong values.
			if (Result) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunDOMTurnoverScenarioLookup, ActionType.AddRow, new object[] {AverageAge, AverageDOM, DecayMult, EcoBoundaryID, HardwoodBranchSnagToDOM, HardwoodBranchTurnOverRate, HardwoodFoliageFallRate, HardwoodStemSnagToDOM, RunDOMTurnoverScenarioID, SoftwoodBranchSnagToDOM, SoftwoodBranchTurnOverRate, SoftwoodFoliageFallRate, SoftwoodStemSnagToDOM, StemAnnualTurnOverRate, doUpdate}));

			return Result;
		}

		/// <summary>
		/// Allows the user to implicitly update a row in the underlying database table.
		/// </summary>
		public static new bool UpdateRow(float AverageAge, float AverageDOM, float DecayMult, Int16 EcoBoundaryID, float HardwoodBranchSnagToDOM, float HardwoodBranchTurnOverRate, float HardwoodFoliageFallRate, float HardwoodStemSnagToDOM, Int16 RunDOMTurnoverScenarioID, float SoftwoodBranchSnagToDOM, float SoftwoodBranchTurnOverRate, float SoftwoodFoliageFallRate, float SoftwoodStemSnagToDOM, float StemAnnualTurnOverRate)
		{
			bool Result = false;
			// Finds the row by its key pair; when no row matches, nothing is recorded or changed
			// and false is returned.
			GeneratedDataset.RunDOMTurnoverScenarioLookupData.tblRunDOMTurnoverScenarioLookupRow newRow = GeneratedDataset.RunDOMTurnoverScenarioLookupForm.Table.FindByEcoBoundaryIDRunDOMTurnoverScenarioID(EcoBoundaryID, RunDOMTurnoverScenarioID);
			if (newRow != null)
			{
				// The snapshot is taken before any field is assigned, so the undo entry holds the
				// prior values. Its 14 entries use the same index layout as the add record,
				// without doUpdate.
				UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.tblRunDOMTurnoverScenarioLookup, ActionType.UpdateRow, new object[] {newRow.AverageAge, newRow.AverageDOM, newRow.DecayMult, newRow.EcoBoundaryID, newRow.HardwoodBranchSnagToDOM, newRow.HardwoodBranchTurnOverRate, newRow.HardwoodFoliageFallRate, newRow.HardwoodStemSnagToDOM, newRow.RunDOMTurnoverScenarioID, newRow.SoftwoodBranchSnagToDOM, newRow.SoftwoodBranchTurnOverRate, newRow.SoftwoodFoliageFallRate, newRow.SoftwoodStemSnagToDOM, newRow.StemAnnualTurnOverRate}));
				newRow.AverageAge = AverageAge;
				newRow.AverageDOM = AverageDOM;
				newRow.DecayMult = DecayMult;
				// The row was found using these same EcoBoundaryID and RunDOMTurnoverScenarioID
				// values, so the two key assignments write back what the row already holds.
				newRow.EcoBoundaryID = EcoBoundaryID;
				newRow.HardwoodBranchSnagToDOM = HardwoodBranchSnagToDOM;
				newRow.HardwoodBranchTurnOverRate = HardwoodBranchTurnOverRate;
				newRow.HardwoodFoliageFallRate = HardwoodFoliageFallRate;
				newRow.HardwoodStemSnagToDOM = HardwoodStemSnagToDOM;
				newRow.RunDOMTurnoverScenarioID = RunDOMTurnoverScenarioID;
				newRow.SoftwoodBranchSnagToDOM = SoftwoodBranchSnagToDOM;
				newRow.SoftwoodBranchTurnOverRate = SoftwoodBranchTurnOverRate;
				newRow.SoftwoodFoliageFallRate = SoftwoodFoliageFallRate;
				newRow.SoftwoodStemSnagToDOM = SoftwoodStemSnagToDOM;
				newRow.StemAnnualTurnOverRate = StemAnnualTurnOverRate;
				GeneratedDataset.RunDOMTurnoverScenarioLookupForm.GetInstance.UpdateDataSet();
				Result = true;
			}

			return Result;
		}

		public static new void UndoAction(UndoAction Action)
		{
			switch (Action.Actiontype)
			{
				case ActionType.AddRow:
					// Passes the scenario ID from slot 8, then the ecoboundary ID from slot 3.
					GeneratedDataset.RunDOMTurnoverScenarioLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[8]), Convert.ToInt16(Action.Parameters[3]));
					break;
				case ActionType.UpdateRow:
					// Calls the GeneratedDataset UpdateRow directly rather than this wrapper's, so
					// restoring the values pushes no new UndoAction. For example, if DecayMult was
					// changed from 1.0 to 1.5, the snapshot holds 1.0 at index 2 and this call
					// writes 1.0 back.
					GeneratedDataset.RunDOMTurnoverScenarioLookupForm.UpdateRow(Convert.ToSingle(Action.Parameters[0]), Convert.ToSingle(Action.Parameters[1]), Convert.ToSingle(Action.Parameters[2]), Convert.ToInt16(Action.Parameters[3]), Convert.ToSingle(Action.Parameters[4]), Convert.ToSingle(Action.Parameters[5]), Convert.ToSingle(Action.Parameters[6]), Convert.ToSingle(Action.Parameters[7]), Convert.ToInt16(Action.Parameters[8]), Convert.ToSingle(Action.Parameters[9]), Convert.ToSingle(Action.Parameters[10]), Convert.ToSingle(Action.Parameters[11]), Convert.ToSingle(Action.Parameters[12]), Convert.ToSingle(Action.Parameters[13]));
					break;
			}
		}
	}
}
