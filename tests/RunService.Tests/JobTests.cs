// One test per job of the run client (from its window) and of the run service as the client calls it; the service process and its lock are in ServiceProcessTests.
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using CBMRunClient;
using NUnit.Framework;

namespace RunService.Tests
{
	/// <summary>
	/// Exercises each job of the run client through FormRunClient's own buttons, grid cells and
	/// dialogs, and the service through ClientConnection the way the client calls it, then checks
	/// the archive DB, the project DB and the result files on disk. Dialogs that a click opens are
	/// handled by Step pairs, each a condition on the dialog and the actions to take in it, set up
	/// in a using block around that click. Non-public fields are read by reflection wherever a
	/// control is not exposed.
	/// </summary>
	[TestFixture]
	public class JobTests : RunServiceFixture
	{
		[Test]
		public void SimulationList()
		{
			FormRunClient form = OpenClient();
			// The project file dialog is driven through its non-public controls: the project DB
			// path is typed into its file-name box and its open button is clicked.
			OpenFileDialog dialog = (OpenFileDialog)typeof(FormRunClient).GetField("openFileDialogProject", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
			Func<string, object> part = name => typeof(FileDialog).GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(dialog);
			using (Steps(Step(() => ((Control)part("fileNameComboBox")).Visible, () =>
			{
				((ComboBox)part("fileNameComboBox")).Text = projectDb;
				((Button)part("openSaveButton")).PerformClick();
			})))
			{
				Click(form, "buttonAddProject");
			}
			DataTable simulations = Query(archiveDb, "SELECT SimulationID, Name, Status, Author, InputSimulationID, InputDBID, CBMRunID, StandInitializationID FROM tblSimulation ORDER BY SimulationID");
			// Non-string values are converted to int so the comparison does not depend on the
			// numeric type of each column. Both simulations are expected to share input DB 1 and
			// run 1.
			Assert.AreEqual(new object[] { 1, "Simulation", 2, "CBMRunClient", 1, 1, 1, 1 }, simulations.Rows[0].ItemArray.Select(v => v is string ? v : (object)Convert.ToInt32(v)).ToArray());
			Assert.AreEqual(new object[] { 2, "Second simulation", 2, "CBMRunClient", 2, 1, 1, 1 }, simulations.Rows[1].ItemArray.Select(v => v is string ? v : (object)Convert.ToInt32(v)).ToArray());
			DataRow inputDb = Query(archiveDb, "SELECT Name, Path FROM tblInputDB").Rows[0];
			Assert.AreEqual("Project.mdb", inputDb["Name"]);
			Assert.AreEqual(dir, inputDb["Path"]);
			Assert.AreEqual(1, Query(archiveDb, "SELECT * FROM tblCBMRun").Rows.Count);
			DataGridView grid = Find<DataGridView>(form, "dataGridViewSimulations");
			Assert.AreEqual(new[] { 1, 2 }, grid.Rows.Cast<DataGridViewRow>().Select(r => Convert.ToInt32(r.Cells["SimulationID"].Value)).ToArray());

			grid.ClearSelection();
			// Selects the grid row of simulation 2 alone, so the remove acts only on that row.
			GridRow(form, 2).Selected = true;
			Click(form, "buttonRemove");
			Assert.AreEqual(1, grid.Rows.Count);
			Assert.AreEqual(1, Query(archiveDb, "SELECT * FROM tblSimulation").Rows.Count);
			// Run 1 stays because simulation 1 still uses it, and so does the shared input DB.
			Assert.AreEqual(1, Query(archiveDb, "SELECT * FROM tblCBMRun").Rows.Count, "the run the other simulation uses stays");
			Assert.AreEqual(1, Query(archiveDb, "SELECT * FROM tblInputDB").Rows.Count);

			// The change is made straight in the archive, so only the refresh can bring it into
			// the grid, where the name follows ", ".
			Execute(archiveDb, "UPDATE tblSimulation SET Name = 'Renamed' WHERE SimulationID = 1");
			Click(form, "buttonRefresh");
			StringAssert.EndsWith(", Renamed", (string)GridRow(form, 1).Cells["Name"].Value);

			GridRow(form, 1).Selected = true;
			Click(form, "buttonRemove");
			// Removing the project's last simulation also deletes its input DB row and its run
			// row.
			Assert.AreEqual(0, grid.Rows.Count, "the project's last simulation");
			Assert.AreEqual(0, Query(archiveDb, "SELECT * FROM tblInputDB").Rows.Count);
			Assert.AreEqual(0, Query(archiveDb, "SELECT * FROM tblCBMRun").Rows.Count);
		}

		[Test]
		public void ServerConfiguration()
		{
			AddProject();
			// One free server is hosted, so the host search returns the local machine plus that
			// address.
			string ip = FreeServerIP();
			string address = HostService(ServerAddress(ip));
			FormRunClient form = OpenClient();
			GridRow(form, 1).Cells["Run"].Value = true;
			GridRow(form, 2).Cells["Run"].Value = true;
			FormServerConfig config = null;
			string[] hosts = null, autoScheduleHosts = null;
			using (Steps(
				Step(() => (config = Application.OpenForms.OfType<FormServerConfig>().FirstOrDefault()) != null && config.Visible, () =>
				{
					Find<TextBox>(config, "textBoxLowerHostBound").Text = ip;
					Find<TextBox>(config, "textBoxUpperHostBound").Text = ip;
					Click(config, "buttonSearchHosts");
				}),
				Step(() => Find<ListBox>(config, "listBoxHosts").Items.Count == 2, () =>
				{
					hosts = Items(Find<ListBox>(config, "listBoxHosts"));
					autoScheduleHosts = Items(Find<ListBox>(config, "listBoxAutoScheduleHosts"));
					Find<RadioButton>(config, "radioButtonScheduleManually").Checked = true;
					ListBox simulations = Find<ListBox>(config, "listBoxSimulations");
					// The trailing space in "Simulation ID: 2 " keeps the match from hitting IDs
					// such as 20.
					simulations.SetSelected(Array.FindIndex(Items(simulations), s => s.Contains("Simulation ID: 2 ")), true);
					ListBox hostList = Find<ListBox>(config, "listBoxHosts");
					hostList.SetSelected(1, true);
					Click(config, "buttonMap");
					Click(config, "buttonDone");
				})))
			{
				Click(form, "buttonServerConfig");
			}
			Assert.AreEqual(new[] { "127.0.0.1", ip }, hosts);
			Assert.AreEqual(hosts, autoScheduleHosts);
			// Mapping a simulation to the server locks it under this machine's name, which a
			// separate connection then reads.
			Assert.AreEqual(Environment.MachineName, Off(() => Connect(address).client.CheckLockStatus()), "the free server is locked for this client");
			Assert.AreEqual(ip, GridRow(form, 2).Cells["ExecutionIP"].Value);
			Assert.AreEqual("127.0.0.1", GridRow(form, 1).Cells["ExecutionIP"].Value);
			// Choosing manual scheduling in the dialog turns auto-scheduling off.
			Assert.IsFalse(Manager(form).AutoSchedule);
		}

		[Test]
		public void RunLocallyAndOnServer()
		{
			AddProject();
			string ip = FreeServerIP();
			HostService(ServerAddress(ip));
			FormRunClient form = OpenClient();
			GridRow(form, 1).Cells["Run"].Value = true;
			Click(form, "buttonRun");
			ProgressView local = Application.OpenForms.OfType<ProgressView>().Last();
			Assert.IsTrue(Wait(() => Finished(local), 300), "local run");
			StringAssert.EndsWith(": FinishedSuccessfully", Reports(local).Single());
			DataRow simulation = Query(archiveDb, "SELECT Status, ResultsDBName FROM tblSimulation WHERE SimulationID = 1").Rows[0];
			// A finished run leaves status 0, and the results database, named from the simulation
			// ID, sits under the project directory, with its name recorded in both the archive and
			// the project DB.
			Assert.AreEqual(0, Convert.ToInt32(simulation["Status"]));
			Assert.AreEqual("1.mdb", simulation["ResultsDBName"]);
			Assert.AreEqual("1.mdb", Query(projectDb, "SELECT ResultsDBName FROM tblSimulation WHERE SimulationID = 1").Rows[0][0]);
			Assert.Greater(Query(Path.Combine(dir, "1", "1.mdb"), "SELECT * FROM tblPoolIndicators").Rows.Count, 0);
			Assert.IsTrue(File.Exists(Path.Combine(dir, "1", "CBMRun", "output", "poolind.out")));

			// The server, another program in real use, reads the archive the client sends it.
			RefreshAll();
			GridRow(form, 1).Cells["Run"].Value = false;
			GridRow(form, 2).Cells["Run"].Value = true;
			// Only simulation 2 is checked for this run, and it is sent to the server's address
			// instead of running locally.
			GridRow(form, 2).Cells["ExecutionIP"].Value = ip;
			Click(form, "buttonRun");
			ProgressView remote = Application.OpenForms.OfType<ProgressView>().Last();
			Assert.AreNotSame(local, remote);
			Assert.IsTrue(Wait(() => Finished(remote), 300), "run on the server");
			StringAssert.EndsWith(": FinishedSuccessfully", Reports(remote).Single());
			// The server side gets the project DB at the path that ConvertToRemotePath maps the
			// project directory to, and the results come back under the project's own directory.
			Assert.IsTrue(File.Exists(Path.Combine(SimulationManager.ConvertToRemotePath(dir), "Project.mdb")), "project sent");
			Assert.Greater(Query(Path.Combine(dir, "2", "2.mdb"), "SELECT * FROM tblPoolIndicators").Rows.Count, 0, "results copied back");
			StringAssert.Contains("copying cbm run directory", File.ReadAllText(Path.Combine(dir, "2", "log.txt")));
		}

		[Test]
		public void StartSimulation()
		{
			AddProject();
			ClientConnection server = new ClientConnection(Connect(HostService(FreeAddress())));
			// Calls the service directly with the default options of a new SimulationDescription.
			Off(() => server.StartSimulation(2, new SimulationDescription().options));
			Assert.AreEqual("done", Off(() => server.ReadCurrentSimulationStatus()));
			// After a successful run the status is "done", progress reads 0 and no exception is
			// recorded.
			Assert.AreEqual(0, Off(() => server.ReadCurrentSimulationProgress()));
			Assert.IsNull(Off(() => server.GetLastException()));
			Assert.Greater(Query(Path.Combine(dir, "2", "2.mdb"), "SELECT * FROM tblPoolIndicators").Rows.Count, 0);
			string[] log = File.ReadAllLines(Path.Combine(dir, "2", "log.txt"));
			// The log starts with the makelist step and ends with "done".
			StringAssert.EndsWith("creating makelist files", log.First());
			Assert.AreEqual("done", log.Last());
		}
	}
}
