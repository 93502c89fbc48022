using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GeneratedDataset;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataSet RunDMScenarioForm in order to add undo functionality.
    /// </summary>
    public class RunDMScenarioForm : GeneratedDataset.RunDMScenarioForm
    {
        #region methods overrriden from GeneratedDataSet

        /// <summary>
        /// Overrides RunDMScenarioForm.AddRow to add undo functionality
        /// </summary>
        /// <param name="RunDMScenarioID"></param>
        /// <param name="Name"></param>
        /// <param name="Description"></param>
        /// <param name="doUpdate"></param>
        /// <param name="doCommit"></param>
        /// <returns></returns>
        new public static bool AddRow(ref Int16 RunDMScenarioID, string Name, string Description, bool doUpdate, bool doCommit)
        {
            // The ref ID is filled by the base call, so it has to run before the action is
            // recorded.
            bool retVal = GeneratedDataset.RunDMScenarioForm.AddRow(ref RunDMScenarioID, Name, Description, doUpdate, doCommit);
            UndoBuffer buf = UndoBufferStack.Stack.CurrentBuffer;
            // The doUpdate and doCommit flags are stored, yet undo always deletes with both set to
            // true.
            if (retVal) buf.AddItem(new UndoAction(AffectedTable.RunDMScenario, ActionType.AddRow, RunDMScenarioID, Name, Description, doUpdate, doCommit));

            return retVal;
        }

        #endregion methods overrriden from GeneratedDataSet 

        #region methods for undo buffer
        /// <summary>
        /// Static method to supply info from an action saved in an undo buffer
        /// </summary>
        /// <param name="Action"></param>
        static public void UndoAction(UndoAction Action)
        {
            switch (Action.Actiontype)
            {
                case ActionType.AddRow:
                    // The stored ID was an Int16, so converting it back to short cannot overflow.
                    GeneratedDataset.RunDMScenarioForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), true, true); 
                    break;
            }
        }

        #endregion methods for undo buffer
    }
}
