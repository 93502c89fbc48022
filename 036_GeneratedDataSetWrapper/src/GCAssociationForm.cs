using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GeneratedDataset;


namespace GeneratedDataSetWrapper
{
    /// <summary>
    /// Wraps GeneratedDataSet GCAssociationForm in order to add undo functionality.
    /// </summary>
    public class GCAssociationForm : GeneratedDataset.GCAssociationForm
    {
        #region methods overrriden from GeneratedDataSet

        /// <summary>
        /// Overrides GCAssociationForm.AddRow to add undo functionality
        /// </summary>
        /// <param name="ClassifierSetID"></param>
        /// <param name="GCID"></param>
        /// <param name="SPUGroupGrowthScenarioID"></param>
        /// <returns></returns>
        new public static bool AddRow(int ClassifierSetID, int GCID, Int16 SPUGroupGrowthScenarioID)
        {
            // This overload takes no update or commit flags, so persistence depends entirely on
            // the base method.
            bool retVal = GeneratedDataset.GCAssociationForm.AddRow(ClassifierSetID, GCID, SPUGroupGrowthScenarioID);
            UndoBuffer buf = UndoBufferStack.Stack.CurrentBuffer;
            // All three recorded values form the key that undo passes back to DeleteRow, in this
            // order.
            if (retVal) buf.AddItem(new UndoAction(AffectedTable.GCAssociation, ActionType.AddRow, ClassifierSetID, GCID, SPUGroupGrowthScenarioID));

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
                    // Parameters[2] must fit in a short because it was recorded from an Int16
                    // argument.
                    GeneratedDataset.GCAssociationForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]), Convert.ToInt32(Action.Parameters[1]), Convert.ToInt16(Action.Parameters[2]));
                    break;
            }
        }

        #endregion methods for undo buffer
    }
}
