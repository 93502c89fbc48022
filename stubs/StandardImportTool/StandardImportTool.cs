// Stand-in for the standard import tool, an outside import program that is not part of this build.
// It is offered under the name the toolbox lists for Project > Add Data and the new-project
// templates; it imports no inventory itself, and goes on when the user confirms. Adding data to a
// project (AddDataMode), it leaves in the input DB what the outside tool's import leaves there: the
// stand initialization, run and simulation records that the toolbox's default archive records then
// point at (the options' input IDs + 1), and no more.
using System;
using System.Data.OleDb;
using System.IO;
using System.Windows.Forms;
using Interfaces;

namespace StandardImportTool
{
    [DBCAttribute("CBM Standard Import Tool", "1.00", null)]
    public class StandardImportTool : IDBCreate
    {
        public bool Run(string DBPath, string AIPath, ref ILog log, params string[] Parameters)
        {
            if (MessageBox.Show("The standard import tool is not part of this build (stand-in).\n" + DBPath
                + "\nContinue without importing data?", "Standard Import Tool", MessageBoxButtons.OKCancel) != DialogResult.OK)
                return false;
            if (Array.IndexOf(Parameters, "AddDataMode") < 0) return true;
            Global.Options op = Global.Options.getInstance("", true);
            string name = Path.GetFileNameWithoutExtension(DBPath);
            using (OleDbConnection cn = new OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + DBPath))
            {
                cn.Open();
                // It points at no assumption (0), as nothing was imported, and the stand initialization composer reads each one.
                Execute(cn, "INSERT INTO tblStandInitialization (StandInitID, Name, Description, RunBiomassConversionScenarioID, RunBiomassTurnoverScenarioID, RunClimateScenarioID, RunDMScenarioID, RunDOMTurnoverScenarioID, RunGrowthMultiplierScenarioID, RunGrowthScenarioID, StabilizeMaxPasses, StandInitDistAssumptionID, StandInitGCAssumptionID, StandInitNonForestAssumptionID) VALUES (?, ?, ?, 0, 0, 0, 0, 0, 0, 0, 1, 0, 0, 0)",
                    op.inputStandInitializationId + 1, name + " Stand Initialization", "");
                Execute(cn, "INSERT INTO tblRunTable (RunID, Name, Description) VALUES (?, ?, ?)",
                    op.inputCbmRunId + 1, name + " Run", "");
                Execute(cn, "INSERT INTO tblSimulation (SimulationID, Name, Description, StandInitID, RunID, RulesVersionID, NumberOfYearsInTimestep) VALUES (?, ?, ?, ?, ?, ?, ?)",
                    op.inputSimulationId + 1, name + " Simulation", "", op.inputStandInitializationId + 1, op.inputCbmRunId + 1, op.rulesVersionId, op.yearsInTimestep);
            }
            return true;
        }

        private static void Execute(OleDbConnection cn, string sql, params object[] values)
        {
            using (OleDbCommand cmd = new OleDbCommand(sql, cn))
            {
                foreach (object v in values) cmd.Parameters.AddWithValue("p" + cmd.Parameters.Count, v);
                cmd.ExecuteNonQuery();
            }
        }
    }
}
