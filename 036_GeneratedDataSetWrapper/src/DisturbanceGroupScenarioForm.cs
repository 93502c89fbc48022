/*
 * Wraps the generated disturbance group scenario table. AddRow passes every value, including the
 * doUpdate and doCommit flags, to the base add and on success queues an AddRow undo item in the
 * current buffer. UndoAction reverses that add by deleting the row with the ID stored first,
 * passing true for both trailing flags of the base delete.
 */
using System;

namespace GeneratedDataSetWrapper
{
  /// <summary>
	/// Summary description for DisturbanceGroupScenarioForm.
	/// </summary>
	public class DisturbanceGroupScenarioForm : GeneratedDataset.DisturbanceGroupScenarioForm
	{
		public static bool AddRow(ref short DisturbanceGroupScenarioID, string Name, string Description, int SimulationStartYear, short SPUGroupID, int SPUGroupTRScenarioID, short DistTypeID, short TimeStepSize, int DisturbanceGenerationStartYear, bool IsMonteCarlo, int ClassifierSetID, int CriteriaID, bool doUpdate, bool doCommit)
		{
			// DisturbanceGroupScenarioID is a ref argument, so after this call it holds whatever
			// ID the base add assigned, and that value is what the undo item stores.
			bool retVal = GeneratedDataset.DisturbanceGroupScenarioForm.AddRow(ref DisturbanceGroupScenarioID, Name, Description, SimulationStartYear, SPUGroupID, SPUGroupTRScenarioID, DistTypeID, TimeStepSize, DisturbanceGenerationStartYear, IsMonteCarlo, ClassifierSetID, CriteriaID, doUpdate, doCommit);

			UndoBuffer undoBuf = UndoBufferStack.Stack.CurrentBuffer;
			// Parameters[0] must stay the row ID, because undo deletes by that index.
			if (retVal) undoBuf.AddItem(new UndoAction(AffectedTable.DisturbanceGroupScenarios, ActionType.AddRow, new object[]{DisturbanceGroupScenarioID, Name, Description, SimulationStartYear, SPUGroupID, SPUGroupTRScenarioID, DistTypeID, TimeStepSize, DisturbanceGenerationStartYear, IsMonteCarlo, ClassifierSetID, CriteriaID, doUpdate, doCommit}));

			return retVal;
		}


    public static void UndoAction(UndoAction Action)
    {
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          GeneratedDataset.DisturbanceGroupScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true);
          break;

        case ActionType.DeleteRow:
          break;

        case ActionType.UpdateRow:
          break;
      }
    }
	}
}
