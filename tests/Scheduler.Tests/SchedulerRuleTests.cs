// The rules the scheduler's jobs rest on: only queued simulations run, a rerun is asked first, the results DB never overwrites an earlier one.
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
			Messages.Clear();
			AnswerMessageBoxes(DialogResult.No);
			Click(form, "runButton");
			StopAnswering();
			Assert.AreEqual(1, Messages.Count, "the rerun question");
			CollectionAssert.AreEqual(new[] { "Simulation B (2)" }, Items(Find<ListBox>(form, "chosenSimulationListBox")), "still chosen");
			Assert.AreEqual(0, Query(archiveDb, "SELECT Status FROM tblSimulation WHERE SimulationID = 2").Rows[0][0]);
			Assert.IsFalse(Directory.Exists(Path.Combine(workDir, "Makelist")));
		}
	}
}
