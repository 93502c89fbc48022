/*
 * Turns the open project into a carbon-curve copy: it copies the project file and its input
 * database to a "_cc" folder and file name, rewrites the copied database, registers it in the
 * archive index and returns a request for the host to open it. Run derives every "_cc" path from
 * the current options, then handles any earlier registration of that copy, either deleting the
 * earlier "_cc" project after asking the user or dropping stale rows. It then saves options for
 * the copy, calls updateDatabase and AddOneDefaultRecordInArchiveIndexDb in that order, and
 * appends an "OpenProject" request to fList. updateDatabase mixes direct OleDb SQL on the copied
 * database with calls to the GeneratedDataset forms, reloading a form's data after its table is
 * changed by SQL. A null return from Run means the tool stopped without producing a request.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Interfaces;
using Global;
using System.IO;
using System.Data.OleDb;
using System.Data;

namespace CarbonCurveProject
{
    /// <summary>
    /// Pre-tool run by the host through IPreTool. Run does all the work and getFunctions returns
    /// the same request list.
    /// </summary>
    [DBCAttribute("Carbon Curve Project Creator", "1.00", null)]
    public class PreToolInterface : IPreTool
    {
        /// <summary>
        /// Length of ".mdb", removed from the input database file name to get the base name used in
        /// archive index record names.
        /// </summary>
        private const int MDB_EXTENSION = 4;

        /// <summary>
        /// Holds the command word "OpenProject" followed by the new project path; Run adds it to
        /// fList as one request.
        /// </summary>
        List<string> openProjectRequest = new List<string>();

        /// <summary>
        /// List of requests handed back to the host by Run and getFunctions. It is an instance
        /// field, so it keeps what earlier runs on the same instance added.
        /// </summary>
        List<List<string>> fList = new List<List<string>>();


        public List<List<string>> Run()
        {
            ArchiveIndexDataset.Utilities.DoRefreshAll();
            Options op = Options.getInstance("", true);
            string projPath = op.ProjectFile;
            // Position of the extension, used both to cut the project name out and as the insert
            // point for "_cc" before the extension.
            int fileExtensionStart = projPath.LastIndexOf(".cbmproj");
            int contPrj = projPath.LastIndexOf(Path.DirectorySeparatorChar);
            // Takes the text between the last directory separator and ".cbmproj". Example:
            // "C:\\P\\Forest.cbmproj" gives "Forest". If either marker is missing, LastIndexOf
            // returns -1 and Substring throws.
            string projOnlyName = projPath.Substring(contPrj + 1, fileExtensionStart - contPrj - 1);

            // A project whose name already ends in "_cc" is treated as a carbon-curve copy, so no
            // "_cc_cc" copy is made.
            if (projOnlyName.EndsWith("_cc"))
            {
                MessageBox.Show(StringUtilities.GetStringResource("CC_AlreadyConfigured"));
                return null;
            }

            // The extension insert is done first because it lies after the separator; inserting at
            // contPrj afterwards does not shift it. Example: "C:\P\Forest.cbmproj" becomes
            // "C:\P\Forest_cc.cbmproj", then "C:\P_cc\Forest_cc.cbmproj", and the folder is
            // "C:\P_cc".
            string projFileAsCC = projPath.Insert(fileExtensionStart, "_cc");
            string projFolderAsCC = projPath.Remove(contPrj);
            projFolderAsCC += "_cc";
            projFileAsCC = projFileAsCC.Insert(contPrj, "_cc");
            string inputDBFileName = op.InputDbFileName;
            // "Forest.mdb" becomes "Forest_cc.mdb". A name with no dot gives -1, and Insert
            // throws.
            int fileExtensionStartInpDb = inputDBFileName.LastIndexOf(".");
            inputDBFileName = inputDBFileName.Insert(fileExtensionStartInpDb, "_cc");

            string currentInputDBProjPath = op.InputDbPath + "\\" + op.InputDbFileName;
            string inputDBasCCPath = projFolderAsCC + "\\" + inputDBFileName;


            // Single quotes are doubled so that a path or name containing an apostrophe stays a
            // valid DataTable.Select literal.
            string condition = "Path = '" + projFolderAsCC.Replace("'", "''") + "' AND name = '" + inputDBFileName.Replace("'", "''") + "'";
            // Matching rows are archive index registrations of the "_cc" input database in the
            // "_cc" folder, left from an earlier run.
            DataRow[] rows = ArchiveIndexDataset.InputDBForm.Table.Select(condition);
            if (rows.Length >= 1)
            {
                // Both the folder and the "_cc" project file are still on disk, so the user
                // decides whether the earlier copy is replaced.
                if (Directory.Exists(projFolderAsCC) && File.Exists(projFileAsCC))
                {
                    string theMessage = StringUtilities.GetStringResource("CC_OverwriteExisting");
                    string theTitle   = StringUtilities.GetStringResource("CC_DetectedExisiting");

                    DialogResult dlg = MessageBox.Show(theMessage, theTitle, MessageBoxButtons.YesNo);

                    if (dlg == DialogResult.Yes)
                    {
                        // Builds a Project over the archive index database from the current
                        // options and the "_cc" input database, so the delete operation acts on
                        // the earlier copy.
                        ProjectManager2.ArchiveIndexDB aidb = new ProjectManager2.ArchiveIndexDB(Options.getInstance("", true).AiDbPath + "\\" + Options.getInstance("", true).AiDbFileName);
                        ProjectManager2.InputDB idb = new ProjectManager2.InputDB(inputDBasCCPath, true);
                        ProjectManager2.Project proj = new ProjectManager2.Project(aidb, idb);

                        ProjectManager2.ProjectOperators.PerformOperation(proj, ProjectManager2.ProjectOperators.ProjectOperationType.delete, "", aidb);
                        ArchiveIndexDataset.Utilities.DoRefreshAll();
                    }
                    else
                    {
                        MessageBox.Show(StringUtilities.GetStringResource("CC_ExitingTool"));
                        return null;
                    }
                                        
                }
                else
                {
                    // The folder or project file is gone, so only the registrations are removed,
                    // by their InputDBID values.
                    for (int i = rows.Length - 1; i >= 0; i--)
                        ArchiveIndexDataset.InputDBForm.DeleteRow(Convert.ToInt32(rows[i]["InputDBID"]));
                }
            }


            string newName = projOnlyName + "_cc";
            string newPath = projFolderAsCC;

            if (!Directory.Exists(newPath))
                Directory.CreateDirectory(newPath);

            // Gives the same path as projFileAsCC, built from the new folder and name.
            string projPathAndNameAsCC = newPath + Path.DirectorySeparatorChar + newName + ".cbmproj";
            // An existing "_cc" project file is kept and not overwritten.
            if (!File.Exists(projFileAsCC))
                File.Copy(projPath, projFileAsCC);

            if (File.Exists(currentInputDBProjPath))
            {
                // An existing "_cc" database is kept; only a missing one is copied from the
                // original.
                if (!File.Exists(inputDBasCCPath))
                    File.Copy(currentInputDBProjPath, inputDBasCCPath);
            }
            else
            {
                // If the project's input database is missing, the user picks one. If the dialog is
                // cancelled, nothing is copied; the run continues against a database already at the
                // "_cc" path, and stops if there is none.
                OpenFileDialog ofd = new OpenFileDialog();

                ofd.Filter = "Microsoft Access Database (*.mdb)|*.mdb";
                ofd.InitialDirectory = Options.ProjectsPath;

                if (ofd.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    currentInputDBProjPath = ofd.FileName;
                    if (!File.Exists(inputDBasCCPath))
                        File.Copy(currentInputDBProjPath, inputDBasCCPath);
                }
                else if (!File.Exists(inputDBasCCPath))
                {
                    MessageBox.Show(StringUtilities.GetStringResource("CC_ExitingTool"));
                    return null;
                }
            }

            // Options for the copied project file. Its input database settings are then pointed at
            // the "_cc" database in the new folder before it is saved.
            Options opAsCC = Options.getInstance(projPathAndNameAsCC, true);
            opAsCC.InputDbPath = newPath + Path.DirectorySeparatorChar;
            // The trailing separator on InputDbPath is needed. updateDatabase concatenates the
            // path and file name with no separator.
            opAsCC.InputDbFileName = inputDBFileName;
            string aip = Path.Combine(opAsCC.AiDbPath, opAsCC.AiDbFileName);
            opAsCC.save();

            GeneratedDataset.RefreshAll.DoRefreshAll();
            
            // This must follow opAsCC.save() and the dataset refresh, because updateDatabase opens
            // the database named by the current options. It must also precede registration, which
            // reads the new file name.
            updateDatabase();
            // Passes the folder without a trailing separator as the path stored in the archive
            // index.
            AddOneDefaultRecordInArchiveIndexDb(newPath);

            opAsCC.fillAssumptions();
            opAsCC.fillSimRunStandScection();

            string thePath = newPath + Path.DirectorySeparatorChar + newName + ".cbmproj";
          
            opAsCC.writerecent(thePath);
            // Saved again so that the changes made after the first save are written.
            opAsCC.save();

            // The host receives one request: the command word, then the path of the new project.
            openProjectRequest.Add("OpenProject");
            openProjectRequest.Add(thePath);
            fList.Add(openProjectRequest);

            MessageBox.Show(StringUtilities.GetStringResource("CC_MomImDone"));
     
            // Returns the same list object that getFunctions returns.
            return fList;
        }


        /// <summary>
        /// Rewrites the copied input database, found through the current options. It rebuilds the
        /// inventory as one record per growth-curve/SPU pair, links every stand initialization
        /// scenario to those records, sets the run length from the yield ages, and marks
        /// simulations, run tables and stand initializations with " cc".
        /// </summary>
        public void updateDatabase()
        {
            Logger.Log.WriteLine(StringUtilities.GetStringResource("CC_UpdatingDatabase"), Logger.EnumModule.LogIcons.Information);

            // Jet 4.0 provider, so the database is an Access .mdb file. Path and file name are
            // joined with nothing between them.
            string dataPath = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source =" + Options.getInstance("", true).InputDbPath + Options.getInstance("", true).InputDbFileName;
            OleDbConnection dataConnection = new OleDbConnection(dataPath);

            // Rows are deleted by SQL, outside the dataset. The dataset is then updated inside a
            // transaction and reloaded so the in-memory inventory matches the emptied tables.
            string strInventory = "DELETE FROM tblInventory";
            OleDbCommand cmdInventory = new OleDbCommand(strInventory, dataConnection);
            dataConnection.Open();
            cmdInventory.ExecuteNonQuery();
            dataConnection.Close();

            strInventory = "DELETE FROM tblInventoryGroup";
            cmdInventory = new OleDbCommand(strInventory, dataConnection);
            dataConnection.Open();
            cmdInventory.ExecuteNonQuery();
            dataConnection.Close();

            GeneratedDataset.Utilities.WrapDelegateInTransaction(new GeneratedDataset.Utilities.DelegateTransaction(GeneratedDataset.InventoryForm.GetInstance.UpdateDataSet), true);
            GeneratedDataset.InventoryForm.GetInstance.LoadDataSet();
            Logger.Log.WriteLine(StringUtilities.GetStringResource("CC_UpdatedInventory1"), Logger.EnumModule.LogIcons.Information);

            short spuGroupID = 0;
            string descr = StringUtilities.GetStringResource("CC_SPUGroupDesc");
            // spuGroupID is passed by ref and receives the new group's ID, which the lookups and
            // the growth scenario below refer to.
            GeneratedDataset.SPUGroupForm.AddRow(ref spuGroupID, descr, true, true);
            Logger.Log.WriteLine(StringUtilities.GetStringResource("CC_AddedSPUGroup"), Logger.EnumModule.LogIcons.Information);

            // Every SPU in the SPU table is put in the new group.
            foreach (GeneratedDataset.SPUData.tblSPURow row in GeneratedDataset.SPUForm.Table)
            {
                GeneratedDataset.SPUGroupLookupForm.AddRow(spuGroupID, row.SPUID, true, true);
            }


            Logger.Log.WriteLine(StringUtilities.GetStringResource("CC_AddedSPUGroupLookup"), Logger.EnumModule.LogIcons.Information);

            short SPUGroupGrwthScenrioID = 0;

            GeneratedDataset.SPUGroupGrowthScenarioForm.AddRow(ref SPUGroupGrwthScenrioID, "Carbon Curve", "SPUGroup with all SPUs", spuGroupID);

            // Lists each distinct growth curve and SPU pair, taken from growth curve associations
            // whose growth scenario's SPU group contains that SPU, with GCID -1 left out. FIRST
            // takes one classifier set per pair.
            strInventory = "SELECT tblGCAssociation.GCID, tblSPUGroupLookup.SPUID, FIRST(tblGCAssociation.ClassifierSetID) FROM (tblSPUGroup INNER JOIN (tblSPUGroupGrowthScenario INNER JOIN tblGCAssociation ON tblSPUGroupGrowthScenario.SPUGroupGrowthScenarioID = tblGCAssociation.SPUGroupGrowthScenarioID) ON tblSPUGroup.SPUGroupID = tblSPUGroupGrowthScenario.SPUGroupID) INNER JOIN tblSPUGroupLookup ON tblSPUGroup.SPUGroupID = tblSPUGroupLookup.SPUGroupID GROUP BY tblGCAssociation.GCID, tblSPUGroupLookup.SPUID HAVING (((tblGCAssociation.GCID)<>-1))";
            cmdInventory = new OleDbCommand(strInventory, dataConnection);
            dataConnection.Open();
            OleDbDataReader dataKeeper = cmdInventory.ExecuteReader();
            // All three dictionaries are keyed by the same 1-based row number, so key i describes
            // one pair.
            Dictionary<int, int> theGCId = new Dictionary<int, int>();
            Dictionary<int, int> theSPUID = new Dictionary<int, int>();
            Dictionary<int, int> theClassifierSet = new Dictionary<int, int>();
            int i = 1;
            while (dataKeeper.Read())
            {
                theGCId.Add(i, Convert.ToInt32(dataKeeper[0]));
                theSPUID.Add(i, Convert.ToInt32(dataKeeper[1]));
                theClassifierSet.Add(i++, Convert.ToInt32(dataKeeper[2]));
            }
            dataConnection.Close();
            i = 1;
            // Each pair becomes inventory record i. Example: pairs (GC 5, SPU 12) and (GC 7, SPU
            // 12) give inventory 1 and 2, both on SPU 12, with theGCId {1: 5, 2: 7}.
            for (i = 1; i <= theGCId.Count; i++)
            {
                GeneratedDataset.InventoryForm.AddRowWithDelay(i, theSPUID[i], theClassifierSet[i], 0, 1, -1, 0, 0);
            }

            GeneratedDataset.Utilities.WrapDelegateInTransaction(new GeneratedDataset.Utilities.DelegateTransaction(GeneratedDataset.InventoryForm.GetInstance.UpdateDataSet), true);
            Logger.Log.WriteLine(StringUtilities.GetStringResource("CC_UpdatedInventory2"), Logger.EnumModule.LogIcons.Information);

            short theID = 0;
            // One inventory group per inventory record, named "1", "2" and so on; theID is passed
            // by ref and receives each new group's ID for its lookup row.
            for (i = 1; i <= theGCId.Count; i++)
            {
                GeneratedDataset.InventoryGroupForm.AddRow(ref theID, "" + i);
                GeneratedDataset.InventoryGroupLookupForm.AddRow(theID, i);
            }
            Logger.Log.WriteLine(StringUtilities.GetStringResource("CC_UpdatedInventoryGroup"), Logger.EnumModule.LogIcons.Information);

            strInventory = "DELETE FROM tblStandInitHistoricGCLookup";
            cmdInventory = new OleDbCommand(strInventory, dataConnection);
            dataConnection.Open();
            cmdInventory.ExecuteNonQuery();
            dataConnection.Close();

            GeneratedDataset.Utilities.WrapDelegateInTransaction(new GeneratedDataset.Utilities.DelegateTransaction(GeneratedDataset.StandInitHistoricGCLookupForm.GetInstance.UpdateDataSet), true);
            GeneratedDataset.InventoryForm.GetInstance.LoadDataSet();
            GeneratedDataset.StandInitHistoricGCLookupForm.GetInstance.LoadDataSet();

            // Adds one lookup row for every historic growth curve scenario and inventory record
            // pair.
            foreach (GeneratedDataset.StandInitHistoricGCScenarioData.tblStandInitHistoricGCScenarioRow row in GeneratedDataset.StandInitHistoricGCScenarioForm.Table)
            {
                foreach (GeneratedDataset.InventoryData.tblInventoryRow invRow in GeneratedDataset.InventoryForm.Table)
                {
                    // theGCId is indexed by InventoryID, which works only while inventory IDs
                    // equal the row numbers used above; any other ID throws KeyNotFoundException.
                    GeneratedDataset.StandInitHistoricGCLookupForm.AddRowWithDelay(row.StandInitGCAssumptionID, (short)invRow.InventoryID, (short)theGCId[invRow.InventoryID], (short)theGCId[invRow.InventoryID]);
                }
            }
            GeneratedDataset.Utilities.WrapDelegateInTransaction(new GeneratedDataset.Utilities.DelegateTransaction(GeneratedDataset.StandInitHistoricGCLookupForm.GetInstance.UpdateDataSet), true);
            Logger.Log.WriteLine(StringUtilities.GetStringResource("CC_UpdatedStandInitGC"), Logger.EnumModule.LogIcons.Information);

            // Disturbance types flagged as defaults; each one is linked to every inventory record
            // below.
            DataRow[] allDists = GeneratedDataset.DisturbanceTypeForm.Table.Select("[DefaultDistTypeID] = 1");

            strInventory = "DELETE FROM tblStandInitDistScenarioLookup";
            cmdInventory = new OleDbCommand(strInventory, dataConnection);
            dataConnection.Open();
            cmdInventory.ExecuteNonQuery();
            dataConnection.Close();

            GeneratedDataset.StandInitDistScenarioLookupForm.GetInstance.LoadDataSet();

            // Every disturbance event gets DistFormat 1 and DistArea 0.
            strInventory = "UPDATE tblDisturbanceEvents SET tblDisturbanceEvents.DistFormat = 1, tblDisturbanceEvents.DistArea = 0;";
            cmdInventory = new OleDbCommand(strInventory, dataConnection);
            dataConnection.Open();
            cmdInventory.ExecuteNonQuery();
            dataConnection.Close();

            GeneratedDataset.DisturbanceEventForm.GetInstance.LoadDataSet();
            // Rows added = scenarios × inventory records × default types. Example: 2 scenarios, 3
            // records and 4 types give 24 rows.
            foreach (GeneratedDataset.StandInitDistScenarioData.tblStandInitDistScenarioRow row in GeneratedDataset.StandInitDistScenarioForm.Table)
            {
                foreach (GeneratedDataset.InventoryData.tblInventoryRow invRow in GeneratedDataset.InventoryForm.Table)
                {
                    foreach (DataRow aRow in allDists)
                    {
                        GeneratedDataset.DisturbanceTypeData.tblDisturbanceTypeRow type = (GeneratedDataset.DisturbanceTypeData.tblDisturbanceTypeRow)aRow;
                        GeneratedDataset.StandInitDistScenarioLookupForm.AddRowWithDelay(row.StandInitDistAssumptionID, (short)invRow.InventoryID, type.DistTypeID, type.DistTypeID);
                    }

                }
            }

            GeneratedDataset.Utilities.WrapDelegateInTransaction(new GeneratedDataset.Utilities.DelegateTransaction(GeneratedDataset.StandInitDistScenarioLookupForm.GetInstance.UpdateDataSet), true);
            Logger.Log.WriteLine(StringUtilities.GetStringResource("CC_UpdatedStandInitDist"), Logger.EnumModule.LogIcons.Information);

            // Run length is the largest yield age minus one. Example: a maximum age of 200 sets
            // RunLength to 199. If tblYieldLookup is empty, MAX returns null and Convert.ToInt32
            // throws.
            strInventory = "SELECT MAX(Age) FROM tblYieldLookup";

            OleDbCommand cmdMax = new OleDbCommand(strInventory, dataConnection);
            dataConnection.Open();
            int theMax = Convert.ToInt32(cmdMax.ExecuteScalar()) - 1;

            strInventory = "UPDATE tblRunTableDetails SET RunLength = " + theMax;

            OleDbCommand cmdRunLength = new OleDbCommand(strInventory, dataConnection);

            cmdRunLength.ExecuteNonQuery();
            dataConnection.Close();
            
            // Appends " cc" to each simulation name and clears its results database name and path.
            ExecuteQuery("UPDATE tblSimulation SET tblSimulation.Name = [tblSimulation].[Name] & \" cc\", tblSimulation.ResultsDBName = null, tblSimulation.ResultsDBPath = null;", dataConnection);
            ExecuteQuery("UPDATE tblRunTable SET tblRunTable.Name = [tblRunTable].[Name] & \" cc\";", dataConnection);
            ExecuteQuery("UPDATE tblStandInitialization SET tblStandInitialization.Name = [tblStandInitialization].[Name] & \" cc\";", dataConnection);
            ExecuteQuery("DELETE FROM tblSVLAttributes", dataConnection);

            // Refreshes the archive index data after the input database has changed.
            ArchiveIndexDataset.Utilities.DoRefreshAll();

            Logger.Log.WriteLine(StringUtilities.GetStringResource("CC_UpdatedDatabase"), Logger.EnumModule.LogIcons.Information);

        }

        /// <summary>
        /// Runs one non-query statement. The connection must be closed on entry, because Open on an
        /// open OleDbConnection throws. The finally block closes it even when the statement fails.
        /// </summary>
        public void ExecuteQuery(string theSQL, OleDbConnection connection)
        {
            OleDbCommand dataCommand = new OleDbCommand(theSQL, connection);
            try
            {
                connection.Open();
                dataCommand.ExecuteNonQuery();
            }
            finally
            {
                connection.Close();
            }
        }


        /// <summary>
        /// Registers the "_cc" input database in the archive index, then adds a CBM run, a stand
        /// initialization and a simulation that refers to both. Each record is added only if the
        /// one before it succeeded. The zero-time conversion and the refresh run whatever the
        /// outcome.
        /// </summary>
        private void AddOneDefaultRecordInArchiveIndexDb(string inputDbPath)
        {
            // Start and end times are given this zero DateTime and are later turned into nulls by
            // ConvertZeroDateTimesToNull.
            DateTime dTimeZero = new DateTime(0);
            bool isSuccessful = false;
            string aName = "";
            string aDescription = "";
            Options op = Options.getInstance("", true);
            string inputDBDefFileName = op.InputDbFileName;
            // Example: "Forest_cc.mdb" gives "Forest_cc". A file name shorter than four characters
            // makes Substring throw.
            string name = inputDBDefFileName.Substring(0, inputDBDefFileName.Length - MDB_EXTENSION);


            int inputDbID = 0;
            aDescription = "Added on " + DateTime.Now.ToShortDateString();
            // inputDbID is passed by ref and receives the new InputDB row's ID, which the three
            // records below refer to.
            isSuccessful = ArchiveIndexDataset.InputDBForm.AddRow(ref inputDbID, inputDBDefFileName, aDescription, inputDbPath, op.inputPermArchId);

            if (isSuccessful)
            {
                // The new InputDB ID is saved as the ProjectID option.
                Options.getInstance("", true).setOption("ProjectID", inputDbID, true);
                int inputCbmRunBatchStatus = op.status;
                int inputStandInitBatchStatus = op.status;
                int inputSimBatchStatus = op.status;

                // Each record's ID is taken from GetNextIndex on its table, used in its formatted
                // name and passed by ref to AddRow.
                int cbmRunID = ArchiveIndexDataset.Utilities.GetNextIndex(ArchiveIndexDataset.CbmRunController.Table);
                aName = string.Format(StringUtilities.GetStringResource("CC_CBMRunName"), name, cbmRunID);
                aDescription = string.Format(StringUtilities.GetStringResource("CC_CBMRunDesc"), name, DateTime.Now.ToShortDateString());
                isSuccessful = ArchiveIndexDataset.CbmRunController.AddRow(ref cbmRunID, aName, aDescription, op.standardImportAuthorName,
                    op.inputCbmRunId + 1, inputDbID, inputCbmRunBatchStatus, op.cbmVersionId, op.clientId, dTimeZero, dTimeZero);

                if (isSuccessful)
                {
                

                    int standInitID = ArchiveIndexDataset.Utilities.GetNextIndex(ArchiveIndexDataset.StandInitController.Table);
                    aName = string.Format(StringUtilities.GetStringResource("CC_MakelistRunName"), name, standInitID);
                    aDescription = string.Format(StringUtilities.GetStringResource("CC_MakelistDesc"), name, DateTime.Now.ToShortDateString());
                    isSuccessful = ArchiveIndexDataset.StandInitController.AddRow(ref standInitID, aName, aDescription,
                        op.standardImportAuthorName, inputStandInitBatchStatus, dTimeZero, dTimeZero, op.clientId, 
                        inputDbID, op.inputStandInitializationId + 1, op.makelistVersionId);

                    if (isSuccessful)
                    {
                        

                        int simulationID = ArchiveIndexDataset.Utilities.GetNextIndex(ArchiveIndexDataset.SimulationController.Table);
                        aName = string.Format(StringUtilities.GetStringResource("CC_SimulationName"), name, simulationID);
                        aDescription = string.Format(StringUtilities.GetStringResource("CC_SimulationDesc"), name, DateTime.Now.ToShortDateString());
                        // The simulation links the stand initialization and CBM run IDs created
                        // above.
                        isSuccessful = ArchiveIndexDataset.SimulationController.AddRow(ref simulationID, aName, aDescription,
                            op.standardImportAuthorName, standInitID, cbmRunID, inputDbID, op.inputSimulationId + 1, " ", " ", " ", " ",
                                op.resultsPermArchId, op.rulesVersionId, op.allSPUsProcessed, op.isArchived, op.isInCombinedArchive,
                                 dTimeZero, dTimeZero, inputSimBatchStatus, op.yearsInTimestep);

                    }

                }
            }

            // Runs even after a failed AddRow, so any rows already added get their zero times
            // converted.
            ArchiveIndexDataset.Utilities.WrapDelegateInTransaction(
                new ArchiveIndexDataset.Utilities.DelegateTransaction(ConvertZeroDateTimesToNull), true);

            ArchiveIndexDataset.Utilities.DoRefreshAll();
        }

        /// <summary>
        /// Converts the zero placeholder times in the simulation, stand initialization and CBM run
        /// tables to nulls; runs inside the transaction opened by
        /// AddOneDefaultRecordInArchiveIndexDb.
        /// </summary>
        private void ConvertZeroDateTimesToNull()
        {
            ArchiveIndexDataset.Utilities.ConvertZeroDateTimesToNull(ArchiveIndexDataset.SimulationController.Table);

            ArchiveIndexDataset.Utilities.ConvertZeroDateTimesToNull(ArchiveIndexDataset.StandInitController.Table);

            ArchiveIndexDataset.Utilities.ConvertZeroDateTimesToNull(ArchiveIndexDataset.CbmRunController.Table);

        }


        /// <summary>
        /// Returns the request list that Run filled; it is empty if Run has not yet added a request
        /// on this instance.
        /// </summary>
        public List<List<string>> getFunctions()
        {
            return fList;
        }        
    }
}
