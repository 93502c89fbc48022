// The rules the jobs rest on: a failed run reports its error, abort ends a run, a server locked by another client is not taken, auto-scheduling.
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using CBMRunClient;
using CBMRunClient.ServiceReference1;
using NUnit.Framework;

namespace RunService.Tests
{
	/// <summary>
	/// Checks the rules the jobs depend on, against a service hosted by the fixture: a failed run
	/// reports its error, abort stops a running engine, a server locked by another client stays out
	/// of host searches, and the auto-scheduler with its worker threads runs the queue, handles an
	/// empty queue, handles a missing server and stops on dispose. Scheduler internals such as
	/// ScheduleThread are reached by reflection, and the tests delete the per-server log files they
	/// cause to be written.
	/// </summary>
	[TestFixture]
	public class RuleTests : RunServiceFixture
	{
		[Test]
		public void FailedRunReportsItsError()
		{
			AddProject();
			ClientConnection server = new ClientConnection(Connect(HostService(FreeAddress())));
			// A new project has no earlier makelist output, so a run told to reuse it fails, and
			// the error message names the 1/Makelist path.
			Off(() => server.StartSimulation(1, SimulationOptions.UseExistingMakelistInput | SimulationOptions.LoadMakelistResults));
			StringAssert.StartsWith("Simulation Failed: ", Off(() => server.ReadCurrentSimulationStatus()));
			Exception error = Off(() => server.GetLastException());
			Assert.IsNotNull(error);
			StringAssert.Contains(Path.Combine("1", "Makelist"), error.Message, "no earlier makelist output to use");
		}

		[Test]
		public void AbortEndsTheRunningEngine()
		{
			AddProject();
			Service1Client server = Connect(HostService(FreeAddress())).client;
			// Creates the run directory under the scheduler's working directory, so paths.inf can
			// be replaced there before the run starts.
			string run = Directory.CreateDirectory(Path.Combine(Global.Options.getInstance("", true).SimulationSchedulerWorkingDirectory, Global.Options.CbmRunSubDirectory)).FullName;
			string paths = Path.Combine(run, "paths.inf");
			File.Delete(paths);
			// The engine reads paths.inf first: as a pipe nobody writes, it waits there until it is stopped.
			Process.Start("mkfifo", "\"" + paths + "\"").WaitForExit();
			try
			{
				Assert.IsTrue(Off(() => server.StartSimulation(1, SimulationOptions.RunCBM)));
				// Waits for the "running CBM" step, and after a further two seconds the engine is
				// expected to be still running, held on the pipe.
				Assert.IsTrue(Wait(() => Off(() => server.ReadCurrentSimulationStatus()).EndsWith("running CBM"), 60));
				Thread.Sleep(2000);
				Assert.IsTrue(Off(() => server.SimulationRunning()));
				Off(() => server.AbortSimulation());
				// After the abort the service should report no running simulation within the wait.
				Assert.IsTrue(Wait(() => !Off(() => server.SimulationRunning()), 30));
			}
			finally
			{
				// Removes the pipe even when an assertion fails, so later runs find no stray
				// paths.inf.
				File.Delete(paths);
			}
		}

		[Test]
		public void ServerLockedByAnotherClientIsNotTaken()
		{
			AddProject();
			string ip = FreeServerIP();
			Service1Client other = Connect(HostService(ServerAddress(ip))).client;
			// Another connection locks the server under its own name before the client searches
			// for hosts.
			Off(() => other.Lock("another client"));
			FormRunClient form = OpenClient();
			GridRow(form, 1).Cells["Run"].Value = true;
			FormServerConfig config = null;
			string[] hosts = null;
			using (Steps(
				Step(() => (config = Application.OpenForms.OfType<FormServerConfig>().FirstOrDefault()) != null && config.Visible, () =>
				{
					Find<TextBox>(config, "textBoxLowerHostBound").Text = ip;
					Find<TextBox>(config, "textBoxUpperHostBound").Text = ip;
					Click(config, "buttonSearchHosts");
				}),
				Step(() => Find<ListBox>(config, "listBoxHosts").DataSource != null, () =>
				{
					hosts = Items(Find<ListBox>(config, "listBoxHosts"));
					Click(config, "buttonDone");
				})))
			{
				Click(form, "buttonServerConfig");
			}
			// The locked server is left out of the search result, and its lock still carries the
			// other client's name.
			Assert.AreEqual(new[] { "127.0.0.1" }, hosts);
			Assert.AreEqual("another client", Off(() => other.CheckLockStatus()));
		}

