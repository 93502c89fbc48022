/*
 * Merges user-defined disturbance types from each project database in a queue into the
 * installation's archive index. A separate copy of the archive's disturbance type table serves
 * both for matching and for finding the highest existing ID. Each project type that matches no
 * entry there gets a fresh ID, and the project's damage matrices, associations and matrix values
 * are appended as new rows in four in-memory tables. Those tables are loaded from their long-lived
 * connections only when the first new type is found, and they are written back together at the
 * end. The public task and PercentageCompletion fields report progress to a caller that polls
 * them.
 */
using System;
using System.Collections;
using System.Data;

namespace DefaultParameterUpdater {
    class ArchiveIndexUpdater {
        public string task = "";
        public int PercentageCompletion;
        /// <summary>
        /// Entries are project file paths; empty strings are skipped, and each project's database
        /// path is derived from its entry.
        /// </summary>
        private ArrayList ProjectQueue;
        private string ArchiveIndexPath;
        private AccessTableConnection AI_tblDMAssociationDefault;
        private AccessTableConnection AI_tblDM;
        private AccessTableConnection AI_tblDisturbanceTypeDefault;
        private AccessTableConnection AI_tblDMValuesLookup;
        private DataTable tblDMAssociationDefault;
        private DataTable tblDM;
        private DataTable tblDisturbanceTypeDefault;
        private DataTable tblDMValuesLookup;
        private DataTable tblDisturbanceTypeDefaultLookup;
        private DBTool dbt;
        /// <summary>
        /// Highest DMID handed out so far; it is seeded from the archive's maximum and increased
        /// once for each new damage matrix row.
        /// </summary>
        private int tblDMDMID;
        /// <summary>
        /// Stays false until the first unmatched type, and guards both the one-time table load and
        /// the final write-back.
        /// </summary>
        private bool TablesFilled;
        /// <summary>
        /// Maps a project's DefaultDMID to the DMID assigned in the archive, filled while DM rows
        /// are added and read when associations and values are built; it is shared across all
        /// projects, so a later project with the same DefaultDMID replaces the earlier entry.
        /// </summary>
        private Hashtable DMIDLookup = new Hashtable();
        /// <summary>
        /// Each AccessTableConnection opens its connection in its constructor, so all four archive
        /// connections are open from here on.
        /// </summary>
        public ArchiveIndexUpdater(ArrayList ProjectQueue, string PathToInstallationArchiveIndexDB) {
            this.ProjectQueue = ProjectQueue;
            ArchiveIndexPath = PathToInstallationArchiveIndexDB;
            dbt = new DBTool();
            // This copy is not bound to any adapter; it is used only for duplicate matching and
            // the max-ID seed, while the AI_ tables below carry the rows that get written.
            tblDisturbanceTypeDefaultLookup = dbt.GetDBData("tblDisturbanceTypeDefault", ArchiveIndexPath);
            AI_tblDMAssociationDefault = new AccessTableConnection(PathToInstallationArchiveIndexDB, "tblDMAssociationDefault");
            AI_tblDM = new AccessTableConnection(PathToInstallationArchiveIndexDB, "tblDM");
            AI_tblDisturbanceTypeDefault = new AccessTableConnection(PathToInstallationArchiveIndexDB, "tblDisturbanceTypeDefault");
            AI_tblDMValuesLookup = new AccessTableConnection(PathToInstallationArchiveIndexDB, "tblDMValuesLookup");
        }

        /// <summary>
        /// Doubles single quotes so a value can sit inside a quoted DataTable.Select literal; for
        /// example O'Neil becomes O''Neil.
        /// </summary>
        private static string EscapeFilterValue(object value) {
            return Convert.ToString(value).Replace("'", "''");
        }

