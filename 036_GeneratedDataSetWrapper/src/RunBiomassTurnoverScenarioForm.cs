/*
 * Wraps the generated biomass turnover scenario table so a successful add is queued in the current
 * undo buffer, and undoing it deletes the scenario by the ID stored first.
 */
using System;

namespace GeneratedDataSetWrapper
{
	/// <summary>
	/// Summary description for RunBiomassTurnoverScenarioForm.
	/// </summary>
	public class RunBiomassTurnoverScenarioForm : GeneratedDataset.RunBiomassTurnoverScenarioForm
	{
		public static bool AddRow(ref short RunBiomassTurnoverScenarioId, string name, string description)
		{
			// The scenario ID is ref, so the undo item stores the value that argument holds after
			// the base add.
			bool retVal = GeneratedDataset.RunBiomassTurnoverScenarioForm.AddRow(ref RunBiomassTurnoverScenarioId, name, description);

			UndoBuffer undobuf = UndoBufferStack.Stack.CurrentBuffer;
			if (retVal) undobuf.AddItem(new UndoAction(AffectedTable.RunBiomassTurnoverScenario, ActionType.AddRow, new object[]{RunBiomassTurnoverScenarioId, name, description}));

      return retVal;
    }


		public static void UndoAction(UndoAction Action)
		{
      switch(Action.Actiontype)
      {
        case ActionType.AddRow:
          GeneratedDataset.RunBiomassTurnoverScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]));
          break;
      }
    }
	}
}
