// The results loader console loads a simulation's engine output (from the engine's run folder) into a fresh results DB.
using System.Diagnostics;
using System.IO;
using NUnit.Framework;

namespace Scheduler.Tests
{
	/// <summary>
	/// The fixture gives each test a fresh project and archive, with simulation 1 queued, and a
	/// working folder. Loader.Main reads the simulation from that archive.
	/// </summary>
	[TestFixture]
	public class ResultsLoaderTests : SchedulerFixture
	{
		/// <summary>The engine's run folder as the scheduler prepares it, run by the engine the archive names.</summary>
		private string RunEngine()
		{
			// The run folder sits under the scheduler working folder, where the loader reads the
			// engine's output.
			string run = Path.Combine(workDir, "CBMRun");
			Directory.CreateDirectory(Path.Combine(run, "input"));
			// Input, temp and output folders are listed relative to the run folder, one per line.
			File.WriteAllText(Path.Combine(run, "paths.inf"), ".\\input\\\r\n.\\temp\\\r\n.\\output\\\r\n");
			File.WriteAllText(Path.Combine(run, "input", "model.inf"), "# run\r\n1\r\n1\r\n10\r\n1\r\n");
			File.WriteAllText(Path.Combine(run, "input", "gc.inf"), "1 100 10 1 1 0\r\n0 0\r\n50 100\r\n100 200\r\n1 100 10 2 1 0\r\n0 0\r\n100 0\r\n");
			File.WriteAllText(Path.Combine(run, "input", "svl001.ini"),
				"0 0\n1 100.000 0 1 40 0\n1 1 0 0 40 40 39.803 22.500 2.250 1.125 6.750 6.525 0.653\n2 1 0 0 40 40 0 0 0 0 0 0 0\n" +
				"28.8 0.7 1.4 1.8 2.1 3.6 5.4 10.7 1.1 0.7 0.7 0.4 0.2 0\n2 0 0 0 0 0 0\n\n" +
				"1 50.000 0 1 80 0\n1 1 0 0 80 80 79.605 45.000 4.500 2.250 13.500 13.050 1.305\n2 1 0 0 80 80 0 0 0 0 0 0 0\n" +
				"83.3 2.1 4.1 5.2 6.2 10.3 15.5 31.0 3.1 2.1 2.1 1.0 0.5 0\n-99 0 0 0 0 0 0\n\n");
			// The run folder is the working directory, so paths.inf's relative paths resolve
			// there. The exit code is not checked; the first test checks for ageind.out instead.
			ProcessStartInfo engine = new ProcessStartInfo(Path.Combine(ProgramFolder, "Admin", "Executables", "CBM.exe"));
			engine.WorkingDirectory = run;
			engine.UseShellExecute = false;
			using (Process p = Process.Start(engine)) p.WaitForExit();
			return Path.Combine(run, "output");
		}

		[Test]
		public void LoaderConsoleLoadsTheEngineOutputIntoAFreshResultsDb()
		{
			Assert.IsTrue(File.Exists(Path.Combine(RunEngine(), "ageind.out")));
			string results = Path.Combine(dir, "loaded", "Simulation A.mdb");
			// The arguments are the simulation ID and the results DB path. The tests expect 0 on
			// success and 1 when the loader refuses.
			Assert.AreEqual(0, LoaderCL.Loader.Main(new[] { "1", results }));

			Assert.AreEqual(1, Query(results, "SELECT RunID FROM tblRunID").Rows[0][0]);
			// 150 is the sum of the two stand records' areas in svl001.ini, 100 and 50.
			Assert.AreEqual(150.0, (double)Query(results, "SELECT Sum(Area) FROM tblAgeIndicators WHERE TimeStep = 0").Rows[0][0], 0.001, "the stands' area");
			Assert.AreEqual(11, Query(results, "SELECT DISTINCT TimeStep FROM tblPoolIndicators").Rows.Count, "time steps 0 to 10");
			Assert.AreEqual(1, Query(results, "SELECT v.UserDefdSubclassID FROM tblAgeIndicators a INNER JOIN tblUserDefdClassSetValues v ON a.UserDefdClassSetID = v.UserDefdClassSetID WHERE a.TimeStep = 0 AND a.Area = 50").Rows[0][0], "the classifier value -99 is read as value 1");
			Assert.Greater(Query(results, "SELECT * FROM tblFluxIndicators WHERE GrossGrowth_AG > 0").Rows.Count, 0);
			Assert.AreEqual(6, Query(results, "SELECT * FROM tblDisturbanceGroup WHERE SPUID = 1").Rows.Count, "the project's two disturbance types and -3..0");
		}

		[Test]
		public void ASetAfterOneThatRepeatsAnotherSetsValuesIsStillFoundByItsValues()
		{
			// Set 3 gives classifier 1 value 2 and classifier 2 value 2. Set 4 gives value 2 and
			// value 1. The stand must match set 4 even though set 3 comes first.
			Execute(projectDb, "INSERT INTO tblClassifierSets (ClassifierSetID, HasGrowthCurve, Name) VALUES (3, 0, 'Spruce,Good again')");
			Execute(projectDb, "INSERT INTO tblClassifierSets (ClassifierSetID, HasGrowthCurve, Name) VALUES (4, 0, 'Spruce,?')");
			foreach (int[] v in new[] { new[] { 3, 1, 2 }, new[] { 3, 2, 2 }, new[] { 4, 1, 2 }, new[] { 4, 2, 1 } })
				Execute(projectDb, "INSERT INTO tblClassifierSetValues (ClassifierSetID, ClassifierID, ClassifierValueID) VALUES (?, ?, ?)", v[0], v[1], v[2]);
			RunEngine();
			string results = Path.Combine(dir, "loaded", "Simulation A.mdb");
			Assert.AreEqual(0, LoaderCL.Loader.Main(new[] { "1", results }));

			Assert.AreEqual(4, Query(results, "SELECT UserDefdClassSetID FROM tblAgeIndicators WHERE TimeStep = 0 AND Area = 100").Rows[0][0], "the stand of Spruce and value 1 is in set 4");
		}

		[Test]
		public void LoaderRefusesAnOutputPathItCannotWrite()
		{
			// A file named blocked makes the output's folder impossible to create.
			File.WriteAllText(Path.Combine(dir, "blocked"), "");
			Assert.AreEqual(1, LoaderCL.Loader.Main(new[] { "1", Path.Combine(dir, "blocked", "x.mdb") }));
		}

		[Test]
		public void LoaderRefusesASimulationIdTheArchiveDoesNotHold()
		{
			// Only IDs 1 and 2 are registered, and no output path is given.
			Assert.AreEqual(1, LoaderCL.Loader.Main(new[] { "999" }));
		}
	}
}