		[Test]
		public void AutoSchedulingRunsTheQueueOnTheLockedServersWithALogEach()
		{
			AddProject();
			string ip = FreeServerIP();
			HostService(ServerAddress(ip));
			FormRunClient form = OpenClient();
			GridRow(form, 1).Cells["Run"].Value = true;
			GridRow(form, 2).Cells["Run"].Value = true;
			FormServerConfig config = null;
			using (Steps(
				Step(() => (config = Application.OpenForms.OfType<FormServerConfig>().FirstOrDefault()) != null && config.Visible, () =>
				{
					Find<TextBox>(config, "textBoxLowerHostBound").Text = ip;
					Find<TextBox>(config, "textBoxUpperHostBound").Text = ip;
					Click(config, "buttonSearchHosts");
				}),
				Step(() => Find<ListBox>(config, "listBoxAutoScheduleHosts").Items.Count == 2, () =>
				{
					// Auto-scheduling is chosen once the search has filled the auto-schedule list
					// with both hosts.
					Find<RadioButton>(config, "radioButtonAutoSchedule").Checked = true;
					Click(config, "buttonDone");
				})))
			{
				Click(form, "buttonServerConfig");
			}
			Assert.IsTrue(Manager(form).AutoSchedule);
			// The logs already present are noted so that Except leaves only the log this run
			// creates; Single then requires exactly one such log for ip.
			string[] before = Directory.GetFiles(Global.Options.StartupPath, "Log_*_" + ip + ".txt");
			RefreshAll();
			Click(form, "buttonRun");
			Assert.IsNotNull(Application.OpenForms.OfType<ScheduleProgressView>().SingleOrDefault());
			string log = Directory.GetFiles(Global.Options.StartupPath, "Log_*_" + ip + ".txt").Except(before).Single();
			try
			{
				// Two lines ending in " Finished." mean both simulations ran on the server; Text
				// has already removed "\r", so splitting on "\n" is enough.
				Assert.IsTrue(Wait(() => Text(log).Split('\n').Count(l => l.EndsWith(" Finished.")) == 2, 300), "both simulations on the server");
				ScheduleProgressView view = Application.OpenForms.OfType<ScheduleProgressView>().Single();
				Assert.IsTrue(Wait(() => Find<ProgressBar>(view, "progressBarSchedule").Value == 100, 10), "both runs counted");
				string text = Text(log);
				StringAssert.Contains("Starting Simulation", text);
				StringAssert.Contains("Copying files from " + ip, text);
				foreach (int id in new[] { 1, 2 })
				{
					Assert.Greater(Query(Path.Combine(dir, id.ToString(), id + ".mdb"), "SELECT * FROM tblPoolIndicators").Rows.Count, 0, "results of simulation " + id);
				}
			}
			finally
			{
				// Clears the pool, closes the form and waits for a condition that never holds,
				// which just sits out the limit, before the log is deleted.
				Off(ConnectionPool.Clear);
				form.Close();
				Wait(() => false, 2);
				File.Delete(log);
			}
		}

