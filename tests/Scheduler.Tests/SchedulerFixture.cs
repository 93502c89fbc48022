// Each test opens a project of its own: a copy of the shipped input DB template with the input writers' test project and a second simulation in it, a copy of the
// shipped archive DB with the project's two simulations (1 queued, 2 processed) and their stages, and a scheduler working folder.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using NUnit.Framework;

namespace Scheduler.Tests
{
	/// <summary>
	/// NUnit opens and closes a project around each test. OpenProject and CloseProject are public
	/// so Files can do the same outside a test.
	/// </summary>
	public abstract class SchedulerFixture
	{
		/// <summary>A project opened outside a test, for set-up fixtures.</summary>
		public class Files : SchedulerFixture { }

		public string dir, projectDb, archiveDb, workDir;
		/// <summary>
		/// Static, so it is shared across fixtures. OpenProject clears it, and the answering
		/// timer's ticks fill it.
		/// </summary>
		protected static readonly List<string> Messages = new List<string>();
		/// <summary>
		/// Taken with an empty project path on the first open. CloseProject writes it back into the
		/// private static _instance so later code does not see a deleted project's options.
		/// </summary>
		private static Global.Options toolboxOptions;
		private static readonly FieldInfo currentOptions = typeof(Global.Options).GetField("_instance", BindingFlags.NonPublic | BindingFlags.Static);
		/// <summary>
		/// A WinForms timer ticks on the UI thread only while messages are pumped, for example
		/// inside a modal dialog's loop.
		/// </summary>
		private Timer answering;

		public static string ProgramFolder { get { return Global.Options.StartupPath; } }

		[SetUp]
		public void SetUp() { OpenProject(); }

		[TearDown]
		public void TearDown() { CloseProject(); }

		public void OpenProject()
		{
			if (toolboxOptions == null) toolboxOptions = Global.Options.getInstance("", true);
			// A new GUID folder per test. workDir sits inside it, so one delete removes the
			// scheduler's files too.
			dir = Path.Combine(Path.GetTempPath(), "schedtest" + Guid.NewGuid().ToString("N"));
			workDir = Path.Combine(dir, "Temp");
			Directory.CreateDirectory(workDir);
			projectDb = Path.Combine(dir, "Project.mdb");
			archiveDb = Path.Combine(dir, "Archive.mdb");
			string dbs = Path.Combine(ProgramFolder, "Admin", "DBs");
			File.Copy(Path.Combine(dbs, "InputDB_Template.mdb"), projectDb);
			File.Copy(Path.Combine(dbs, "ArchiveIndex_Beta_Install.mdb"), archiveDb);
			foreach (string script in new[] { "Project.sql", "Simulations.sql" })
			{
				using (StreamReader sql = new StreamReader(typeof(SchedulerFixture).Assembly.GetManifestResourceStream(script)))
				{
					foreach (string line in sql.ReadToEnd().Split('\n'))
					{
						// Each non-blank script line is run as one statement. Lines starting with
						// "--" are skipped.
						if (line.Trim().Length > 0 && !line.StartsWith("--")) Execute(projectDb, line);
					}
				}
			}
			// The archive rows must exist before options are set and the datasets refresh.
			RegisterProject(archiveDb, dir);
			Global.Options options = Global.Options.getInstance(Path.Combine(dir, "Project.cbmproj"), true);
			options.InputDbPath = dir;
			options.InputDbFileName = "Project.mdb";
			options.ArchiveIndexDbPath = dir;
			options.ArchiveIndexDbFileName = "Archive.mdb";
			options.SimulationSchedulerWorkingDirectory = workDir;
			options.save();
			Messages.Clear();
			// Refreshing last makes the data forms read the paths set just above.
			RefreshAll();
		}

