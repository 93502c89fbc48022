// The run service started as its console program does (CBMRunService.exe with its App.config, here on a free loopback port), reached through the client's proxy.
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;
using System.Threading;
using CBMRunClient;
using NUnit.Framework;

namespace RunService.Tests
{
	/// <summary>
	/// One service process serves every test in this fixture, so server-side state such as the lock
	/// carries over from one test to the next.
	/// </summary>
	[TestFixture]
	public class ServiceProcessTests
	{
		private Process service;
		private string folder, address;
		/// <summary>
		/// Filled by the process's output reader on another thread, and read by the lock timeout
		/// test, so every access takes a lock on the builder itself.
		/// </summary>
		private readonly StringBuilder output = new StringBuilder();

		[OneTimeSetUp]
		public void StartService()
		{
			folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "rssvc" + Guid.NewGuid().ToString("N"))).FullName;
			// FreeAddress finds the port by binding a loopback listener to port 0 and releasing it
			// at once.
			address = RunServiceFixture.FreeAddress();
			string program = Path.Combine(Global.Options.StartupPath, "CBMRunService.exe");
			File.Copy(program, Path.Combine(folder, "CBMRunService.exe"));
			File.WriteAllText(Path.Combine(folder, "CBMRunService.exe.config"), File.ReadAllText(program + ".config").Replace("http://127.0.0.1:8731" + RunServiceFixture.ServicePath, address));
			ProcessStartInfo start = new ProcessStartInfo("mono", "\"" + Path.Combine(folder, "CBMRunService.exe") + "\"");
			start.UseShellExecute = false;
			start.RedirectStandardOutput = true;
			// Only the executable is copied, so MONO_PATH points the runtime at the program folder
			// to find its assemblies.
			start.EnvironmentVariables["MONO_PATH"] = Global.Options.StartupPath;
			service = Process.Start(start);
			// The handler is attached before BeginOutputReadLine so no line is lost. At end of
			// stream e.Data is null, which appends an empty line.
			service.OutputDataReceived += (sender, e) => { lock (output) output.AppendLine(e.Data); };
			service.BeginOutputReadLine();
			// Polls every 200 ms. The assertion fails straight away if the process exits, and
			// otherwise after 30 s.
			DateTime end = DateTime.Now.AddSeconds(30);
			while (!Connected())
			{
				Assert.IsTrue(DateTime.Now < end && !service.HasExited, "the service did not start");
				Thread.Sleep(200);
			}
		}

		[OneTimeTearDown]
		public void StopService()
		{
			if (!service.HasExited) service.Kill();
			// Waiting for exit lets the process release its files before the folder is deleted.
			// Errors from the delete are ignored.
			service.WaitForExit();
			try { Directory.Delete(folder, true); } catch { }
		}

		/// <summary>
		/// A CommunicationException means nothing is answering yet. Any other exception propagates
		/// and fails the set-up.
		/// </summary>
		private bool Connected()
		{
			try
			{
				return Client().CheckConnection();
			}
			catch (System.ServiceModel.CommunicationException)
			{
				return false;
			}
		}

		/// <summary>
		/// Each call builds a new proxy, which lets the lock tests act as separate clients.
		/// </summary>
		private CBMRunClient.ServiceReference1.Service1Client Client()
		{
			return RunServiceFixture.Connect(address).client;
		}

		[Test]
		public void FilesSentCopiedMeasuredAndDeletedOnTheServer()
		{
			string local = Directory.CreateDirectory(Path.Combine(folder, "client")).FullName;
			string remote = Path.Combine(folder, "server", "project");
			// Seeded random bytes make any mismatch reproducible.
			byte[] data = new byte[2500000];
			new Random(7).NextBytes(data);
			File.WriteAllBytes(Path.Combine(local, "Project.mdb"), data);
			ClientConnection connection = new ClientConnection(RunServiceFixture.Connect(address));
			connection.SendFile(Path.Combine(local, "Project.mdb"), Path.Combine(remote, "Project.mdb"));
			// The second send goes to the same path. Had it appended, the file would be 5,000,000
			// bytes and the comparison would fail.
			connection.SendFile(Path.Combine(local, "Project.mdb"), Path.Combine(remote, "Project.mdb"));
			Assert.AreEqual(data, File.ReadAllBytes(Path.Combine(remote, "Project.mdb")), "sent in three parts, and a second send replaces the file");

			// The nested CBMRun folder shows that CopyDirectory recurses.
			Directory.CreateDirectory(Path.Combine(remote, "1", "CBMRun"));
			File.WriteAllText(Path.Combine(remote, "1", "log.txt"), "done");
			File.WriteAllText(Path.Combine(remote, "1", "CBMRun", "indicate.inf"), "0");
			connection.CopyDirectory(Path.Combine(remote, "1"), Path.Combine(local, "1"));
			Assert.AreEqual("done", File.ReadAllText(Path.Combine(local, "1", "log.txt")));
			Assert.AreEqual("0", File.ReadAllText(Path.Combine(local, "1", "CBMRun", "indicate.inf")));

			// These calls go straight to the proxy, not through ClientConnection.
			Assert.AreEqual(data.Length, Client().GetFileLength(Path.Combine(remote, "Project.mdb")));
			Client().DeleteFile(Path.Combine(remote, "Project.mdb"));
			Assert.IsFalse(Client().FileExists(Path.Combine(remote, "Project.mdb")));
		}

		[Test]
		public void SendDirectoryWritesTheFolderUnderTheRemoteName()
		{
			string local = Path.Combine(folder, "client", "2");
			string remote = Path.Combine(folder, "server", "project", "2");
			Directory.CreateDirectory(Path.Combine(local, "Makelist", "output"));
			File.WriteAllText(Path.Combine(local, "log.txt"), "run log");
			File.WriteAllText(Path.Combine(local, "Makelist", "output", "svl001.dat"), "stands");
			new ClientConnection(RunServiceFixture.Connect(address)).SendDirectory(local, remote);
			Assert.AreEqual("stands", File.ReadAllText(Path.Combine(remote, "Makelist", "output", "svl001.dat")));
			Assert.AreEqual("stands", File.ReadAllText(Path.Combine(local, "Makelist", "output", "svl001.dat")), "the client keeps its own");
			Assert.IsFalse(File.Exists(Path.Combine(remote, "log.txt")), "the log is not sent");
		}

		[Test]
		public void ALockIsSeenByOtherClientsUntilItsOwnerUnlocks()
		{
			// The other client sees the owner's name. An empty string means no lock.
			CBMRunClient.ServiceReference1.Service1Client owner = Client(), other = Client();
			Assert.AreEqual("", other.CheckLockStatus());
			owner.Lock("client A");
			Assert.AreEqual("client A", other.CheckLockStatus());
			owner.ResetLockTimer();
			Assert.AreEqual("client A", other.CheckLockStatus());
			owner.Unlock();
			Assert.AreEqual("", other.CheckLockStatus());
		}

		[Test]
		public void LockKeptByItsTimerResetsAndFreedWithout()
		{
			CBMRunClient.ServiceReference1.Service1Client owner = Client();
			owner.Lock("client A");
			try
			{
				// Twelve resets one second apart hold the lock past its timeout. After that there
				// are no resets, and the status is polled every 500 ms for up to 30 s.
				for (int i = 0; i < 12; i++)
				{
					Thread.Sleep(1000);
					owner.ResetLockTimer();
				}
				Assert.AreEqual("client A", owner.CheckLockStatus(), "reset every second for 12 s");
				DateTime locked = DateTime.Now;
				while (owner.CheckLockStatus() != "" && DateTime.Now < locked.AddSeconds(30)) Thread.Sleep(500);
				Assert.AreEqual("", owner.CheckLockStatus());
				// The time is counted from the last reset, so this sets a lower bound on the
				// timeout.
				Assert.Greater((DateTime.Now - locked).TotalSeconds, 5, "not before its timeout");
				lock (output) StringAssert.Contains("lock timed out", output.ToString());
			}
			finally
			{
				// Unlocking in finally stops a failed assertion from leaving the lock held for
				// later tests on the shared service.
				owner.Unlock();
			}
		}
	}
}