		[Test]
		public void AWorkerStartedWithTheQueueEmptyEndsQuietly()
		{
			AddProject();
			string log = Path.Combine(dir, "worker.txt");
			ClientConnection server = new ClientConnection(Connect(HostService(FreeAddress())));
			// With an empty queue the worker only sends the archive DB and writes one log line
			// before its thread ends.
			AutoScheduledThread worker = new AutoScheduledThread("127.0.0.1", new AutoScheduler(new System.Collections.Generic.List<SimulationDescription>()), server, new LogFile(log));
			worker.Start();
			Assert.IsTrue(Wait(() => !worker.IsAlive, 60));
			Assert.AreEqual(1, Text(log).Trim().Split('\n').Length, "only the archive DB sent: " + Text(log));
		}

		[Test]
		public void AWorkerWhoseServerIsGoneLogsItAndEndsWithoutEndingTheClient()
		{
			string log = Path.Combine(dir, "worker.txt");
			// No service is hosted at this address, so sending the first file fails. The worker
			// logs the stack trace and ends, and the test process keeps running.
			AutoScheduledThread worker = new AutoScheduledThread("127.0.0.1", new AutoScheduler(new System.Collections.Generic.List<SimulationDescription>()), new ClientConnection(Connect(FreeAddress())), new LogFile(log));
			worker.Start();
			Assert.IsTrue(Wait(() => !worker.IsAlive, 60));
			// Text returns "" while the writer still holds the log, so the test waits a second
			// after the thread ends before reading it.
			Thread.Sleep(1000);
			StringAssert.Contains("at CBMRunClient.ClientConnection.SendFile", Text(log));
		}

		[Test]
		public void AutoSchedulingCountsNoRunForAServerThatGotNoSimulation()
		{
			string ip = FreeServerIP();
			HostService(ServerAddress(ip));
			// One server is in the pool, but the queue is empty, so no simulation is sent to it.
			Off(() => ConnectionPool.TryAddConnection(ip, "client"));
			AutoScheduler scheduler = new AutoScheduler(new System.Collections.Generic.List<SimulationDescription>());
			scheduler.Run();
			try
			{
				Assert.IsTrue(((Thread)typeof(AutoScheduler).GetField("ScheduleThread", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(scheduler)).Join(60000));
				// The scheduler still reaches 100 and reports completion, even though no run
				// happened on any server.
				Assert.AreEqual(100, scheduler.Progress);
				StringAssert.StartsWith("All tasks complete", scheduler.Status);
			}
			finally
			{
				foreach (string log in Directory.GetFiles(Global.Options.StartupPath, "Log_*_" + ip + ".txt")) File.Delete(log);
			}
		}

		[Test]
		public void DisposingTheSchedulerStopsItsScheduleLoop()
		{
			AddProject();
			string ip = FreeServerIP();
			HostService(ServerAddress(ip));
			Off(() => ConnectionPool.TryAddConnection(ip, "client"));
			// A single queued simulation of this project keeps the schedule loop busy when Dispose
			// is called.
			SimulationDescription simulation = new SimulationDescription { SimulationID = 1, InputSimulationID = 1, ProjectDirectory = dir, FileName = Path.GetFileName(projectDb) };
			AutoScheduler scheduler = new AutoScheduler(new System.Collections.Generic.List<SimulationDescription> { simulation });
			scheduler.Run();
			try
			{
				Off(scheduler.Dispose);
				// The schedule thread is expected to be finished as soon as Dispose returns.
				Assert.IsFalse(((Thread)typeof(AutoScheduler).GetField("ScheduleThread", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(scheduler)).IsAlive);
			}
			finally
			{
				foreach (string log in Directory.GetFiles(Global.Options.StartupPath, "Log_*_" + ip + ".txt")) File.Delete(log);
			}
		}

		/// <summary>The log as written so far ("" while its writer holds it open).</summary>
		private static string Text(string log)
		{
			// An IOException while the log is open elsewhere gives "", and "\r" is removed so
			// callers can split lines on "\n" alone.
			try
			{
				return File.ReadAllText(log).Replace("\r", "");
			}
			catch (IOException)
			{
				return "";
			}
		}
	}
}