		/// <summary>The project alone in the archive: simulation 1 queued with its stages, simulation 2 processed with its own.</summary>
		public static void RegisterProject(string archive, string projectDir)
		{
			// The shipped rows in these tables are cleared so the project stands alone and IDs 1
			// and 2 cannot collide.
			foreach (string table in new[] { "tblInputDB", "tblSimulation", "tblStandInitialization", "tblCBMRun" }) Execute(archive, "DELETE FROM " + table);
			Execute(archive, "INSERT INTO tblInputDB (InputDBID, Name, Path, Description, InputPermArchID) VALUES (1, 'Project.mdb', ?, 'Scheduler tests', 1)", projectDir);
			foreach (int id in new[] { 1, 2 })
			{
				// Each simulation's stand initialization and run rows get the same status as the
				// simulation itself.
				int status = id == 1 ? 2 : 0;
				Execute(archive, "INSERT INTO tblStandInitialization (StandInitializationID, InputDBID, InputStandInitializationID, MakelistVersionID, Name, Status, ClientID, Author) VALUES (?, 1, 1, 1, 'Stands', ?, 1, 'tester')", id, status);
				Execute(archive, "INSERT INTO tblCBMRun (CBMRunID, CBMVersionID, InputCBMRunID, InputDBID, Name, Status, ClientID, Author) VALUES (?, 1, 1, 1, 'Ten years', ?, 1, 'tester')", id, status);
			}
			Execute(archive, "INSERT INTO tblSimulation (SimulationID, Name, Author, Description, CBMRunID, StandInitializationID, InputDBID, InputSimulationID, Status, RulesVersionID, ResultsPermArchID, YearsInTimestep, AllSPUsProcessed, IsArchived, IsInCombinedArchive) VALUES (1, 'Simulation A', 'tester', 'Queued simulation', 1, 1, 1, 1, 2, 4, 1, 1, 0, 0, 0)");
			// Only simulation 2 has a results DB name and path, plus start and completion times
			// five minutes apart. Its Results folder lies under the project folder.
			Execute(archive, "INSERT INTO tblSimulation (SimulationID, Name, Author, Description, CBMRunID, StandInitializationID, InputDBID, InputSimulationID, Status, RulesVersionID, ResultsPermArchID, YearsInTimestep, AllSPUsProcessed, IsArchived, IsInCombinedArchive, ResultsDBName, ResultsDBPath, StartedAt, CompletedAt) VALUES (2, 'Simulation B', 'tester', 'Processed simulation', 2, 2, 1, 2, 0, 4, 1, 1, 1, 0, 0, 'B.mdb', ?, ?, ?)",
				Path.Combine(projectDir, "Results"), new DateTime(2024, 1, 1, 10, 0, 0), new DateTime(2024, 1, 1, 10, 5, 0));
		}

		public void CloseProject()
		{
			// Answering stops first so the timer never acts on forms that are being disposed.
			StopAnswering();
			foreach (Form f in new ArrayList(Application.OpenForms))
			{
				// The log window is kept open across tests. Every other open form is disposed.
				if (!(f is Logger.frmLog)) f.Dispose();
			}
			// Rolling back first means a test that fails mid-transaction leaves nothing pending
			// when the connection closes.
			GeneratedDataset.Utilities.RollbackTransaction();
			GeneratedDataset.Utilities.EnsureConnectionIsClosed();
			ArchiveIndexDataset.Utilities.RollbackTransaction();
			ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed();
			currentOptions.SetValue(null, toolboxOptions);
			// Refreshing again under the restored options stops the data forms holding on to the
			// deleted project's paths.
			RefreshAll();
			try { Directory.Delete(dir, true); } catch { }
		}

