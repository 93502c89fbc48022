/*
 * Wraps the generated disturbance-event table with undo recording. DeleteRow finds the row by ID,
 * records its full item array as a DeleteRow undo item, deletes it and optionally pushes the
 * change to the data source. AddRow records the ID the base add wrote back. UndoAction reverses an
 * add through the base DeleteRow, so this class's DeleteRow and its recording are not run while
 * undoing.
 */
using System;

namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for DisturbanceEventForm.
	/// </summary>
	public class DisturbanceEventForm : GeneratedDataset.DisturbanceEventForm
	{
		public static bool DeleteRow(int DisturbanceEvent, bool DoUpdate)
		{
      bool retVal = false;

      GeneratedDataset.DisturbanceEventData.tblDisturbanceEventsRow dRow = GeneratedDataset.DisturbanceEventForm.Table.FindByDisturbanceEventID(DisturbanceEvent);

      // The values are captured before Delete because a deleted row's current values can no longer
      // be read through ItemArray.
      if (dRow != null) UndoBufferStack.Stack.CurrentBuffer.AddItem(new UndoAction(AffectedTable.DisturbanceEvent, ActionType.DeleteRow, dRow.ItemArray));

      if (dRow != null) dRow.Delete(); 

			if (DoUpdate) GeneratedDataset.DisturbanceEventForm.GetInstance.UpdateDataSet();
      
      // The result is true whether or not a row with that ID existed.
      retVal = true;
      return retVal;
		}


		public static bool AddRow(ref int DisturbanceEventID, short DisturbanceGroupScenarioID, double DistArea, short TimeStepStart, short TimeStepSize, short NumberOfSteps, int SVOID, float Efficiency, short SortingCondition, short DistFormat, float MerchCarbonToDisturb, float PropOfRecordToDisturb, int ClassifierSetID, int CriteriaID, int OptionID, bool OverrideStaticTR)
		{
			// DisturbanceEventID is passed by ref, so the ID recorded below is the value the base
			// add left in it.
			bool retVal = GeneratedDataset.DisturbanceEventForm.AddRow(ref DisturbanceEventID, DisturbanceGroupScenarioID, DistArea, TimeStepStart, TimeStepSize, NumberOfSteps, SVOID, Efficiency, SortingCondition, DistFormat, MerchCarbonToDisturb, PropOfRecordToDisturb, ClassifierSetID, CriteriaID, OptionID, OverrideStaticTR);

			UndoBuffer undoBuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undoBuf.AddItem(new UndoAction(AffectedTable.DisturbanceEvent, ActionType.AddRow, new object[]{DisturbanceEventID, DisturbanceGroupScenarioID, DistArea, TimeStepStart, TimeStepSize, NumberOfSteps, SVOID, Efficiency, SortingCondition, DistFormat, MerchCarbonToDisturb, PropOfRecordToDisturb, ClassifierSetID, CriteriaID, OptionID, OverrideStaticTR}));

            return retVal;
		}


		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          GeneratedDataset.DisturbanceEventForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]), true);
          break;

        case ActionType.DeleteRow:
          break;

        case ActionType.UpdateRow:
          break;
      }
    }
	}
}
