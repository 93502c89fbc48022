// Archive index jobs through 002's own controllers on a copy of the shipped ArchiveIndex_Beta_Install.mdb.
using System;
using System.Data;
using System.Data.OleDb;
using System.IO;
using ArchiveIndexDataset;
using NUnit.Framework;

namespace Archive.Tests
{
	/// <summary>
	/// Runs archive index jobs against a private copy of the shipped archive index database,
	/// through the same controllers and Utilities calls the toolbox uses. The one-time setup points
	/// the shared Global.Options instance at the copy and refreshes. The teardown rolls back,
	/// refreshes, closes the connection, restores the old location and deletes the copy. Every test
	/// shares that one copy, so records accumulate across tests and each test names its own.
	/// AddProjectRecords builds each simulation chain; checks then read back through controller
	/// tables or SQL via Row.
	/// </summary>
	[TestFixture]
	public class ArchiveIndexTests
	{
		/// <summary>
		/// oldPath and oldFile keep the options' archive index location so the teardown can put it
		/// back; dbDir is the temporary folder holding the copy.
		/// </summary>
		private string dbDir, oldPath, oldFile;
		/// <summary>
		/// Tests store this date as a zero date and expect ConvertZeroDateTimesToNull to turn it
		/// into null.
		/// </summary>
		private static readonly DateTime ZeroDate = new DateTime(2001, 1, 1);

		[OneTimeSetUp]
		public void CopyArchiveIndex()
		{
			Global.Options options = Global.Options.getInstance("", true);
			oldPath = options.ArchiveIndexDbPath;
			oldFile = options.ArchiveIndexDbFileName;
			// A GUID in the folder name keeps concurrent or leftover runs from sharing a copy.
			dbDir = Path.Combine(Path.GetTempPath(), "aitest" + Guid.NewGuid().ToString("N"));
			Directory.CreateDirectory(dbDir);
			File.Copy(Path.Combine(oldPath, oldFile), Path.Combine(dbDir, "Archive.mdb"));
			options.ArchiveIndexDbPath = dbDir;
			options.ArchiveIndexDbFileName = "Archive.mdb";
			// Called after the path change, so the refresh happens with the copy as the configured
			// database.
			Utilities.DoRefreshAll();
		}

		[OneTimeTearDown]
		public void DropCopy()
		{
			// The connection is closed before the folder, which holds the open .mdb, is deleted.
			Utilities.RollbackTransaction();
			Utilities.DoRefreshAll();
			Utilities.EnsureConnectionIsClosed();
			Global.Options options = Global.Options.getInstance("", true);
			options.ArchiveIndexDbPath = oldPath;
			options.ArchiveIndexDbFileName = oldFile;
			Directory.Delete(dbDir, true);
		}

		// A project's default stand initialization, run and simulation records, as frmAddNewData adds them.
		private int AddProjectRecords(string name, int status, DateTime date)
		{
			// AddRow fills the input DB and stand initialization IDs through ref, while the run
			// and simulation IDs are taken from GetNextIndex first.
			int inputDbId = 0, standInitId = 0, simulationId = 0;
			Assert.IsTrue(InputDBForm.AddRow(ref inputDbId, name + ".mdb", "", "/projects/" + name, 1));
			Assert.IsTrue(StandInitController.AddRow(ref standInitId, name + " stand init", "", "tester", status, date, date, 1, inputDbId, 1, 1));
			int cbmRunId = Utilities.GetNextIndex(CbmRunController.Table);
			Assert.IsTrue(CbmRunController.AddRow(ref cbmRunId, name + " run", "", "tester", 1, inputDbId, status, 1, 1, date, date));
			simulationId = Utilities.GetNextIndex(SimulationController.Table);
			// The boolean after the two numeric arguments follows status: true only for status 0.
			Assert.IsTrue(SimulationController.AddRow(ref simulationId, name + " simulation", "", "tester", standInitId, cbmRunId, inputDbId, 1,
				" ", " ", " ", " ", 1, 4, status == 0, false, false, date, date, status, 1));
			return simulationId;
		}

		/// <summary>
		/// Rows[0] throws when the query returns nothing, so a missing record fails the test here.
		/// </summary>
		private static DataRow Row(string sql)
		{
			return Utilities.ExecuteQuery(sql).Rows[0];
		}

