using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GeneratedDataset;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataSet TransitionRuleOptionsLookupForm in order to add undo functionality.
    /// </summary>
    public class TransitionRuleOptionsLookupForm : GeneratedDataset.TransitionRuleOptionsLookupForm
    {
        #region methods overrriden from GeneratedDataSet

        /// <summary>
        /// Overrides TransitionRuleOptionsLookupForm.AddRow to add undo functionality
        /// </summary>
        /// <param name="OptionID"></param>
        /// <param name="OptionNumber"></param>
        /// <param name="ClassifierSetID"></param>
        /// <param name="ManagementTypeID"></param>
        /// <param name="Proportion"></param>
        /// <param name="RegenDelay"></param>
        /// <param name="ResetAgeClassNo"></param>
        /// <returns></returns>
        new public static bool AddRow(int OptionID, int OptionNumber, int ClassifierSetID, Int16 ManagementTypeID, double Proportion, int RegenDelay, Int16 ResetAgeClassNo)
        {
            // The base add runs first; a failed add records no undo entry.
            bool retVal = GeneratedDataset.TransitionRuleOptionsLookupForm.AddRow(OptionID, OptionNumber, ClassifierSetID, ManagementTypeID, Proportion, RegenDelay, ResetAgeClassNo);
            UndoBuffer buf = UndoBufferStack.Stack.CurrentBuffer;
            // Every argument is recorded, but undo needs only OptionID and OptionNumber to find
            // the row.
            if (retVal) buf.AddItem(new UndoAction(AffectedTable.TransitionRuleOptionsLookup, ActionType.AddRow, OptionID, OptionNumber, ClassifierSetID, ManagementTypeID, Proportion, RegenDelay, ResetAgeClassNo));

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
                    // OptionID and OptionNumber together form the key passed to the base
                    // DeleteRow.
                    GeneratedDataset.TransitionRuleOptionsLookupForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]), Convert.ToInt32(Action.Parameters[1]));
                    break;
            }
        }

        #endregion methods for undo buffer
    }
}
