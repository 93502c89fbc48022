/*
 * Backs a property-grid page of project paths. The constructor copies current values out of the
 * project options and the CBM and Makelist version tables. Each editable setter checks its new
 * value, keeps it only if the check passes, then calls writeToSink. writeToSink pushes every held
 * value back, not just the changed one, and saves the options, so a single accepted edit persists
 * all fields. Rejected values are dropped without notice, except the BVE rules database, whose
 * check shows a message box. Localized attributes supply each property's name, description and
 * category.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using Microsoft.Data.Odbc;
using System.Data;


namespace ToolboxProperties
{
    public class ProjUnSelToolboxProperties
    {
        /// <summary>
        /// Helper for report-type conversion and for writing the executable paths into their
        /// version tables. The constructor creates it before any field is loaded.
        /// </summary>
        private PropProcessor propPro;
        private string _simulationPath;
        private string _archiveDBPath;
        private string _inputDbPath;
        private string _runResultDbPath;
        private string _basicViewEditorRule;
        private string _loadDBTemplate;
        private string _runResultDBTemplate;
        private string _inputDBTemplate;
        private string _cbmExe;
        private string _makelistExe;
        private string _reportType = null;
        private Global.Options.ProjectTypeValues _projectType;

        [LocalizedDiplayName("TBProp_SimulationSchedulerDir")]
        [LocalizedDecription("TBProp_SimulationSchedulerDirDesc")]
        [Editor(typeof(System.Windows.Forms.Design.FolderNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [LocalizedCategory("TBProp_Advanced")]
        public string SimulationSchedulerPath
        {
            get
            {
                return _simulationPath;
            }
            set
            {
                // If the directory does not exist, the old value stays, nothing is saved and the
                // grid gets no error.
                if (System.IO.Directory.Exists(value))
                {
                    _simulationPath = value;
                    writeToSink();
                }
            }
        }

        [LocalizedDecription("TBProp_AIDBDesc")]
        [LocalizedDiplayName("TBProp_AIDB")]
        [LocalizedCategory("TBProp_DataBases")]
        [Editor(typeof(System.Windows.Forms.Design.FileNameEditor),
                typeof(System.Drawing.Design.UITypeEditor))]
        public string ArchiveDBPath
        {
            get
            {
                return _archiveDBPath;
            }

            set
            {
                // Only an existing file is kept. Any other value, including null, is ignored
                // without a message.
                if (System.IO.File.Exists(value))
                {
                    _archiveDBPath = value;
                    writeToSink();
                }
            }
        }
        /// <summary>
        /// There is no setter, so the grid shows this read-only. It is fixed at construction from
        /// the options' input database folder and file name, and writeToSink never writes it back.
        /// </summary>
        [LocalizedCategory("TBProp_DataBases")]
        [LocalizedDecription("TBProp_InputDatabaseDesc")]
        [LocalizedDiplayName("TBProp_InputDatabase")]
        public string InputDBPath
        {
            get
            {
                return _inputDbPath;
            }
        }

        /// <summary>
        /// Read-only as well. It is set only at construction from the run-results folder and file
        /// name.
        /// </summary>
        [LocalizedDecription("TBProp_RRDBDesc")]
        [LocalizedDiplayName("TBProp_RRDB")]
        [Editor(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [LocalizedCategory("TBProp_DataBases")]
        public string RunResultDBPath
        {
            get
            {
                return _runResultDbPath;
            }
        }

        [Editor(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [LocalizedDiplayName("TBProp_BVEDB")]
        [LocalizedDecription("TBProp_BVEDBDesc")]
        [LocalizedCategory("TBProp_DataBases")]
        public string BasicViewEditorRule
        {
            get
            {
                return _basicViewEditorRule;
            }

            set
            {
                // Unlike the other setters, this one opens the file as a database and needs rows
                // in a marker table; see IsValidBVERulesDB.
                if (IsValidBVERulesDB(value))
                {
                    _basicViewEditorRule = value;
                    writeToSink();
                }
            }
        }
        /// <summary>
        /// Stored in the options as one full path, whereas writeToSink splits the archive and
        /// input-template paths into folder and file name.
        /// </summary>
        [LocalizedDiplayName("TBProp_LoaderDB")]
        [LocalizedCategory("TBProp_Templates")]
        [Editor(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [LocalizedDecription("TBProp_LoaderDBDesc")]
        public string LoderDBTemplate
        {
            get
            {
                return _loadDBTemplate;
            }
            set
            {
                if (System.IO.File.Exists(value))
                {
                    _loadDBTemplate = value;
                    writeToSink();
                }
            }
        }
        [LocalizedCategory("TBProp_Templates")]
        [LocalizedDecription("TBProp_RRDBDescTemplate")]
        [LocalizedDiplayName("TBProp_RRDBTemplate")]
        [Editor(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public string RunResultDBTemplate
        {
            get
            {
                return _runResultDBTemplate;
            }
            set
            {
                if (System.IO.File.Exists(value))
                {
                    _runResultDBTemplate = value;
                    writeToSink();
                }
            }
        }
        [LocalizedDecription("TBProp_InputDBDesc")]
        [LocalizedCategory("TBProp_Templates")]
        [Editor(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [LocalizedDiplayName("TBProp_InputDB")]
        public string InputDBTemplate
        {
            get
            {
                return _inputDBTemplate;
            }
            set
            {
                if (System.IO.File.Exists(value))
                {
                    _inputDBTemplate = value;
                    writeToSink();
                }
            }
        }

        /// <summary>
        /// Edited here as one full path. writeToSink, through PropProcessor.updateCbmMakelistExe,
        /// stores it as folder plus file name in row 1 of the CBM version table; Makelist below is
        /// handled the same way in its own table.
        /// </summary>
        [Editor(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [LocalizedCategory("TBProp_ExecutableFiles")]
        [LocalizedDecription("TBProp_CBMDesc")]
        [LocalizedDiplayName("TBProp_CBM")]
        public string CBM
        {
            get
            {
                return _cbmExe;
            }
            set
            {
                if (System.IO.File.Exists(value))
                {
                    _cbmExe = value;
                    writeToSink();
                }
            }
        }

        [Editor(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        [LocalizedDecription("TBProp_MakelistDesc")]
        [LocalizedCategory("TBProp_ExecutableFiles")]
        [LocalizedDiplayName("TBProp_Makelist")]
        public string Makelist
        {
            get
            {
                return _makelistExe;
            }
            set
            {
                if (System.IO.File.Exists(value))
                {
                    _makelistExe = value;
                    writeToSink();
                }
            }
        }
                
        protected string Advanced = Global.StringUtilities.GetStringResource("TBProp_Advanced");

        /// <summary>
        /// Building an instance reads the options and both version tables. propPro must be assigned
        /// first because the loader calls parseReportType on it.
        /// </summary>
        public ProjUnSelToolboxProperties()
        {
            propPro = new PropProcessor();
            initReadPropsFromProjectFile();
            
        }

        private void initReadPropsFromProjectFile()
        {
            Global.Options prjOptions = Global.Options.getInstance("", true);
            // Report-type codes other than 0–3, 6 and 7 become null here.
            _reportType = propPro.parseReportType(prjOptions.ReportType);
            _projectType = (Global.Options.ProjectTypeValues)(prjOptions.ProjectType);
            // Folder and file name are joined into one full path. writeToSink splits it again with
            // GetDirectoryName and GetFileName when it saves.
            _archiveDBPath = System.IO.Path.Combine(prjOptions.AiDbPath, prjOptions.AiDbFileName);
            _inputDbPath = System.IO.Path.Combine(prjOptions.InputDbPath, prjOptions.InputDbFileName);
            _runResultDbPath = System.IO.Path.Combine(prjOptions.RunResultsDbPath, prjOptions.RunResultsDbFileName);
            _basicViewEditorRule = prjOptions.BVERulesPath;
            _simulationPath = prjOptions.SimulationSchedulerWorkingDirectory;
            _loadDBTemplate = prjOptions.LoaderTemplateDbPath;
            _runResultDBTemplate = prjOptions.RunResultsTemplateDbPath;
            // Joined like the other paths, since writeToSink stores it split by GetDirectoryName,
            // which drops the trailing separator.
            _inputDBTemplate = System.IO.Path.Combine(prjOptions.InputDbTemplatePath, prjOptions.InputDbTemplateFileName);
            // Both executable lookups use row ID 1, one in the CBM table and one in the Makelist
            // table. A typed FindBy returns null for a missing row, and the member access that
            // follows then throws.
            int CBMId = 1;
            // Built from DefaultProjectFilePath, then ExecutablePath, then ExecutableFileName.
            // updateCbmMakelistExe stores an absolute folder, and Path.Combine returns a rooted
            // second part unchanged. So with ExecutablePath C:\Tools and file cbm.exe the result
            // is C:\Tools\cbm.exe whatever the default path is.
            _cbmExe = System.IO.Path.Combine(
                            System.IO.Path.Combine(Global.Options.DefaultProjectFilePath, 
                                   ArchiveIndexDataset.CBMVersionForm.Table.
                                   FindByCBMVersionID(CBMId).
                                   ExecutablePath), 
                                   ArchiveIndexDataset.CBMVersionForm.Table.
                                   FindByCBMVersionID(CBMId).
                                   ExecutableFileName);

            _makelistExe = System.IO.Path.Combine(
                            System.IO.Path.Combine(Global.Options.DefaultProjectFilePath, 
                                    ArchiveIndexDataset.MakelistVersionForm.Table.
                                    FindByMakelistVersionID(CBMId).
                                    ExecutablePath), 
                                   ArchiveIndexDataset.MakelistVersionForm.Table.
                                   FindByMakelistVersionID(CBMId).
                                   ExecutableFileName);

        }
        

        
       

        /// <summary>
        /// Checks that the path names a database holding the marker table by querying it through
        /// ODBC, with the path appended to the options' connection-string prefix. Returns true only
        /// when the query succeeds with at least one row. Null or blank input returns false without
        /// a message. Any open or query failure, or an empty table, shows the NotBVERules message
        /// box and returns false.
        /// </summary>
        private bool IsValidBVERulesDB(string bveRulesPathnName)
        {
            if (bveRulesPathnName == null || bveRulesPathnName.Trim() == "")
            {
                return false;
            }
            string datQ = "Select * from tblThis_is_A_CBM_BVE_Rules";
            string connStr = Global.Options.getInstance("", true).ConnectionStringWithoutPath + bveRulesPathnName;
            OdbcConnection conn = new OdbcConnection(connStr);
            OdbcDataAdapter odbcAdapter = new OdbcDataAdapter(datQ, conn);
            DataTable dt = new DataTable();
            try
            {
                conn.Open();

                odbcAdapter.Fill(dt);

                conn.Close();
            }
            catch
            {
                string temp = Global.StringUtilities.GetStringResource("NotBVERules");
                string title = Global.StringUtilities.GetStringResource("NotBVERulesTitle");
                MessageBox.Show(temp, title);
                return false;
            }
            finally
            {
                // Runs on every exit, including the return inside the catch.
                conn.Close();
            }

            if (dt != null && dt.Rows.Count > 0)
            {
                return true;
            }
            else
            {
                string temp = Global.StringUtilities.GetStringResource("NotBVERules");
                string title = Global.StringUtilities.GetStringResource("NotBVERulesTitle");
                MessageBox.Show(temp,title);
                return false;
            }
        }

        /// <summary>
        /// Writes all held values back to the options and version tables, then saves. The archive,
        /// input-template, scheduler and BVE paths are written only if they still exist, so a stale
        /// loaded path leaves the stored one unchanged. The loader and run-results templates are
        /// written unconditionally.
        /// </summary>
        public void writeToSink()
        {
            Global.Options prjOptions = Global.Options.getInstance("", true);
            try
            {
                // Stored as two option values: for C:\Data\ai.mdb, the folder C:\Data and the file
                // name ai.mdb.
                if (System.IO.File.Exists(_archiveDBPath))
                {
                    prjOptions.ArchiveIndexDbPath = System.IO.Path.GetDirectoryName(_archiveDBPath);
                    prjOptions.ArchiveIndexDbFileName = System.IO.Path.GetFileName(_archiveDBPath);
                }

                if (System.IO.File.Exists(_inputDBTemplate))
                {
                    prjOptions.InputDbTemplatePath = System.IO.Path.GetDirectoryName(_inputDBTemplate);
                    prjOptions.InputDbTemplateFileName = System.IO.Path.GetFileName(_inputDBTemplate);
                }
                
                if (System.IO.Directory.Exists(_simulationPath))
                {
                    prjOptions.SimulationSchedulerWorkingDirectory = _simulationPath;
                }
                
                
                if (System.IO.File.Exists(_basicViewEditorRule))
                {
                    prjOptions.BVERulesPath = _basicViewEditorRule;
                }
                prjOptions.LoaderTemplateDbPath = _loadDBTemplate;
                prjOptions.RunResultsTemplateDbPath = _runResultDBTemplate;
                // Rewrites row 1 of both version tables even when neither executable changed.
                propPro.updateCbmMakelistExe(_cbmExe, _makelistExe);
                // Any exception from these steps, including the save, goes to the console and is
                // not rethrown. The setter that called this keeps its new value either way.
                prjOptions.save();

            }
            catch (System.Exception  exc)
            {
                Console.WriteLine(exc.ToString());
            }
        }

    }

   


}