		[Test]
		public void AddedRecordsAreSavedAndJoinedForTheScheduler()
		{
			int simulationId = AddProjectRecords("Forest", 2, DateTime.Today);

			Utilities.DoRefreshAll();
			SimulationData.tblSimulationRow saved = SimulationController.Table.FindBySimulationID(simulationId);
			Assert.AreEqual("Forest simulation", saved.Name);
			Assert.IsNotNull(CbmRunController.Table.FindByCBMRunID(saved.CBMRunID));

			SimulationJoinController.LoadDataSet();
			SimulationJoinData.qrySimulationJoinRow joined = (SimulationJoinData.qrySimulationJoinRow)SimulationJoinController.Table.Select("SimulationID = " + simulationId)[0];
			Assert.AreEqual("Forest run", joined.CBMRunName);
			Assert.AreEqual("Forest stand init", joined.StandInitializationName);
			// The joined input DB path is the stored path, a backslash, then the file name:
			// "/projects/Forest" + "\\" + "Forest.mdb".
			Assert.AreEqual("/projects/Forest\\Forest.mdb", joined.InputDB);
			CbmRunJoinController.LoadDataSet();
			Assert.AreEqual("Admin\\Executables\\CBM.exe", CbmRunJoinController.GetCbm(saved.CBMRunID));
		}

		[Test]
		public void ResetSimulationStatusQueuesTheSimulationAndItsStagesAgain()
		{
			// Two finished simulations; only the first is reset, and the second shows the reset
			// touches no other simulation.
			int done = AddProjectRecords("Done", 0, DateTime.Today);
			int other = AddProjectRecords("Other", 0, DateTime.Today);
			using (OleDbConnection connection = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + Path.Combine(dbDir, "Archive.mdb")))
			{
				connection.Open();
				// A processed-SPU row is written straight to the copy so the reset has one to
				// remove.
				OleDbCommand command = new OleDbCommand("INSERT INTO tblProcessedSPU (SimulationID, SPUID, Processed) VALUES (?, 1, True)", connection);
				command.Parameters.AddWithValue("SimulationID", done);
				command.ExecuteNonQuery();
			}

			Utilities.ResetSimulationStatus(done);

			DataRow simulation = Row("SELECT * FROM tblSimulation WHERE SimulationID = " + done);
			// After the reset the simulation, its run and its stand initialization are all
			// expected at status 2, with StartedAt cleared and AllSPUsProcessed false.
			Assert.AreEqual(2, Convert.ToInt32(simulation["Status"]));
			Assert.AreEqual(DBNull.Value, simulation["StartedAt"]);
			Assert.IsFalse(Convert.ToBoolean(simulation["AllSPUsProcessed"]));
			Assert.AreEqual(2, Convert.ToInt32(Row("SELECT Status FROM tblCBMRun WHERE CBMRunID = " + simulation["CBMRunID"])[0]));
			Assert.AreEqual(2, Convert.ToInt32(Row("SELECT Status FROM tblStandInitialization WHERE StandInitializationID = " + simulation["StandInitializationID"])[0]));
			Assert.AreEqual(0, Utilities.ExecuteQuery("SELECT * FROM tblProcessedSPU WHERE SimulationID = " + done).Rows.Count);
			Assert.AreEqual(0, Convert.ToInt32(Row("SELECT Status FROM tblSimulation WHERE SimulationID = " + other)[0]));
		}

		[Test]
		public void ATableHoldingOnlyTheEmptyDatabasePlaceholderStartsAtKeyOne()
		{
			// An in-memory table holding only the -9999 row; both index helpers are expected to
			// skip it and return 1.
			DataTable table = new DataTable("tblCBMRun");
			table.Columns.Add("CBMRunID", typeof(int));
			table.PrimaryKey = new DataColumn[] { table.Columns[0] };
			table.Rows.Add(-9999);
			Assert.AreEqual(1, Utilities.GetNextIndex(table));
			Assert.AreEqual(1, Utilities.GetFirstIndex(table));
		}

		[Test]
		public void ZeroDatesBecomeNullOnlyWhenTheTransactionCommits()
		{
			int simulationId = AddProjectRecords("Dates", 2, ZeroDate);
			DataTable standInits = StandInitController.Table;
			string startedAt = "SELECT StartedAt FROM tblStandInitialization WHERE StandInitializationID = " + SimulationController.Table.FindBySimulationID(simulationId).StandInitializationID;

			// The delegate converts and then throws; with true the wrapper is expected to pass the
			// exception on, and the stored date stays ZeroDate because nothing was committed.
			Assert.Throws<ApplicationException>(() => Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(delegate
			{
				Utilities.ConvertZeroDateTimesToNull(standInits);
				throw new ApplicationException("step failed");
			}), true));
			Assert.AreEqual(ZeroDate, Convert.ToDateTime(Row(startedAt)[0]));

			// This run finishes, so the commit stores the null that the next line reads back.
			Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(delegate { Utilities.ConvertZeroDateTimesToNull(standInits); }), true);
			Assert.AreEqual(DBNull.Value, Row(startedAt)[0]);
		}
	}
}
