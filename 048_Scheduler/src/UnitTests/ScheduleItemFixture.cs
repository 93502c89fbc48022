/*
 * Fixture setup builds a Simulation over a temp folder, points the options at an archive index
 * database and inserts a simulation row. It then reloads the join dataset and sets the
 * simulation's RowId to that row's position, so the tests read the new row through ReadOnlyRow.
 * Teardown comes from ConnectionFixture, which closes the archive index connection.
 */
using System;
using NUnit.Framework;
using ArchiveIndexDataset;
using Scheduler;
using Logger;
using Global;
using System.Data.OleDb;

namespace Scheduler.UnitTests
{
    [TestFixture]
    public class ScheduleItemFixture : ConnectionFixture
    {
        private Simulation simulation;
        private string simulationName;
        private int simulationId;

        public ScheduleItemFixture()
        {
        }

        /// <summary>
        /// Not marked as a test or setup; CreateSimulation calls it, and simulationId stays 0 until
        /// then.
        /// </summary>
        public void InsertItemIntoDatabase()
        {
            simulationName = "Test Simulation";
            int inputMCAssumptionID = 1;
            // Each value is chained from the one before, so every id is 1 and every flag below is
            // false.
            int inputCBMRunOptionID = inputMCAssumptionID;
            int inputAgentInitID = inputMCAssumptionID;
            int inputStandInitID = inputAgentInitID;
            int outputAgentInitID = inputAgentInitID;
            int outputStandInitID = inputAgentInitID;
            int outputMCAssumptionID = inputAgentInitID;
            bool outputDataExported = false;
            bool inputSimulationLocked = outputDataExported;
            bool outputSimulationLocked = outputDataExported;
            bool outputSimulationExported = outputDataExported;

            // The next free id in the table; AddRow takes it by ref, so it may change it, and the
            // tests compare against the value it holds after the call.
            simulationId = Utilities.GetNextIndex(SimulationController.Table);
            SimulationController.AddRow(ref simulationId, simulationName, "description", "author",
                inputCBMRunOptionID, inputMCAssumptionID, inputStandInitID, inputAgentInitID,
                "input files", "output files", "results", "results", 
                outputStandInitID, outputAgentInitID,
                outputSimulationLocked, outputSimulationExported, inputSimulationLocked, DateTime.Now, DateTime.Now, 
                0, outputMCAssumptionID);

            SimulationController.Table.FindBySimulationID(simulationId);
            // Writes the added row to the database so the join query reloaded in setup can see it.
            SimulationController.UpdateDataSet();
        }

        [Test]
        public void RetrieveItemFromDatabase()
        {
            SimulationJoinData.qrySimulationJoinRow currentItem = simulation.ReadOnlyRow;
            Assert.AreEqual(simulationId, currentItem.SimulationID);
            Assert.AreEqual(simulationName, currentItem.Name);
        }

        [TestFixtureSetUp]
        public void CreateSimulation()
        {
            simulation = new Simulation(@"C:\TORLERO_Runs\Temp");
            Options.getInstance().ArchiveIndexDbPath = @"C:\CVS\dev\Unified\DB\";
            Options.getInstance().ArchiveIndexDbFileName = "ArchiveIndex_Beta_Install.mdb";
            InsertItemIntoDatabase();
            // The join dataset is reloaded after the insert; otherwise the lookup below cannot
            // find the new id.
            SimulationJoinController.LoadDataSet();
            // RowId is a position in the join table, not the simulation id, so the row's index is
            // looked up.
            simulation.RowId = SimulationJoinController.Table.Rows.IndexOf(SimulationJoinController.Table.FindBySimulationID(simulationId));
        }

        [Test]
        public void RequeueSimulation()
        {
            // Passes as long as resetting with an update does not throw; nothing is asserted.
            simulation.ResetRunStatus(true);
        }
    }
}
