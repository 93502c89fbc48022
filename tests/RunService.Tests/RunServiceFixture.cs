// Each test runs on a project of its own (a copy of the shipped input DB template with the input writers' test project and this suite's inventory) beside
// a copy of the shipped archive DB, the client archive; the service, where a test needs one, is hosted in this process on loopback.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.OleDb;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.ServiceModel;
using System.Threading;
using System.Windows.Forms;
using CBMRunClient;
using NUnit.Framework;

namespace RunService.Tests
{
	public abstract class RunServiceFixture
	{
		public const string ServicePath = "/Design_Time_Addresses/CBMRunService/Service1/";
		protected string dir, projectDb, archiveDb;
		private string startDirectory;
		private readonly List<ServiceHost> hosts = new List<ServiceHost>();
		internal static string workDir;
		private static Global.Options toolboxOptions;
		private static readonly FieldInfo currentOptions = typeof(Global.Options).GetField("_instance", BindingFlags.NonPublic | BindingFlags.Static);

		[SetUp]
		public void OpenProject()
		{
			if (toolboxOptions == null) toolboxOptions = Global.Options.getInstance("", true);
			// One working folder for the whole run: the service's runner keeps the folders it was made with.
			if (workDir == null) workDir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "rswork" + Guid.NewGuid().ToString("N"))).FullName;
			startDirectory = Directory.GetCurrentDirectory();
			dir = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "rstest" + Guid.NewGuid().ToString("N"))).FullName;
			projectDb = Path.Combine(dir, "Project.mdb");
			archiveDb = Path.Combine(dir, SimulationManager.aidbname);
			string dbs = Path.Combine(Global.Options.StartupPath, "Admin", "DBs");
			File.Copy(Path.Combine(dbs, "InputDB_Template.mdb"), projectDb);
			File.Copy(Path.Combine(dbs, "ArchiveIndex_Beta_Install.mdb"), archiveDb);
			foreach (string script in new[] { "Project.sql", "Inventory.sql" })
			{
				using (StreamReader sql = new StreamReader(typeof(RunServiceFixture).Assembly.GetManifestResourceStream(script)))
				{
					foreach (string line in sql.ReadToEnd().Split('\n'))
					{
						if (line.Trim().Length > 0 && !line.StartsWith("--")) Execute(projectDb, line);
					}
				}
			}
			Global.Options options = Global.Options.getInstance(Path.Combine(dir, "Client.cbmproj"), true);
			options.ArchiveIndexDbPath = dir + Path.DirectorySeparatorChar;
			options.ArchiveIndexDbFileName = SimulationManager.aidbname;
			options.SimulationSchedulerWorkingDirectory = workDir + Path.DirectorySeparatorChar;
			SimulationManager.AIDBPath = archiveDb;
			RefreshAll();
		}

		/// <summary>The project's simulations in the client archive, as the client window's Add Project puts them there.</summary>
		protected void AddProject()
		{
			new SimulationManager().AddProject(projectDb);
		}

		protected static string ServerAddress(string ip)
		{
			return "http://" + ip + ":8731" + ServicePath;
		}

		[TearDown]
		public void CloseProject()
		{
			// The servers are released off this thread (see Off) before the client window's FormClosed releases what is left.
			Off(ConnectionPool.Clear);
			foreach (Form f in new ArrayList(Application.OpenForms)) f.Close();
			foreach (Form f in new ArrayList(Application.OpenForms)) f.Dispose();
			foreach (ServiceHost host in hosts) host.Abort();
			hosts.Clear();
			Directory.SetCurrentDirectory(startDirectory);
			GeneratedDataset.Utilities.EnsureConnectionIsClosed();
			ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed();
			currentOptions.SetValue(null, toolboxOptions);
			foreach (string d in new[] { dir, SimulationManager.ConvertToRemotePath(dir) })
			{
				try { Directory.Delete(d, true); } catch { }
			}
		}

		protected static void RefreshAll()
		{
			GeneratedDataset.RefreshAll.DoRefreshAll();
			ArchiveIndexDataset.Utilities.DoRefreshAll();
		}

		/// <summary>Hosts the run service in this process at the address, bound to that loopback address alone.</summary>
		protected string HostService(string address)
		{
			BasicHttpBinding binding = new BasicHttpBinding("WSHttpBinding_IService1");
			binding.HostNameComparisonMode = HostNameComparisonMode.Exact;
			ServiceHost host = new ServiceHost(typeof(CBMRunService.Service1), new Uri(address));
			host.AddServiceEndpoint(typeof(CBMRunService.IService1), binding, "");
			// Opened on a thread of its own, as the service's console opens it on its main thread: Mono's host leaves an ambient
			// transaction on the opening thread (which SQLite connections would then enlist in) and dispatches to its window context.
			Exception error = null;
			Thread opening = new Thread(() => { try { host.Open(); } catch (Exception e) { error = e; } });
			opening.Start();
			opening.Join();
			if (error != null) throw error;
			hosts.Add(host);
			return address;
		}

		/// <summary>A loopback address whose port 8731 (the one the client's connections use) is free.</summary>
		protected static string FreeServerIP()
		{
			Random random = new Random();
			for (int i = 0; i < 50; i++)
			{
				string ip = "127.0.0." + random.Next(2, 255);
				TcpListener probe = new TcpListener(IPAddress.Parse(ip), 8731);
				try
				{
					probe.Start();
					probe.Stop();
					return ip;
				}
				catch (SocketException)
				{
				}
			}
			throw new InvalidOperationException("no loopback address with port 8731 free");
		}

		public static string FreeAddress()
		{
			TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
			probe.Start();
			int port = ((IPEndPoint)probe.LocalEndpoint).Port;
			probe.Stop();
			return "http://127.0.0.1:" + port + ServicePath;
		}

		/// <summary>Calls the service off the test's thread, as the client's own workers do (a call from a thread with a window context can wait forever on Mono).</summary>
		public static T Off<T>(Func<T> call)
		{
			return System.Threading.Tasks.Task.Run(call).Result;
		}

		public static void Off(Action call)
		{
			System.Threading.Tasks.Task.Run(call).Wait();
		}

		public static Connection Connect(string address)
		{
			Connection connection = new Connection("127.0.0.1");
			connection.client = new CBMRunClient.ServiceReference1.Service1Client("WSHttpBinding_IService1", address);
			return connection;
		}

		public static void Execute(string file, string sql, params object[] values)
		{
			using (OleDbConnection cn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + file))
			{
				cn.Open();
				using (OleDbCommand cmd = new OleDbCommand(sql, cn))
				{
					foreach (object v in values) cmd.Parameters.AddWithValue("?", v);
					cmd.ExecuteNonQuery();
				}
			}
		}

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

		/// <summary>Opens the run client window as its Main does.</summary>
		protected static FormRunClient OpenClient()
		{
			FormRunClient form = new FormRunClient();
			form.Show();
			Application.DoEvents();
			return form;
		}

		protected static T Find<T>(Control parent, string name) where T : Control
		{
			return (T)parent.Controls.Find(name, true)[0];
		}

		protected static void Click(Control parent, string name)
		{
			Find<Button>(parent, name).PerformClick();
			Application.DoEvents();
		}

		protected static DataGridViewRow GridRow(FormRunClient form, int simulationID)
		{
			return Find<DataGridView>(form, "dataGridViewSimulations").Rows.Cast<DataGridViewRow>().First(r => Convert.ToInt32(r.Cells["SimulationID"].Value) == simulationID);
		}

		/// <summary>Keeps the windows going until the condition holds; false after the time limit.</summary>
		protected static bool Wait(Func<bool> condition, int seconds)
		{
			DateTime end = DateTime.Now.AddSeconds(seconds);
			while (!condition())
			{
				if (DateTime.Now > end) return false;
				Application.DoEvents();
				Thread.Sleep(20);
			}
			return true;
		}

		/// <summary>Runs the steps, one per timer tick and each once its condition holds, while a modal dialog of the window is open.</summary>
		protected static System.Windows.Forms.Timer Steps(params KeyValuePair<Func<bool>, Action>[] steps)
		{
			int next = 0;
			System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();
			timer.Interval = 100;
			timer.Tick += delegate
			{
				if (next < steps.Length && steps[next].Key())
				{
					steps[next++].Value();
				}
			};
			timer.Start();
			return timer;
		}

		protected static KeyValuePair<Func<bool>, Action> Step(Func<bool> when, Action what)
		{
			return new KeyValuePair<Func<bool>, Action>(when, what);
		}

		protected static SimulationManager Manager(FormRunClient form)
		{
			return (SimulationManager)typeof(FormRunClient).GetField("manager", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
		}

		protected static string[] Items(ListBox list)
		{
			return list.Items.Cast<object>().Select(o => o.ToString()).ToArray();
		}

		protected static bool Finished(ProgressView view)
		{
			return view.Controls.OfType<GroupBox>().All(box => box.Controls[0].Text == "Finished");
		}

		protected static string[] Reports(ProgressView view)
		{
			return view.Controls.OfType<GroupBox>().SelectMany(box => Items(box.Controls.OfType<ListBox>().Single())).ToArray();
		}

		protected static IEnumerable<Control> AllControls(Control c)
		{
			foreach (Control child in c.Controls)
			{
				yield return child;
				foreach (Control grandchild in AllControls(child)) yield return grandchild;
			}
		}
	}

	[SetUpFixture]
	public class WorkingFolder
	{
		[OneTimeTearDown]
		public void Delete()
		{
			if (RunServiceFixture.workDir != null) Directory.Delete(RunServiceFixture.workDir, true);
		}
	}
}
