using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GeneratedDataset;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataSet SPUGroupTRScenarioForm in order to add undo functionality.
    /// </summary>
    public class SPUGroupTRScenarioForm : GeneratedDataset.SPUGroupTRScenarioForm
    {
        #region methods overrriden from GeneratedDataSet

        /// <summary>
        /// Overrides SPUGroupTRScenarioForm.AddRow to add undo functionality
        /// </summary>
        /// <param name="SPUGroupTRScenarioID"></param>
        /// <param name="Name"></param>
        /// <param name="Description"></param>
        /// <param name="DistTypeID"></param>
        /// <param name="SPUGroupID"></param>
        /// <param name="doUpdate"></param>
        /// <param name="doCommit"></param>
        /// <returns></returns>
        new public static bool AddRow(ref int SPUGroupTRScenarioID, string Name, string Description, int DistTypeID, short SPUGroupID, bool doUpdate, bool doCommit)
        {
            // The base call runs first so that the ref parameter holds the ID of the new row
            // before it is stored for undo.
            bool retVal = GeneratedDataset.SPUGroupTRScenarioForm.AddRow(ref SPUGroupTRScenarioID, Name, Description, DistTypeID, SPUGroupID, doUpdate, doCommit);
            UndoBuffer buf = UndoBufferStack.Stack.CurrentBuffer;
            if (retVal) buf.AddItem(new UndoAction(AffectedTable.SPUGroupTRScenario, ActionType.AddRow, SPUGroupTRScenarioID, Name, Description, DistTypeID, SPUGroupID, doUpdate, doCommit));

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
                    // Parameters[0] is the ID recorded at add time; undo always passes true for
                    // update and commit, whatever the original call used.
                    GeneratedDataset.SPUGroupTRScenarioForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]), true, true);
                    break;
            }
        }

        #endregion methods for undo buffer
    }
}