        /// <summary>
        /// Adds user defined disturbances to the archive index database of the current installation(for all projects in the given queue)
        /// </summary>
        public void AddUserDefinedDisturbanceParameters() {
            //Max DistTypeID + 1 -> distTypeID
            int DistTypeID = Convert.ToInt32(tblDisturbanceTypeDefaultLookup.Select("DistTypeID = MAX(DistTypeID)")[0]["DistTypeID"]);
            // Recomputed for every project; it chooses which schema the project database uses.
            bool new210 = false;

            //for every project in the queue, add any distType that isn't in the Legacy Archive Index, through MDB passover.
            foreach (string CurrentProject in ProjectQueue) {
                if (CurrentProject != "") {
                    // String.Replace changes every occurrence; for example proj.cbmproj becomes
                    // proj.mdb.
                    string MDBPath = CurrentProject.Replace(".cbmproj", ".mdb");
                    DataTable tblUserDistType = new DataTable();
                    // CountRowsInTable returns -1 when its count query fails, so a result other
                    // than -1 means the project has tblRunEligibilityRuleScenario and is read with
                    // the newer schema.
                    if (dbt.CountRowsInTable(MDBPath, "tblRunEligibilityRuleScenario") != -1) {
                        new210 = true;
                    }
                    else {
                        new210 = false;
                    }

                    if (new210) {
                        // The two schemas keep user types in different tables and filter by
                        // different ID columns, each above its own fixed threshold.
                        tblUserDistType = dbt.SelectQuery(MDBPath, "SELECT * FROM tblDisturbanceType WHERE DefaultDistTypeID > 235;");
                    }
                    else {
                        tblUserDistType = dbt.SelectQuery(MDBPath, "SELECT * FROM tblDisturbanceTypeDefault WHERE DistTypeID > 43;");
                    }

                    // Each project row is judged a duplicate when the five fields below all match
                    // a lookup row; its ID is not compared, because project and archive IDs
                    // differ.
                    if (tblUserDistType.Rows.Count > 0) {
                        foreach (DataRow myRow in tblUserDistType.Rows) {
                            DataRow[] foundRow = tblDisturbanceTypeDefaultLookup.Select(
                                 "DistTypeName  = '" + EscapeFilterValue(myRow["DistTypeName"]) +
                                 "' AND OnOffSwitch = '" + EscapeFilterValue(myRow["OnOffSwitch"]) +
                                 "' AND Description = '" + EscapeFilterValue(myRow["Description"]) +
                                 "' AND IsStandReplacing = '" + EscapeFilterValue(myRow["IsStandReplacing"]) +
                                 "' AND IsMultiYear = '" + EscapeFilterValue(myRow["IsMultiYear"]) + "'"
                                );
                            if (foundRow.Length == 0) {
                                // New IDs continue from the archive maximum across all projects;
                                // for example, if that maximum is 250, the first new type is 251
                                // and the next is 252.
                                DistTypeID++;
                                //if this is the first time we've come up with new row, update our lookup table.
                                if (!TablesFilled) {
                                    // Runs once, on the first unmatched type; progress moves
                                    // through 25, 50 and 75 and is then reset to 0.
                                    task = "Importing archive index tables";
                                    tblDM = AI_tblDM.FillTable();
                                    PercentageCompletion = 25;
                                    tblDMAssociationDefault = AI_tblDMAssociationDefault.FillTable();
                                    PercentageCompletion = 50;
                                    tblDisturbanceTypeDefault = AI_tblDisturbanceTypeDefault.FillTable();
                                    PercentageCompletion = 75;
                                    tblDMValuesLookup = AI_tblDMValuesLookup.FillTable();
                                    PercentageCompletion = 0;
                                    task = "";


                                    // The seed comes from tblDM's largest DMID, so the [0] index
                                    // assumes tblDM holds at least one row.
                                    tblDMDMID = Convert.ToInt32(tblDM.Select("DMID = MAX(DMID)")[0]["DMID"]);
                                    TablesFilled = true;
                                }
                                // Grouping on every selected column collapses duplicate
                                // tblDMDefault rows, which gives one entry for each distinct
                                // damage matrix of this type.
                                DataTable tblUserDM = dbt.SelectQuery(MDBPath, "SELECT tblDMDefault.DefaultDMID, tblDMDefault.Name, tblDMDefault.Description, tblDMDefault.DMStructureID " +
                                "FROM tblDMDefault WHERE (((tblDMDefault.DistTypeID)=" + myRow["DistTypeID"] + ")) " +
                                "GROUP BY tblDMDefault.DefaultDMID, tblDMDefault.Name, tblDMDefault.Description, tblDMDefault.DMStructureID;");

                                foreach (DataRow DMRow in tblUserDM.Rows) {
                                    DataRow _tblDM = tblDM.NewRow();
                                    // The pre-increment gives the new row the next free ID and
                                    // leaves tblDMDMID equal to it; for example, 500 becomes 501
                                    // for both.
                                    _tblDM["DMID"] = ++tblDMDMID;
                                    _tblDM["Name"] = DMRow["Name"];
                                    _tblDM["Description"] = DMRow["Description"];
                                    _tblDM["DMStructureID"] = DMRow["DMStructureID"];

                                    tblDM.Rows.Add(_tblDM);
                                    // Records the project-to-archive DMID mapping that the
                                    // association and value rows below depend on, so the DM rows
                                    // must be added first.
                                    DMIDLookup[Convert.ToInt32(DMRow["DefaultDMID"])] = tblDMDMID;
                                }

                                DataRow _tblDisturbanceTypeDefault = tblDisturbanceTypeDefault.NewRow();
                                _tblDisturbanceTypeDefault["DistTypeID"] = DistTypeID;
                                _tblDisturbanceTypeDefault["DistTypeName"] = myRow["DistTypeName"];
                                _tblDisturbanceTypeDefault["OnOffSwitch"] = myRow["OnOffSwitch"];
                                _tblDisturbanceTypeDefault["Description"] = myRow["Description"];
                                _tblDisturbanceTypeDefault["IsStandReplacing"] = myRow["IsStandReplacing"];
                                _tblDisturbanceTypeDefault["IsMultiYear"] = myRow["IsMultiYear"];
                                // MultiYearCount is set to 0 whatever the project row holds.
                                _tblDisturbanceTypeDefault["MultiYearCount"] = 0;

                                tblDisturbanceTypeDefault.Rows.Add(_tblDisturbanceTypeDefault);
                                // Copying the new row into the lookup lets a later project holding
                                // an identical type match it and not add a second copy.
                                tblDisturbanceTypeDefaultLookup.ImportRow(_tblDisturbanceTypeDefault);

                                // The HAVING clause filters on DistTypeID the same way a WHERE
                                // would, and AnnualOrder is a constant 1 for every row.
                                DataTable tblUserDMAssoc = dbt.SelectQuery(MDBPath, "SELECT tblDMDefault.DistTypeID, tblDMDefault.DefaultEcoBoundaryID, tblDMDefault.DefaultDMID, 1 AS AnnualOrder, " +
                                "tblDMDefault.Name, tblDMDefault.Description FROM tblDMDefault " +
                                "GROUP BY tblDMDefault.DistTypeID, tblDMDefault.DefaultEcoBoundaryID, tblDMDefault.DefaultDMID, 1, tblDMDefault.Name, " +
                                "tblDMDefault.Description HAVING (((tblDMDefault.DistTypeID)=" + myRow["DistTypeID"] + "));");

                                foreach (DataRow DMAssocRow in tblUserDMAssoc.Rows) {
                                    // Association rows whose DefaultEcoBoundaryID is 3 or less are
                                    // not copied.
                                    if (Convert.ToInt32(DMAssocRow["DefaultEcoBoundaryID"]) > 3) {
                                        DataRow _tblDMAssociationDefault = tblDMAssociationDefault.NewRow();
                                        _tblDMAssociationDefault["DefaultDisturbanceTypeID"] = DistTypeID;
                                        _tblDMAssociationDefault["DefaultEcoBoundaryID"] = DMAssocRow["DefaultEcoBoundaryID"];
                                        _tblDMAssociationDefault["AnnualOrder"] = 1;
                                        _tblDMAssociationDefault["DMID"] = DMIDLookup[Convert.ToInt32(DMAssocRow["DefaultDMID"])];
                                        _tblDMAssociationDefault["Name"] = DMAssocRow["Name"];
                                        _tblDMAssociationDefault["Description"] = DMAssocRow["Description"];

                                        tblDMAssociationDefault.Rows.Add(_tblDMAssociationDefault);
                                    }
                                }


                                // Matrix values are reached through tblDMDefault so that only the
                                // values of this type's damage matrices are returned; each one is
                                // then re-keyed through DMIDLookup.
                                DataTable tblUserDMValues = dbt.SelectQuery(MDBPath,
                                    "SELECT tblDMValuesLookupDefault.DefaultDMID, tblDMValuesLookupDefault.DMRow, tblDMValuesLookupDefault.DMColumn, tblDMValuesLookupDefault.Proportion " +
                                    "FROM tblDMDefault INNER JOIN tblDMValuesLookupDefault ON tblDMDefault.DefaultDMID = tblDMValuesLookupDefault.DefaultDMID " +
                                    "WHERE (((tblDMDefault.DistTypeID)=" + myRow["DistTypeID"] + ")) " +
                                    "GROUP BY tblDMValuesLookupDefault.DefaultDMID, tblDMValuesLookupDefault.DMRow, tblDMValuesLookupDefault.DMColumn, " +
                                    "tblDMValuesLookupDefault.Proportion;");

                                foreach (DataRow DMValueRow in tblUserDMValues.Rows) {
                                    DataRow _tblDMValuesLookup = tblDMValuesLookup.NewRow();
                                    _tblDMValuesLookup["DMID"] = DMIDLookup[Convert.ToInt32(DMValueRow["DefaultDMID"])];
                                    _tblDMValuesLookup["DMRow"] = DMValueRow["DMRow"];
                                    _tblDMValuesLookup["DMColumn"] = DMValueRow["DMColumn"];
                                    _tblDMValuesLookup["Proportion"] = DMValueRow["Proportion"];

                                    tblDMValuesLookup.Rows.Add(_tblDMValuesLookup);

                                }
                            }
                        }
                    }
                }
            }

            //this code defers writing to the Access DB tables until the end rather than inefficiently doing so for each project.
            //now update the field data with all new disturbance types that were added.
            if (TablesFilled) {
                // Update sends only changed rows; this block runs only after the tables were
                // loaded, that is, when at least one new type was added.
                task = "Writing user-defined disturbance data back to the archive index";
                AI_tblDisturbanceTypeDefault.Update();
                PercentageCompletion = 25;
                AI_tblDMAssociationDefault.Update();
                PercentageCompletion = 50;
                AI_tblDM.Update();
                PercentageCompletion = 75;
                AI_tblDMValuesLookup.Update();
                PercentageCompletion = 0;
                task = "";
            }
        }
    }
}
