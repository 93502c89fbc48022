// A carbon-curve copy of the open project made through the Tools > Plugins entry, then the rules it rests on.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.IO;
using System.Windows.Forms;
using NUnit.Framework;

namespace CarbonCurveProject.Tests
{
    /// <summary>
    /// Runs the carbon-curve plug-in the same way the toolbox's plug-in menu finds and runs it,
    /// against projects built in a fresh temporary directory from the installed input DB template
    /// plus an embedded SQL script, and registered in a private copy of the archive index. SetUp
    /// saves the toolbox options file and points the options at the archive copy; OpenSourceProject
    /// builds and opens a source project; RunPlugin answers every modal dialog the tool raises and
    /// records its text; TearDown closes the connections, restores the options file and deletes the
    /// directory. The tests check the copy's data, its project file and its registration, and the
    /// cases where the tool stops without replacing anything.
    /// </summary>
    [TestFixture]
    public class CarbonCurveProjectTests
    {
        /// <summary>
        /// SetUp keeps this file's bytes (null when it does not exist), and TearDown writes them
        /// back or deletes the file, undoing whatever the tests changed in it.
        /// </summary>
        private static readonly string ToolboxOptionsFile = Path.Combine(Global.Options.StartupPath, Global.Options.ToolboxOptionsFileName);
        private string dir;
        private string sourceDb;
        private byte[] toolboxOptions;
        /// <summary>
        /// Text of each modal dialog in the order it was answered; tests compare it with string
        /// resources.
        /// </summary>
        private readonly List<string> messages = new List<string>();
        /// <summary>
        /// Results handed to dialogs in queue order; once the queue is empty every dialog gets OK.
        /// </summary>
        private readonly Queue<DialogResult> answers = new Queue<DialogResult>();

        [SetUp]
        public void CopyArchive()
        {
            toolboxOptions = File.Exists(ToolboxOptionsFile) ? File.ReadAllBytes(ToolboxOptionsFile) : null;
            Global.Options op = Global.Options.getInstance("", true);
            // "N" formats the GUID as 32 hex digits with no hyphens, so each test gets its own
            // directory.
            dir = Path.Combine(Path.GetTempPath(), "cc" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(dir);
            // The archive index is a copy of the installed one, so registrations made by a test
            // never reach the installed file.
            File.Copy(Path.Combine(Global.Options.StartupPath, "Admin/DBs/ArchiveIndex_Beta_Install.mdb"), Path.Combine(dir, "Archive.mdb"));
            op.ArchiveIndexDbPath = dir;
            op.ArchiveIndexDbFileName = "Archive.mdb";
            ArchiveIndexDataset.Utilities.DoRefreshAll();
            messages.Clear();
            answers.Clear();
        }

        /// <summary>Makes the project of that name from the input DB template and CarbonCurveSource.sql and opens it (its project file becomes the current options).</summary>
        private void OpenSourceProject(string name)
        {
            Global.Options op = Global.Options.getInstance("", true);
            Directory.CreateDirectory(Path.Combine(dir, name));
            sourceDb = Path.Combine(Path.Combine(dir, name), name + ".mdb");
            // The database is built only if it is not already there, so opening the same name
            // again reuses the file with any edits made to it.
            if (!File.Exists(sourceDb))
            {
                File.Copy(Path.Combine(Global.Options.StartupPath, "Admin/DBs/InputDB_Template.mdb"), sourceDb);
                using (StreamReader sql = new StreamReader(GetType().Assembly.GetManifestResourceStream("CarbonCurveSource.sql")))
                {
                    string line;
                    while ((line = sql.ReadLine()) != null)
                    {
                        // Only lines starting with INSERT are run, each on its own connection;
                        // every other line of the script is skipped.
                        if (line.StartsWith("INSERT")) Execute(sourceDb, line);
                    }
                }
            }
            ProjectManager2.ArchiveIndexDB aiDb = new ProjectManager2.ArchiveIndexDB(op.ArchiveIndexDbPath, op.ArchiveIndexDbFileName);
            ProjectManager2.Project project = new ProjectManager2.Project(aiDb, new ProjectManager2.InputDB(sourceDb, false));
            // The archive record is created first, and then the project file is loaded as the
            // current options, which makes this the open project the plug-in sees.
            ProjectManager2.ProjectOperators.PerformOperation(project, ProjectManager2.ProjectOperators.ProjectOperationType.CreateArchiveIndexRecord, sourceDb, aiDb);
            Global.Options.getInstance(project.CBMProjFilePathnName(), true);
            GeneratedDataset.RefreshAll.DoRefreshAll();
        }

        [TearDown]
        public void DropProjects()
        {
            // Closed first so that no open connection is still using a database in the directory
            // when the directory is deleted.
            GeneratedDataset.Utilities.EnsureConnectionIsClosed();
            if (toolboxOptions == null) File.Delete(ToolboxOptionsFile); else File.WriteAllBytes(ToolboxOptionsFile, toolboxOptions);
            Global.Options.getInstance(ToolboxOptionsFile, true);
            GeneratedDataset.RefreshAll.DoRefreshAll();
            ArchiveIndexDataset.Utilities.DoRefreshAll();
            GeneratedDataset.Utilities.EnsureConnectionIsClosed();
            ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed();
            // A failed delete is ignored, so a leftover file does not fail an otherwise passing
            // test.
            try { Directory.Delete(dir, true); } catch { }
        }

        /// <summary>The plug-in as the toolbox's Tools > Plugins menu finds and runs it; each message box is noted and answered with the next of answers (else OK).</summary>
        private List<List<string>> RunPlugin()
        {
            // FindPreTools scans the startup path for IPreTool implementations, as the menu does,
            // and the tool is picked by its display name.
            foreach (Interfaces.PluginServices.PreToolPlugin p in Interfaces.PluginServices.FindPreTools(Global.Options.StartupPath, "Interfaces.IPreTool"))
            {
                if (p.Name == "Carbon Curve Project Creator")
                {
                    // A Windows Forms timer ticks on the UI thread's message loop, which a modal
                    // dialog keeps running, so every 50 ms the handler can see and answer the
                    // dialog the plug-in is waiting on.
                    Timer answer = new Timer();
                    answer.Interval = 50;
                    answer.Tick += delegate
                    {
                        // Iterates over a snapshot, because answering a dialog closes it and
                        // changes Application.OpenForms.
                        foreach (Form f in new ArrayList(Application.OpenForms))
                        {
                            if (f.Modal && f.Visible && f.Created)
                            {
                                // Takes the message from a private msgbox_text field when the
                                // dialog's type has one; otherwise it falls back to the form
                                // title.
                                System.Reflection.FieldInfo text = f.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.Instance);
                                messages.Add(text != null ? (string)text.GetValue(f) : f.Text);
                                // Setting DialogResult on a modal form closes it with that result.
                                f.DialogResult = answers.Count > 0 ? answers.Dequeue() : DialogResult.OK;
                            }
                        }
                    };
                    answer.Start();
                    // The timer is disposed whether Run returns or throws. Run's result is the
                    // list of requests, or null when the tool stops.
                    try { return Interfaces.PluginServices.CreateInstance(p).Run(); }
                    finally { answer.Dispose(); }
                }
            }
            // Assert.Fail throws, so the return after it is never reached.
            Assert.Fail("plug-in not found");
            return null;
        }

