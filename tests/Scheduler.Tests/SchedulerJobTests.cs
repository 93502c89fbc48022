// The run queue, the run and the requeue through the Simulation Scheduler window as Tools › Simulation Scheduler opens it.
using System.Data;
using System.IO;
using System.Windows.Forms;
using NUnit.Framework;

namespace Scheduler.Tests
{
	/// <summary>
	/// The assertions expect Simulation A (ID 1) in the default list and Simulation B (ID 2) only
	/// when unqueued simulations are shown, with each item shown as its name and then its ID in
	/// brackets.
	/// </summary>
	[TestFixture]
	public class SchedulerJobTests : SchedulerFixture
	{
		[Test]
		public void QueueListsQueuedSimulationsChoosesAndOrdersThem()
		{
			frmRunScheduler form = OpenScheduler();
			ListBox available = Find<ListBox>(form, "availableSimulationListBox");
			ListBox chosen = Find<ListBox>(form, "chosenSimulationListBox");
			CollectionAssert.AreEqual(new[] { "Simulation A (1)" }, Items(available));
			// When the form opens, editName already holds the name of the simulation listed first.
			Assert.AreEqual("Simulation A", Find<TextBox>(form, "editName").Text);

			// Application.DoEvents lets pending window messages be handled before the list is read
			// again.
			Find<CheckBox>(form, "displayUnqueuedSimulationsCheckbox").Checked = true;
			Application.DoEvents();
			CollectionAssert.AreEqual(new[] { "Simulation A (1)", "Simulation B (2)" }, Items(available));

			// Adding B, which is not queued, raises one message box, and it must be answered or
			// the modal box would halt the test. Messages is counted only after answering stops.
			AnswerMessageBoxes();
			available.SetSelected(0, true);
			available.SetSelected(1, true);
			// Both selected items move to the chosen list in their listed order. Once any
			// simulation is chosen, runButton is enabled.
			Click(form, "addButton");
			StopAnswering();
			CollectionAssert.AreEqual(new[] { "Simulation A (1)", "Simulation B (2)" }, Items(chosen));
			Assert.IsEmpty(Items(available));
			Assert.AreEqual(1, Messages.Count, "one warning that a chosen simulation is not queued");
			Assert.IsTrue(Find<Button>(form, "runButton").Enabled);

			// Clearing first makes B the only selected item, so editName shows its name and
			// upButton moves just that item.
			chosen.ClearSelected();
			chosen.SelectedIndex = 1;
			Application.DoEvents();
			Assert.AreEqual("Simulation B", Find<TextBox>(form, "editName").Text);
			// upButton moves the selected item up one place, from index 1 to index 0, so B now
			// comes before A.
			Click(form, "upButton");
			CollectionAssert.AreEqual(new[] { "Simulation B (2)", "Simulation A (1)" }, Items(chosen));

			// reloadButton empties the chosen list. Both simulations return to the available list,
			// and B is still listed because the checkbox is still checked.
			Click(form, "reloadButton");
			Assert.IsEmpty(Items(chosen));
			CollectionAssert.AreEqual(new[] { "Simulation A (1)", "Simulation B (2)" }, Items(available));
		}

		[Test]
		public void ResetChosenStatusRequeuesTheSimulationAndClearsItsResults()
		{
			frmRunScheduler form = OpenScheduler();
			// B is at index 1 only while unqueued simulations are shown.
			Find<CheckBox>(form, "displayUnqueuedSimulationsCheckbox").Checked = true;
			Application.DoEvents();
			ListBox available = Find<ListBox>(form, "availableSimulationListBox");
			available.ClearSelected();
			available.SelectedIndex = 1;
			Application.DoEvents();
			Click(form, "resetChosenStatusButton");

			// Resetting sets Status to 2 on B's simulation, stand initialization and CBM run rows
			// in the archive. It also clears StartedAt and CompletedAt, and clears the results DB
			// name and path held in the project DB.
			DataRow sim = Query(archiveDb, "SELECT Status, StartedAt, CompletedAt FROM tblSimulation WHERE SimulationID = 2").Rows[0];
			Assert.AreEqual(2, sim["Status"]);
			Assert.IsTrue(sim.IsNull("StartedAt") && sim.IsNull("CompletedAt"), "started {0}, completed {1}", sim["StartedAt"], sim["CompletedAt"]);
			Assert.AreEqual(2, Query(archiveDb, "SELECT Status FROM tblStandInitialization WHERE StandInitializationID = 2").Rows[0][0]);
			Assert.AreEqual(2, Query(archiveDb, "SELECT Status FROM tblCBMRun WHERE CBMRunID = 2").Rows[0][0]);
			DataRow inputSim = Query(projectDb, "SELECT ResultsDBName, ResultsDBPath FROM tblSimulation WHERE SimulationID = 2").Rows[0];
			Assert.IsTrue(inputSim.IsNull("ResultsDBName") && inputSim.IsNull("ResultsDBPath"), "results {0} in {1}", inputSim["ResultsDBName"], inputSim["ResultsDBPath"]);

			// B now appears in the default list, which shows that the reset put it back among the
			// queued simulations.
			Find<CheckBox>(form, "displayUnqueuedSimulationsCheckbox").Checked = false;
			Application.DoEvents();
			CollectionAssert.AreEqual(new[] { "Simulation A (1)", "Simulation B (2)" }, Items(available));
		}

