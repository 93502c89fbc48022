/*
 * Wraps the GC/species table so that adds and deletes are recorded in the current undo buffer and
 * can be reversed later. Deleting by GCID and species type selects the matching rows, records each
 * row's six column values as a DeleteRow action, deletes the rows, then runs one dataset update.
 * AddRow records an AddRow action only when the base add succeeds. UndoAction reverses a recorded
 * action: an add is undone by deleting the stored ID, and a delete is undone by rebuilding the row
 * from its stored values.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Windows.Forms;
using GeneratedDataset;

namespace GeneratedDataSetWrapper
{
    public class GCSpeciesForm : GeneratedDataset.GCSpeciesForm
    {
        /// <summary>
        /// Deletes all gc/species associations that exist in the working set for a given GCID
        /// and SpeciesTypeID.
        /// If one exists, it is deleted
        /// </summary>
        /// <param name="GCID"></param>
        /// <param name="SpeciesTypeID"></param>
        /// <returns>True if an association was deleted</returns>
        public static bool DeleteOnGCAndSpeciesTypeID(int GCID, Int16 SpeciesTypeID)
        {
            bool retVal = false;

            GeneratedDataset.GCSpeciesData.tblGCSpeciesDataTable gcSpeciesTable = GeneratedDataset.GCSpeciesForm.Table;
            // The filter is built by concatenation; for example, GCID 12 and SpeciesTypeID 3 give
            // "GCID = 12 AND SpeciesTypeID = 3".
            DataRow[] rows = gcSpeciesTable.Select("GCID = " + GCID + " AND SpeciesTypeID = " + SpeciesTypeID);
            if (rows.Length > 0)
            {
                GeneratedDataset.GCSpeciesData.tblGCSpeciesRow gcSpeciesRow;
                foreach (DataRow row in rows)
                {
                    gcSpeciesRow = (GeneratedDataset.GCSpeciesData.tblGCSpeciesRow)row;
                    UndoBuffer buf = UndoBufferStack.Stack.CurrentBuffer;
                    // Column values are captured before Delete, because a deleted DataRow's
                    // current values can no longer be read. The parameter order must match the
                    // indexes that UndoAction reads in its DeleteRow case.
                    buf.AddItem(new UndoAction(AffectedTable.GCSpecies, ActionType.DeleteRow, gcSpeciesRow.GCSpeciesID, gcSpeciesRow.GCID, gcSpeciesRow.SpeciesTypeID, gcSpeciesRow.GCType, gcSpeciesRow.MerchantabilityID, gcSpeciesRow.SpeciesComposition));

                    gcSpeciesRow.Delete();
                }
                // A single update after the loop applies all the deletions together; when nothing
                // matches, no update runs and the method returns false.
                GeneratedDataset.GCSpeciesForm.GetInstance.UpdateDataSet();
                retVal = true;
            }

            return retVal;
        }

        #region methods overrriden from GeneratedDataSet

        /// <summary>
        /// Overrides GCSpeciesForm.AddRow to add undo functionality
        /// </summary>
        /// <param name="GCSpeciesID"></param>
        /// <param name="GCID"></param>
        /// <param name="SpeciesTypeID"></param>
        /// <param name="GCType"></param>
        /// <param name="MerchantabilityID"></param>
        /// <param name="SpeciesComposition"></param>
        /// <returns></returns>
        new public static bool AddRow(ref int GCSpeciesID, int GCID, Int16 SpeciesTypeID, Byte GCType, Int16 MerchantabilityID, float SpeciesComposition)
        {
            // The base fills GCSpeciesID through ref, so the undo entry stores the new row's ID,
            // which UndoAction later deletes by.
            bool retVal = GeneratedDataset.GCSpeciesForm.AddRow(ref GCSpeciesID, GCID, SpeciesTypeID, GCType, MerchantabilityID, SpeciesComposition);
            UndoBuffer buf = UndoBufferStack.Stack.CurrentBuffer;
            if (retVal) buf.AddItem(new UndoAction(AffectedTable.GCSpecies, ActionType.AddRow, GCSpeciesID, GCID, SpeciesTypeID, GCType, MerchantabilityID, SpeciesComposition));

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
                    GeneratedDataset.GCSpeciesForm.DeleteRow(Convert.ToInt32(Action.Parameters[0]));  //ID of row just added
                    break;
                case ActionType.DeleteRow:
                    // NewRow builds a row that stays detached from the table until Rows.Add below.
                    GeneratedDataset.GCSpeciesData.tblGCSpeciesRow newRow = (GeneratedDataset.GCSpeciesData.tblGCSpeciesRow)GeneratedDataset.GCSpeciesForm.Table.NewRow();
                    // Reusing the stored GCSpeciesID restores the row under its original key
                    // rather than a fresh one.
                    newRow.GCSpeciesID = Convert.ToInt32(Action.Parameters[0]);
                    newRow.GCID = Convert.ToInt32(Action.Parameters[1]);
                    newRow.SpeciesTypeID = Convert.ToInt16(Action.Parameters[2]);
                    newRow.GCType = Convert.ToByte(Action.Parameters[3]);
                    newRow.MerchantabilityID = Convert.ToInt16(Action.Parameters[4]);
                    newRow.SpeciesComposition = Convert.ToSingle(Action.Parameters[5]);

                    GeneratedDataset.GCSpeciesForm.Table.Rows.Add(newRow);

                    GeneratedDataset.GCSpeciesForm.GetInstance.UpdateDataSet();
                    break;
            }
        }

        #endregion methods for undo buffer

	}
}