        private static void Execute(string db, string sql)
        {
            // Uses its own Jet connection, apart from the program's connection and transaction, so
            // it sees only what is already in the file.
            using (OleDbConnection cn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + db))
            {
                cn.Open();
                new OleDbCommand(sql, cn).ExecuteNonQuery();
            }
        }

        private static DataTable Query(string db, string sql)
        {
            DataTable dt = new DataTable();
            using (OleDbConnection cn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + db))
            {
                new OleDbDataAdapter(sql, cn).Fill(dt);
            }
            return dt;
        }

        [Test]
        public void MakesACarbonCurveCopyOfTheOpenProject()
        {
            OpenSourceProject("Forest");
            List<List<string>> requests = RunPlugin();

            // The copy is written to a sibling folder and file named with a "_cc" suffix.
            string copyDb = Path.Combine(Path.Combine(dir, "Forest_cc"), "Forest_cc.mdb");
            // The first request asks the toolbox to open the copy, and its second entry is the
            // path to the copy's project file.
            Assert.AreEqual("OpenProject", requests[0][0]);
            Assert.IsTrue(File.Exists(requests[0][1]), requests[0][1]);
            // The source has one inventory row, but the copy has four rows joined to historic
            // growth curves, and the last of them, in this ordering, uses curve 2.
            DataTable inventory = Query(copyDb, "SELECT i.SPUID, l.HistoricGCID FROM tblInventory i INNER JOIN tblStandInitHistoricGCLookup l ON i.InventoryID = l.InventoryGroupID ORDER BY l.HistoricGCID, i.SPUID");
            Assert.AreEqual(4, inventory.Rows.Count);
            Assert.AreEqual(2, Convert.ToInt32(inventory.Rows[3]["HistoricGCID"]));
            Assert.AreEqual(149, Convert.ToInt32(Query(copyDb, "SELECT RunLength FROM tblRunTableDetails").Rows[0][0]));
            Assert.AreEqual("Forest simulation cc", Query(copyDb, "SELECT Name FROM tblSimulation").Rows[0][0]);
            System.Xml.XmlDocument copyProject = new System.Xml.XmlDocument();
            copyProject.Load(requests[0][1]);
            // Reads the value attribute of the copy's InputDbFileName option, which must name the
            // copy's database.
            Assert.AreEqual("Forest_cc.mdb", copyProject.SelectSingleNode("/CBM/Options/InputDbFileName/@value").Value);
            DataTable registered = Query(Path.Combine(dir, "Archive.mdb"), "SELECT s.Name FROM tblInputDB i INNER JOIN tblSimulation s ON s.InputDBID = i.InputDBID WHERE i.Name = 'Forest_cc.mdb'");
            Assert.AreEqual(1, registered.Rows.Count);
            Global.Options opened = Global.Options.getInstance(requests[0][1], true);
            // The copy's project file has to load as a valid project with its own archive index
            // and input DB.
            Assert.IsTrue(new ProjectManager2.Project(new ProjectManager2.ArchiveIndexDB(opened.ArchiveIndexDbPath, opened.ArchiveIndexDbFileName), new ProjectManager2.InputDB(opened.InputDbPath, opened.InputDbFileName, true)).IsValid());
            // The source still has its single inventory row, so making the copy does not change
            // it.
            Assert.AreEqual(1, Query(sourceDb, "SELECT * FROM tblInventory").Rows.Count);
        }

        [Test]
        public void TheCopyOfAProjectThatNeverRanHasNoProcessedAssumption()
        {
            OpenSourceProject("Forest");
            // Makes the copy the current project and refreshes the tables, so the status is worked
            // out for the copy's project ID.
            Global.Options opened = Global.Options.getInstance(RunPlugin()[0][1], true);
            GeneratedDataset.RefreshAll.DoRefreshAll();
            ProjectStatus.ProjectStatus.updateProjectStatus(opened.ProjectID);
            Assert.IsTrue(ProjectStatus.ProjectStatus.isBiomassConversionAssumptionEditable(1));
        }

        [Test]
        public void AProjectThatIsAlreadyACarbonCurveCopyIsRefused()
        {
            // A project whose name already ends in "_cc" is refused with a single message, no
            // "_cc_cc" folder is made, and the source is untouched.
            OpenSourceProject("Forest_cc");
            Assert.IsNull(RunPlugin());
            Assert.AreEqual(new[] { Global.StringUtilities.GetStringResource("CC_AlreadyConfigured") }, messages.ToArray());
            Assert.IsFalse(Directory.Exists(Path.Combine(dir, "Forest_cc_cc")));
            Assert.AreEqual(1, Query(sourceDb, "SELECT * FROM tblInventory").Rows.Count);
        }

        [Test]
        public void AnExistingCopyIsKeptWhenTheUserDeclinesToReplaceIt()
        {
            OpenSourceProject("Forest");
            RunPlugin();
            string copyDb = Path.Combine(Path.Combine(dir, "Forest_cc"), "Forest_cc.mdb");
            // Deletes one of the copy's four inventory rows, so a count of 3 afterwards shows the
            // copy was kept rather than rebuilt.
            Execute(copyDb, "DELETE FROM tblInventory WHERE InventoryID = 1");
            OpenSourceProject("Forest");
            messages.Clear();
            // The overwrite question is answered No; the exit notice that follows gets the default
            // OK.
            answers.Enqueue(DialogResult.No);

            Assert.IsNull(RunPlugin());
            Assert.AreEqual(new[] { Global.StringUtilities.GetStringResource("CC_OverwriteExisting"), Global.StringUtilities.GetStringResource("CC_ExitingTool") }, messages.ToArray());
            Assert.AreEqual(3, Query(copyDb, "SELECT * FROM tblInventory").Rows.Count);
        }

        [Test]
        public void TheToolStopsWhenTheInputDbIsMissingAndNoneIsPicked()
        {
            OpenSourceProject("Forest");
            // The connection is closed so that the source file can be deleted. Cancel then answers
            // the dialog offering to pick another database, and the tool's last message is the
            // exit notice.
            GeneratedDataset.Utilities.EnsureConnectionIsClosed();
            File.Delete(sourceDb);
            answers.Enqueue(DialogResult.Cancel);

            Assert.IsNull(RunPlugin());
            Assert.AreEqual(Global.StringUtilities.GetStringResource("CC_ExitingTool"), messages[messages.Count - 1]);
        }
    }
}