		/// <summary>Data forms read again from the current options; the archive's join and status forms too, which the archive's own refresh keeps.</summary>
		protected static void RefreshAll()
		{
			GeneratedDataset.RefreshAll.DoRefreshAll();
			ArchiveIndexDataset.Utilities.DoRefreshAll();
			// The archive's own refresh keeps these controllers' forms, so they are disposed here
			// to be rebuilt.
			ArchiveIndexDataset.SimulationJoinController.GetInstance.DisposeFrm();
			ArchiveIndexDataset.StandInitJoinController.GetInstance.DisposeFrm();
			ArchiveIndexDataset.CbmRunJoinController.GetInstance.DisposeFrm();
			ArchiveIndexDataset.StatusController.GetInstance.DisposeFrm();
			ArchiveIndexDataset.ClientController.GetInstance.DisposeFrm();
		}

		public static void Execute(string file, string sql, params object[] values)
		{
			using (OleDbConnection cn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + file))
			{
				cn.Open();
				using (OleDbCommand cmd = new OleDbCommand(sql, cn))
				{
					// Jet parameters are positional, so values bind to the "?" marks in order.
					foreach (object v in values) cmd.Parameters.AddWithValue("?", v);
					cmd.ExecuteNonQuery();
				}
			}
		}

		/// <summary>Rows of a DB file as saved, read on a connection of its own.</summary>
		protected static DataTable Query(string file, string sql)
		{
			DataTable dt = new DataTable();
			using (OleDbConnection cn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + file))
			using (OleDbDataAdapter da = new OleDbDataAdapter(sql, cn))
			{
				da.Fill(dt);
			}
			return dt;
		}

		protected static T Find<T>(Control parent, string name) where T : Control
		{
			// Searches all descendants and returns the first match. With no match, indexing the
			// empty array throws.
			return (T)parent.Controls.Find(name, true)[0];
		}

		protected static string[] Items(ListBox list)
		{
			return list.Items.Cast<object>().Select(o => o.ToString()).ToArray();
		}

		/// <summary>Opens the Simulation Scheduler as Tools › Simulation Scheduler does.</summary>
		protected static frmRunScheduler OpenScheduler()
		{
			frmRunScheduler form = new frmRunScheduler();
			form.Show();
			// DoEvents lets the load handlers run before the test acts on the form.
			Application.DoEvents();
			return form;
		}

		protected static void Click(Control parent, string name)
		{
			Find<Button>(parent, name).PerformClick();
			Application.DoEvents();
		}

		/// <summary>Answers every message box that opens with OK (Yes where asked, or the given answer) and keeps its text in Messages.</summary>
		protected void AnswerMessageBoxes(DialogResult answer = DialogResult.Yes)
		{
			// Forms already open are ignored. Only modal, visible forms opened later are answered.
			ArrayList known = new ArrayList(Application.OpenForms);
			answering = new Timer();
			answering.Interval = 50;
			answering.Tick += delegate
			{
				foreach (Form f in new ArrayList(Application.OpenForms))
				{
					if (known.Contains(f) || !f.Modal || !f.Visible) continue;
					// The private msgbox_text field is read when the form's type has it; otherwise
					// the form's caption is kept.
					FieldInfo text = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
					Messages.Add(text != null ? (string)text.GetValue(f) : f.Text);
					// A button with the requested result is preferred, then OK. With neither,
					// setting DialogResult closes the modal form.
					Button yes = AllControls(f).OfType<Button>().FirstOrDefault(b => b.DialogResult == answer)
						?? AllControls(f).OfType<Button>().FirstOrDefault(b => b.DialogResult == DialogResult.OK);
					if (yes != null) yes.PerformClick(); else f.DialogResult = DialogResult.OK;
				}
			};
			answering.Start();
		}

		protected void StopAnswering()
		{
			// Returns at once when nothing is answering, so CloseProject can always call it.
			if (answering == null) return;
			answering.Stop();
			answering.Dispose();
			answering = null;
		}

		/// <summary>
		/// Walks depth-first, yielding each control before its descendants.
		/// </summary>
		private static IEnumerable<Control> AllControls(Control c)
		{
			foreach (Control child in c.Controls)
			{
				yield return child;
				foreach (Control grandchild in AllControls(child)) yield return grandchild;
			}
		}
	}
}