		[Test]
		public void RunLoadsTheStandsRunsTheEngineAndLoadsResultsBesideTheProject()
		{
			frmRunScheduler form = OpenScheduler();
			ListBox available = Find<ListBox>(form, "availableSimulationListBox");
			available.SelectedIndex = 0;
			Click(form, "addButton");
			AnswerMessageBoxes();
			Click(form, "runButton");
			StopAnswering();

			DataRow sim = Query(archiveDb, "SELECT Status, ResultsDBName, ResultsDBPath, AllSPUsProcessed FROM tblSimulation WHERE SimulationID = 1").Rows[0];
			// The recorded message texts become the failure text, so a run that fails shows what
			// the message boxes said.
			Assert.AreEqual(0, sim["Status"], string.Join("\n", Messages));
			string results = Path.Combine((string)sim["ResultsDBPath"], (string)sim["ResultsDBName"]);
			// Results go in a folder named after the simulation, beside the project folder dir.
			Assert.AreEqual(Path.Combine(dir, "Simulation A Results", "Simulation A.mdb"), results);
			Assert.IsTrue(File.Exists(results));
			// At time step 0 the area sums to 200 over every stand, forest and non-forest.
			Assert.AreEqual(200.0, (double)Query(results, "SELECT Sum(Area) FROM tblAgeIndicators WHERE TimeStep = 0").Rows[0][0], 0.01, "the inventory's area, forest and non-forest");
			// Column 1 sums the softwood pools and column 2 sums the hardwood pools for each
			// classifier set at time step 5.
			DataTable biomass = Query(results, "SELECT c.Name, Sum(p.SW_Merch + p.SW_Foliage + p.SW_Coarse), Sum(p.HW_Merch + p.HW_Foliage + p.HW_Coarse) FROM tblPoolIndicators p INNER JOIN tblUserDefdClassSets c ON p.UserDefdClassSetID = c.UserDefdClassSetID WHERE p.TimeStep = 5 GROUP BY c.Name ORDER BY c.Name");
			Assert.AreEqual(2, biomass.Rows.Count, "the Aspen and the Spruce stands");
			foreach (DataRow set in biomass.Rows)
			{
				// For Aspen,Good the hardwood column must be positive and the softwood column
				// zero; for the other set it is the reverse.
				bool hardwood = (string)set[0] == "Aspen,Good";
				Assert.Greater((double)set[hardwood ? 2 : 1], 0.0, "{0}: its species' biomass", set[0]);
				Assert.AreEqual(0.0, (double)set[hardwood ? 1 : 2], "{0}: nothing in the other species' columns", set[0]);
			}
			// Stand rows under StandInitID 1 in the project DB show that the makelist stage loaded
			// the stands.
			Assert.Greater(Query(projectDb, "SELECT * FROM tblSVLAttributes WHERE StandInitID = 1").Rows.Count, 0, "makelist stands loaded");
			Assert.AreEqual("Simulation A.mdb", Query(projectDb, "SELECT ResultsDBName FROM tblSimulation WHERE SimulationID = 1").Rows[0][0]);
			// A completed run removes the simulation from the chosen list.
			Assert.IsEmpty(Items(Find<ListBox>(form, "chosenSimulationListBox")));
		}
	}
}
