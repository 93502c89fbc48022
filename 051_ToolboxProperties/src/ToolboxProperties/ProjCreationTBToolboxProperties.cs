/*
 * Exposes a project's settings as editable properties: the attributes give each one a localized
 * category, name and description, and a file or folder browse editor. On construction, every field
 * is loaded from the shared Options instance, and the CBM and Makelist executable paths are built
 * from version rows with ID 1. Each path setter stores a value only if that file or folder exists,
 * then calls writeToSink, which copies all fields back into Options and PropProcessor and saves.
 * ReportTypeConverter supplies a fixed list of report-type choices for a string property.
 */
namespace ToolboxProperties {
    using System;
    using System.IO;
    using System.Windows.Forms;
    using System.Drawing.Design;
    using System.ComponentModel;
    using Microsoft.Data.Odbc;
    using Global;
    using ArchiveIndexDataset;
    using System.Data;

    /// <summary>
    /// A string converter whose list of standard values has a single entry, "NORMAL"; because
    /// GetStandardValuesExclusive is not overridden, the base default of false still allows typed
    /// values outside the list.
    /// </summary>
    public class ReportTypeConverter : StringConverter {

        public ReportTypeConverter()
            : base() {
        }

        /// <summary>
        /// Returning true tells the property display to offer the standard values as a drop-down
        /// list.
        /// </summary>
        public override bool GetStandardValuesSupported(ITypeDescriptorContext context) {
            return true;
        }

        public override TypeConverter.StandardValuesCollection GetStandardValues(ITypeDescriptorContext context) {
            string[] values = new string[] {"NORMAL"};
            return new StandardValuesCollection(values);
        }
    }

    /// <summary>
    /// Holds an editable copy of the project settings; the fields are the working state, and
    /// Options is updated from them on every accepted edit.
    /// </summary>
    public class ProjSelectedToolboxProperties {
        /// <summary>
        /// Created in the constructor before the fields are loaded, because loading needs
        /// parseReportType and every save goes through this instance.
        /// </summary>
        PropProcessor propPro;
        #region data members
        private string _simulationPath;
        private string _archiveDBPath;
        private string _inputDbPath;
        private string _runResultDbPath;
        private string _basicViewEditorRule;

        private string _inputDBTemplate;
        private string _loadDBTemplate;
        private string _runResultDBTemplate;

        private string _cbmExe;
        private string _makelistExe;
        private string _reportType;
        /// <summary>
        /// The project type and ID have no public property here; they are loaded once and written
        /// back unchanged on each save.
        /// </summary>
        private Options.ProjectTypeValues _projectType;
        private int _projectId;
        private string _tempAfforestationOnly;
        #endregion

