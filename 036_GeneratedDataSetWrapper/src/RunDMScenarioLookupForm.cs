using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GeneratedDataset;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataSet RunDMScenarioLookupForm in order to add undo functionality.
    /// </summary>
    public class RunDMScenarioLookupForm : GeneratedDataset.RunDMScenarioLookupForm
    {
        #region methods overrriden from GeneratedDataSet

        /// <summary>
        /// Overrides RunDMScenarioLookupForm.AddRow to add undo functionality
        /// </summary>
        /// <param name="RunDMScenarioID"></param>
        /// <param name="SPUGroupDMScenarioID"></param>
        /// <param name="SPUID"></param>
        /// <param name="DistTypeID"></param>
        /// <param name="doUpdate"></param>
        /// <param name="doCommit"></param>
        /// <returns></returns>
        new public static bool AddRow(Int16 RunDMScenarioID, int SPUGroupDMScenarioID, int SPUID, Int16 DistTypeID, bool doUpdate, bool doCommit)
        {
            // The add runs before the action is recorded, so the recorded values match what was
            // passed to the base method.
            bool retVal = GeneratedDataset.RunDMScenarioLookupForm.AddRow(RunDMScenarioID, SPUGroupDMScenarioID, SPUID, DistTypeID, doUpdate, doCommit);
            UndoBuffer buf = UndoBufferStack.Stack.CurrentBuffer;
            // Parameter order matters: undo reads the first two entries as the key of the row to
            // delete.
            if (retVal) buf.AddItem(new UndoAction(AffectedTable.RunDMScenarioLookup, ActionType.AddRow, RunDMScenarioID, SPUGroupDMScenarioID, SPUID, DistTypeID, doUpdate, doCommit));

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
                    // Only RunDMScenarioID and SPUGroupDMScenarioID identify the row; SPUID and
                    // DistTypeID are kept but unused by undo.
                    GeneratedDataset.RunDMScenarioLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt32(Action.Parameters[1]), true, true); 
                    break;
            }
        }

        #endregion methods for undo buffer
    }
}
