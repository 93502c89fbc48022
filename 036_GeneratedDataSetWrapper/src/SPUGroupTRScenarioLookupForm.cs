using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GeneratedDataset;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataSet SPUGroupTRScenarioLookupForm in order to add undo functionality.
    /// </summary>
    public class SPUGroupTRScenarioLookupForm : GeneratedDataset.SPUGroupTRScenarioLookupForm
    {
        #region methods overrriden from GeneratedDataSet

        /// <summary>
        /// Overrides SPUGroupTRScenarioLookupForm.AddRow to add undo functionality
        /// </summary>
        /// <param name="SPUGroupTRScenarioID"></param>
        /// <param name="ClassifierSetID"></param>
        /// <param name="OptionID"></param>
        /// <param name="BeginSWAge"></param>
        /// <param name="EndSWAge"></param>
        /// <param name="BeginHWAge"></param>
        /// <param name="EndHWAge"></param>
        /// <returns></returns>
        new public static bool AddRow(int SPUGroupTRScenarioID, int ClassifierSetID, int OptionID, int BeginSWAge, int EndSWAge, int BeginHWAge, int EndHWAge)
        {
            // All seven values are passed through unchanged, and the result of the base call is
            // returned as it is.
            bool retVal = GeneratedDataset.SPUGroupTRScenarioLookupForm.AddRow(SPUGroupTRScenarioID, ClassifierSetID, OptionID, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge);
            UndoBuffer buf = UndoBufferStack.Stack.CurrentBuffer;
            // The order of this list fixes the indexes undo reads later.
            if (retVal) buf.AddItem(new UndoAction(AffectedTable.SPUGroupTRScenarioLookup, ActionType.AddRow, SPUGroupTRScenarioID, ClassifierSetID, OptionID, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge));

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
                    // Index 2, OptionID, is skipped: the delete key is the scenario, the
                    // classifier set and the four age bounds.
                    GeneratedDataset.SPUGroupTRScenarioLookupForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]), Convert.ToInt32(Action.Parameters[1]), Convert.ToInt32(Action.Parameters[3]), Convert.ToInt32(Action.Parameters[4]), Convert.ToInt32(Action.Parameters[5]), Convert.ToInt32(Action.Parameters[6]));
                    break;
            }
        }

        #endregion methods for undo buffer
    }
}