        #region Advanced
        /// <summary>
        /// The setter keeps a value only if the directory exists; a missing folder, null or empty
        /// string is ignored without any message, and the old value stays.
        /// </summary>
        [LocalizedCategory("TBProp_Advanced"), LocalizedDecription("TBProp_SimulationSchedulerDirDesc"), LocalizedDiplayName("TBProp_SimulationSchedulerDir"), EditorAttribute(typeof(System.Windows.Forms.Design.FolderNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public string SimulationSchedulerPath {
            get {
                return _simulationPath;
            }
            set {
                // Directory.Exists returns false for null or empty input, so such values never
                // reach the field or Options.
                if (Directory.Exists(value)) {
                    _simulationPath = value;
                    writeToSink();
                }
            }
        }

        #endregion
        #region Data Bases
        /// <summary>
        /// The same pattern is used by every file property below: a value is kept only when
        /// File.Exists is true, which excludes null, empty strings and paths that name a directory.
        /// </summary>
        [LocalizedCategory("TBProp_DataBases"), LocalizedDiplayName("TBProp_AIDB"), EditorAttribute(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor)), LocalizedDecription("TBProp_AIDBDesc")]
        public string ArchiveDBPath {
            get {
                return _archiveDBPath;
            }
            set {
                if (File.Exists(value)) {
                    _archiveDBPath = value;
                    writeToSink();
                }
            }
        }

        [LocalizedCategory("TBProp_DataBases"), LocalizedDiplayName("TBProp_InputDatabase"), LocalizedDecription("TBProp_InputDatabaseDesc"), EditorAttribute(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public string InputDBPath {
            get {
                return _inputDbPath;
            }
            set {
                if (File.Exists(value)) {
                    _inputDbPath = value;
                    writeToSink();
                }
            }
        }

        [LocalizedCategory("TBProp_DataBases"), LocalizedDiplayName("TBProp_RRDB"), LocalizedDecription("TBProp_RRDBDesc"), EditorAttribute(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public string RunResultDBPath {
            get {
                return _runResultDbPath;
            }
            set {
                if (File.Exists(value)) {
                    _runResultDbPath = value;
                    writeToSink();
                }
            }
        }

        /// <summary>
        /// Unlike the database paths, this is stored and saved as one full path, not split into
        /// folder and file name.
        /// </summary>
        [LocalizedCategory("TBProp_DataBases"), LocalizedDiplayName("TBProp_BVEDB"), LocalizedDecription("TBProp_BVEDBDesc"), EditorAttribute(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public string BasicViewEditorRule {
            get {
                return _basicViewEditorRule;
            }
            set {
                if (File.Exists(value)) {
                    _basicViewEditorRule = value;
                    writeToSink();
                }
            }
        }
        #endregion

        #region Templates

        [LocalizedCategory("TBProp_Templates"), LocalizedDiplayName("TBProp_InputDB"), LocalizedDecription("TBProp_InputDBDesc"), EditorAttribute(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public string InputDBTemplate {
            get {
                return _inputDBTemplate;
            }
            set {
                if (File.Exists(value)) {
                    _inputDBTemplate = value;
                    writeToSink();
                }
            }
        }

        [LocalizedCategory("TBProp_Templates"), LocalizedDiplayName("TBProp_LoaderDB"), LocalizedDecription("TBProp_LoaderDBDesc"), EditorAttribute(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public string LoderDBTemplate {
            get {
                return _loadDBTemplate;
            }
            set {
                if (File.Exists(value)) {
                    _loadDBTemplate = value;
                    writeToSink();
                }
            }
        }

        [LocalizedCategory("TBProp_Templates"), LocalizedDiplayName("TBProp_RRDBTemplate"), LocalizedDecription("TBProp_RRDBDescTemplate"), EditorAttribute(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public string RunResultDBTemplate {
            get {
                return _runResultDBTemplate;
            }
            set {
                if (File.Exists(value)) {
                    _runResultDBTemplate = value;
                    writeToSink();
                }
            }
        }

        #endregion

        #region Executable Files
        /// <summary>
        /// The CBM executable path is saved through PropProcessor rather than directly on Options.
        /// </summary>
        [LocalizedCategory("TBProp_ExecutableFiles"), LocalizedDiplayName("TBProp_CBM"), LocalizedDecription("TBProp_CBMDesc"), EditorAttribute(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public string CBM {
            get {
                return _cbmExe;
            }
            set {
                if (File.Exists(value)) {
                    _cbmExe = value;
                    writeToSink();
                }
            }
        }

        [LocalizedCategory("TBProp_ExecutableFiles"), LocalizedDiplayName("TBProp_Makelist"), LocalizedDecription("TBProp_MakelistDesc"), EditorAttribute(typeof(System.Windows.Forms.Design.FileNameEditor), typeof(System.Drawing.Design.UITypeEditor))]
        public string Makelist {
            get {
                return _makelistExe;
            }
            set {
                if (File.Exists(value)) {
                    _makelistExe = value;
                    writeToSink();
                }
            }
        }

        #endregion

        /// <summary>
        /// propPro must be created first, because the load step calls it to parse the report type.
        /// </summary>
        public ProjSelectedToolboxProperties() {
            propPro = new PropProcessor();
            initReadPropsFromProjectFile();
        }
        /// <summary>
        /// Copies settings from Options without validating them, so values that name missing files
        /// can be shown until the user edits them.
        /// </summary>
        private void initReadPropsFromProjectFile() {
            // read the sink
            Options op = Options.getInstance("", true);
            _projectId = op.ProjectID;
            _reportType = propPro.parseReportType(op.ReportType);
            _projectType = (Options.ProjectTypeValues)op.ProjectType;
            // Folder and file name are joined with Path.Combine, e.g. "C:\db" and "ai.mdb" give
            // "C:\db\ai.mdb"; writeToSink later splits the full path back into these two parts.
            _archiveDBPath = Path.Combine(op.AiDbPath, op.AiDbFileName);
            _inputDbPath = Path.Combine(op.InputDbPath, op.InputDbFileName);
            _runResultDbPath = Path.Combine(op.RunResultsDbPath, op.RunResultsDbFileName);
            _basicViewEditorRule = op.BVERulesPath;
            _simulationPath = op.SimulationSchedulerWorkingDirectory;
            _loadDBTemplate = op.LoaderTemplateDbPath;
            _runResultDBTemplate = op.RunResultsTemplateDbPath;
            // The ?? "" guards keep Path.Combine from throwing when either part is null; if both
            // are null the result is "", which File.Exists rejects, so writeToSink then leaves the
            // template settings as they were.
            _inputDBTemplate = Path.Combine(op.InputDbTemplatePath ?? "", op.InputDbTemplateFileName ?? "");
            // Version ID 1 is used as the default row; each table must contain that row, or
            // FindBy…ID returns null and the property access that follows throws.
            int defaultVersionId = 1;
            // The full executable path is the default project folder, then the row's
            // ExecutablePath, then its ExecutableFileName, joined in that order.
            _cbmExe = Path.Combine(Path.Combine(Options.DefaultProjectFilePath, ArchiveIndexDataset.CBMVersionForm.Table.FindByCBMVersionID(defaultVersionId).ExecutablePath), ArchiveIndexDataset.CBMVersionForm.Table.FindByCBMVersionID(defaultVersionId).ExecutableFileName);
            _makelistExe = Path.Combine(Path.Combine(Options.DefaultProjectFilePath, ArchiveIndexDataset.MakelistVersionForm.Table.FindByMakelistVersionID(defaultVersionId).ExecutablePath), ArchiveIndexDataset.MakelistVersionForm.Table.FindByMakelistVersionID(defaultVersionId).ExecutableFileName);
        }

        private bool IsValidBVERulesDB(string bveRulesPathnName) {
            if (bveRulesPathnName == null || bveRulesPathnName.Trim() == "") {
                return false;
            }
            string qString = "Select * from tblThis_is_A_CBM_BVE_Rules";
            string connString = Options.getInstance("", true).ConnectionStringWithoutPath + bveRulesPathnName;
            OdbcConnection conn = new OdbcConnection(connString);
            OdbcDataAdapter odbcAdr = new OdbcDataAdapter(qString, conn);
            DataTable sqltbl = new DataTable();
            try {
                conn.Open();
                odbcAdr.Fill(sqltbl);
                conn.Close();
            } catch {
                string text = StringUtilities.GetStringResource("NotBVERules");
                string caption = StringUtilities.GetStringResource("NotBVERulesTitle");
                MessageBox.Show(text, caption);
                return false;
            } finally {
                conn.Close();
            }
            if (sqltbl != null && sqltbl.Rows.Count > 0) {
                return true;
            } else {
                string text = StringUtilities.GetStringResource("NotBVERules");
                string caption = StringUtilities.GetStringResource("NotBVERulesTitle");
                MessageBox.Show(text, caption);
                return false;
            }
        }
        /// <summary>
        /// Writes every field into Options and saves. Each path is checked again before it is split
        /// or copied, so a path that has gone missing since loading leaves the stored setting
        /// unchanged. Every setter calls this method, so each accepted edit saves the whole set.
        /// </summary>
        public void writeToSink() {
            Options op = Options.getInstance("", true);
            try {
                // Paths are split back into folder and file name, e.g. "C:\db\ai.mdb" becomes
                // "C:\db" and "ai.mdb".
                if (File.Exists(_archiveDBPath)) {
                    op.ArchiveIndexDbPath = Path.GetDirectoryName(_archiveDBPath);
                    op.ArchiveIndexDbFileName = Path.GetFileName(_archiveDBPath);
                }

                if (File.Exists(_inputDbPath)) {
                    op.InputDbPath = Path.GetDirectoryName(_inputDbPath);
                    op.InputDbFileName = Path.GetFileName(_inputDbPath);
                }

                if (File.Exists(_runResultDbPath)) {
                    op.RunResultsDbPath = Path.GetDirectoryName(_runResultDbPath);
                    op.RunResultsDbFileName = Path.GetFileName(_runResultDbPath);
                }

                if (File.Exists(_inputDBTemplate)) {
                    op.InputDbTemplatePath = Path.GetDirectoryName(_inputDBTemplate);
                    op.InputDbTemplateFileName = Path.GetFileName(_inputDBTemplate);
                }

                // The scheduler folder is saved as a single value, and only if the directory still
                // exists.
                if (Directory.Exists(_simulationPath)) {
                    op.SimulationSchedulerWorkingDirectory = _simulationPath;
                }
                //write report type to sink
                op.ReportType = propPro.convertReportType(_reportType);
                //write non forest
                op.ProjectType = (int)_projectType;
                // The rules path is copied whole and only when the file exists.
                if (File.Exists(_basicViewEditorRule)) {
                    op.BVERulesPath = _basicViewEditorRule;
                }

                //update template
                op.LoaderTemplateDbPath = _loadDBTemplate;
                // Both templates are copied without an existence check, so a null or missing path
                // loaded from Options is written back as it was.
                op.RunResultsTemplateDbPath = _runResultDBTemplate;
                // The executables and the afforestation setting are updated through PropProcessor
                // before op.save(); whether they persist is up to PropProcessor.
                propPro.updateCbmMakelistExe(_cbmExe, _makelistExe);
                //update standby afforestation only
                propPro.updateStandByAfforestationProperty(_projectId, _projectType);
                // Saving comes last; if any earlier step throws, save is skipped and the exception
                // is only written to the console, so the user sees no error and Options may be
                // left partly updated in memory.
                op.save();
            } catch (Exception e) {
                Console.WriteLine(e.ToString());
            }
        }
    }
}
