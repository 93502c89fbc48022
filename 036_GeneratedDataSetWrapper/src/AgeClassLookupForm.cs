using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GeneratedDataset;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataSet AgeClassLookupForm in order to add undo functionality.
    /// </summary>
    public class AgeClassLookupForm : GeneratedDataset.AgeClassLookupForm
    {
        #region methods overrriden from GeneratedDataSet

        /// <summary>
        /// Overrides AgeClassLookupForm.AddRowWithoutUpdate to add undo functionality
        /// </summary>
        /// <param name="Age"></param>
        /// <param name="AgeClassID"></param>
        /// <returns></returns>
        new public static bool AddRowWithoutUpdate(Int16 Age, Int16 AgeClassID)
        {
            // This variant does not write the dataset, so the caller must update it later for the
            // row to persist.
            bool retVal = GeneratedDataset.AgeClassLookupForm.AddRowWithoutUpdate(Age, AgeClassID);
            UndoBuffer buf = UndoBufferStack.Stack.CurrentBuffer;
            // Age is stored before AgeClassID; undo reads them back in that order as the delete
            // key.
            if (retVal) buf.AddItem(new UndoAction(AffectedTable.AgeClassLookup, ActionType.AddRow, Age, AgeClassID));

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
                    // Both values were recorded as Int16, so converting them back to short cannot
                    // overflow.
                    GeneratedDataset.AgeClassLookupForm.DeleteRow(Convert.ToInt16(Action.Parameters[0]), Convert.ToInt16(Action.Parameters[1]));
                    break;
            }
        }

        #endregion methods for undo buffer
    }
}
