/*
 * Copies every row of the legacy tblDisturbanceType table into a destination table, then opens a
 * modal dialog that compares the project's disturbance type mappings with the archive index
 * defaults. The destination table must be filled before the dialog opens, so DoUpdate always
 * copies first and calls CheckMappings last.
 */
using System.Data;
using DefaultParameterUpdater;
using Global;
namespace DefaultParameterUpdater
{
    public class DisturbanceTypeUpdater
    {
        private DataSet ArchiveIndexDataSet;
        private DataTable DestinationTable;
        private string LegacyDBPath;
        private string DBPath;
        private Lookup lookup;
        private DBTool dbt = new DBTool();

        public  DisturbanceTypeUpdater(DataSet ArchiveIndexDataSet, ref DataTable DestinationTable, string LegacyDBPath, DefaultParameterUpdater.Lookup lookup,string DBPath)
        {
            this.ArchiveIndexDataSet = ArchiveIndexDataSet;
            this.DestinationTable = DestinationTable;
            this.LegacyDBPath = LegacyDBPath;
            this.lookup = lookup;
            this.DBPath = DBPath;
        }
        public void DoUpdate()
        {
            // Each value is copied by position through ItemArray, so the destination table needs
            // the legacy table's column order.
            DataTable dt = dbt.GetDBData("tblDisturbanceType", LegacyDBPath);
            foreach (DataRow dr in dt.Rows)
            {
                DataRow NewRow = DestinationTable.NewRow();
                NewRow.ItemArray = dr.ItemArray;
                DestinationTable.Rows.Add(NewRow);
            }
            // Runs only after the loop, so the dialog sees every copied row.
            this.CheckMappings();
                      
        }
        private void CheckMappings()
        {
            // The target mappings come from the archive index data set and the source mappings
            // from the legacy database; the dialog gets the destination table by reference.
            DataTable ArchiveMappingsTarget = ArchiveIndexDataSet.Tables["tblDisturbanceTypeDefault"];
            DataTable ArchiveMappingsSource = dbt.GetDBData("tblDisturbanceTypeDefault", this.LegacyDBPath);

            frmDisturbanceTypeUpdater dtu = new frmDisturbanceTypeUpdater(ArchiveMappingsTarget, ref this.DestinationTable, ArchiveMappingsSource, this.lookup, this.DBPath, this.LegacyDBPath);
            dtu.ShowDialog();
            
        }
    }
}
