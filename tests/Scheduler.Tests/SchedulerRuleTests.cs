// The rules the scheduler's jobs rest on: only queued simulations run, a requeued one runs again into a new results DB, an event disturbs only its classifier set's stands, a rerun is asked first.
using System.Data;
using System.IO;
using System.Windows.Forms;
using NUnit.Framework;

namespace Scheduler.Tests
{
	[TestFixture]
	public class SchedulerRuleTests : SchedulerFixture
	{
		[Test]
		public void ASimulationThatIsNotQueuedDoesNotRun()
		{
			// Setting RowId to 1 gives Id 2, so Run targets Simulation B, which is not queued. Run
			// returns null and leaves B's archive row as it was, with Status 0 and ResultsDBName
			// B.mdb. No Makelist folder is created under workDir.
			Simulation simulation = new Simulation(workDir);
			simulation.RowId = 1;
			Assert.AreEqual(2, simulation.Id);
			Assert.IsNull(simulation.Run(simulation.Id));
			DataRow sim = Query(archiveDb, "SELECT Status, ResultsDBName FROM tblSimulation WHERE SimulationID = 2").Rows[0];
			Assert.AreEqual(0, sim["Status"]);
			Assert.AreEqual("B.mdb", sim["ResultsDBName"]);
			Assert.IsFalse(Directory.Exists(Path.Combine(workDir, "Makelist")), "no stage started");
		}

		[Test]
		public void ARequeuedSimulationRunsAgainIntoANewResultsDb()
		{
			frmRunScheduler form = OpenScheduler();
			ListBox available = Find<ListBox>(form, "availableSimulationListBox");
			// Answering stays on through both runs, so every prompt in either pass is answered.
			AnswerMessageBoxes();
			// The first pass runs A and then requeues it through the unqueued view. The second
			// pass runs A again and leaves the loop right after runButton.
			for (int run = 0; run < 2; run++)
			{
				available.ClearSelected();
				available.SelectedIndex = 0;
				Click(form, "addButton");
				Click(form, "runButton");
				if (run == 1) break;
				Find<CheckBox>(form, "displayUnqueuedSimulationsCheckbox").Checked = true;
				Application.DoEvents();
				available.ClearSelected();
				available.SelectedIndex = 0;
				Click(form, "resetChosenStatusButton");
				Find<CheckBox>(form, "displayUnqueuedSimulationsCheckbox").Checked = false;
				Application.DoEvents();
			}
			StopAnswering();
			DataRow sim = Query(archiveDb, "SELECT Status, ResultsDBName FROM tblSimulation WHERE SimulationID = 1").Rows[0];
			Assert.AreEqual(0, sim["Status"], string.Join("\n", Messages));
			// The second run writes to a new results DB whose name carries a 1_ prefix. The first
			// run's file is left in place.
			Assert.AreEqual("1_Simulation A.mdb", sim["ResultsDBName"]);
			Assert.IsTrue(File.Exists(Path.Combine(dir, "Simulation A Results", "Simulation A.mdb")), "the first run's results stay");
		}

		[Test]
		public void AnEventDisturbsOnlyTheStandsOfItsClassifierSet()
		{
			// Making inventory row 4 older matters because the harvest should pass over that older
			// Aspen stand; only the Spruce,Good set may show disturbed area.
			Execute(projectDb, "UPDATE tblInventory SET Age = 40 WHERE InventoryID = 4");
			frmRunScheduler form = OpenScheduler();
			Find<ListBox>(form, "availableSimulationListBox").SelectedIndex = 0;
			Click(form, "addButton");
			AnswerMessageBoxes();
			Click(form, "runButton");
			StopAnswering();
			DataRow sim = Query(archiveDb, "SELECT ResultsDBPath, ResultsDBName FROM tblSimulation WHERE SimulationID = 1").Rows[0];
			DataTable disturbed = Query(Path.Combine((string)sim[0], (string)sim[1]), "SELECT c.Name, Sum(d.DistArea) FROM tblDistIndicators d INNER JOIN tblUserDefdClassSets c ON d.UserDefdClassSetID = c.UserDefdClassSetID GROUP BY c.Name");
			Assert.AreEqual(1, disturbed.Rows.Count, "the harvest of the Spruce,Good set leaves the older Aspen stand");
			Assert.AreEqual("Spruce,Good", disturbed.Rows[0][0]);
			// The Spruce,Good set's disturbed area sums to 30.
			Assert.AreEqual(30.0, (double)disturbed.Rows[0][1], 0.01);
		}

		[Test]
		public void RunningAProcessedSimulationAsksFirstAndNoRunsNothing()
		{
			frmRunScheduler form = OpenScheduler();
			Find<CheckBox>(form, "displayUnqueuedSimulationsCheckbox").Checked = true;
			Application.DoEvents();
			ListBox available = Find<ListBox>(form, "availableSimulationListBox");
			available.ClearSelected();
			available.SelectedIndex = 1;
			AnswerMessageBoxes();
			Click(form, "addButton");
			StopAnswering();
			// The warning raised when adding B is cleared here, so only the prompts from runButton
			// are counted.
			Messages.Clear();
			// Answering No to the rerun question cancels the run. B stays chosen, its Status stays
			// 0, and no Makelist folder is created.
			AnswerMessageBoxes(DialogResult.No);
			Click(form, "runButton");
			StopAnswering();
			Assert.AreEqual(1, Messages.Count, "the rerun question");
			CollectionAssert.AreEqual(new[] { "Simulation B (2)" }, Items(Find<ListBox>(form, "chosenSimulationListBox")), "still chosen");
			Assert.AreEqual(0, Query(archiveDb, "SELECT Status FROM tblSimulation WHERE SimulationID = 2").Rows[0][0]);
			Assert.IsFalse(Directory.Exists(Path.Combine(workDir, "Makelist")));
		}

		[Test]
		public void AMonteCarloRunClearsTheSummaryResultsBesideTheProject()
		{
			// The report type is set on the Options instance before the form opens.
			Global.Options.getInstance().ReportType = (int)Global.Options.ProjectTypes.FullAnalysisMonteCarlo;
			string summary = Path.Combine(dir, "Results", "old.sum");
			Directory.CreateDirectory(Path.GetDirectoryName(summary));
			// An empty summary file is placed under dir/Results, and the Monte Carlo run is
			// expected to delete it.
			File.WriteAllText(summary, "");
			frmRunScheduler form = OpenScheduler();
			Find<ListBox>(form, "availableSimulationListBox").SelectedIndex = 0;
			Click(form, "addButton");
			AnswerMessageBoxes();
			Click(form, "runButton");
			StopAnswering();
			Assert.IsFalse(File.Exists(summary), string.Join("\n", Messages));
		}
	}
}
