/*
 * Keeps the list of runnable simulations read from the archive index database at AIDBPath and
 * starts their execution. Construction builds a map from SimulationID to project path, then one
 * description per tblSimulation row in the shared table. Run groups the chosen simulations by
 * ExecutionIP and gives each group its own thread, or passes them to an AutoScheduler. AddProject
 * copies an input database's rows into the index under new IDs. RemoveProject deletes a simulation
 * along with rows left unreferenced, and UpdateSimulationSuccess records where the results are.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Data;
using System.Threading;
using System.Windows.Forms;
using System.Data.OleDb;
using System.Diagnostics;
using CBMRunClient.ServiceReference1;


namespace CBMRunClient
{
    /// <summary>
    /// This class is the backbone of the whole application.
    /// Handles launching simulations, querying new projects, browsing projects, etc.
    /// </summary>
    public class SimulationManager : IDisposable
    {
        /// <summary>
        /// Built once from the configured archive index folder and the file name below; every
        /// database method here uses this static path, except UpdateRemotePathInAIDB, which takes
        /// its own.
        /// </summary>
        public static string AIDBPath = Path.Combine(Global.Options.getInstance("", true).ArchiveIndexDbPath, aidbname);
        public const string aidbname = "ArchiveIndex_Beta_Install.mdb";
        /// <summary>
        /// Set only by Run: view and Pairs on the manual path and Scheduler on the automatic path,
        /// which is why Dispose checks each one for null.
        /// </summary>
        private ProgressView view;
        private List<SimulationSetThreadPair> Pairs;
        private AutoScheduler Scheduler;
        public bool AutoSchedule { get; set; }

        /// <summary>
        /// Shared table of all known simulations, refilled by BuildListOfSimulations and
        /// RefreshFromArchiveIndex and handed out through AvailableSimulations.
        /// </summary>
        private SimulationDataTable descriptions = new SimulationDataTable();
        /// <summary>
        /// Keyed by ExecutionIP; cleared and rebuilt on every GetSimulationSet call and on every
        /// manual Run.
        /// </summary>
        private Dictionary<string, SimulationSet> SimulationSets = new Dictionary<string, SimulationSet>();

        public SimulationManager()
        {
            // Reads the archive index at once, so a database failure here propagates out of the
            // constructor.
            BuildListOfSimulations();
        }

        /// <summary>
        /// Keeps only the last segment of OriginalPath and places it under the server project root,
        /// the Projects folder of the installation (servers share the client's layout). For example,
        /// "D:\Data\ProjA" becomes "<install folder>\Projects\ProjA". A trailing separator yields
        /// an empty segment, which maps to the root itself.
        /// </summary>
        public static string ConvertToRemotePath(string OriginalPath)
        {
            string RemoteHomeDirectory = Global.Options.ProjectsPath;

            string[] fragments = OriginalPath.Split(Path.DirectorySeparatorChar);
            string ProjectName = fragments[fragments.Length-1];
            string Result= Path.Combine(RemoteHomeDirectory, ProjectName);
            return Result;
        }

        /// <summary>
        /// Rewrites every tblInputDB Path through ConvertToRemotePath and saves them with one
        /// Update; the connection is closed even if filling or saving throws. A second pass gives
        /// the same paths, because the last segment does not change.
        /// </summary>
        public static void UpdateRemotePathInAIDB(string AIDBPath)
        {
            CBMTableConnection connection = new CBMTableConnection(AIDBPath, "tblInputDB");
            try
            {
                DataTable data = connection.FillTable();
                foreach (DataRow row in data.Rows)
                {
                    string OldPath = row["Path"].ToString();
                    string NewPath = ConvertToRemotePath(OldPath);
                    row["Path"] = NewPath;
                }
                connection.Update();
            }
            finally
            {
                connection.CloseConnection();
            }
        }

        /// <summary>
        /// Return a SimulationDescription from an integer key.
        /// </summary>
        public SimulationDescription GetSimulationDescription(int key)
        {
            return descriptions.GetSimulationDescription(key);
        }

        public SimulationDataTable AvailableSimulations
        {
            get { return descriptions; }
        }

        /// <summary>
        /// Clears the table and rebuilds the path map, then reloads from tblSimulation. Unlike
        /// BuildListOfSimulations, it takes the project folder and file name from the matching
        /// tblInputDB row rather than from the map.
        /// </summary>
        public void RefreshFromArchiveIndex()
        {
            descriptions.Clear();
            RefreshProjectList();
            CBMTableConnection connection = new CBMTableConnection(AIDBPath, "tblSimulation");
            CBMTableConnection project_connection = new CBMTableConnection(AIDBPath, "tblInputDB");
            DataTable projects = project_connection.FillTable();
            foreach (DataRow row in connection.FillTable().Rows)
            {
                int InputDBID = Convert.ToInt32(row["InputDBID"]);
                // Each simulation's InputDBID must exist in tblInputDB; otherwise indexing [0]
                // throws IndexOutOfRangeException.
                DataRow crossreference = projects.Select("InputDBID = " + InputDBID)[0];
                int simulation_id = Convert.ToInt32(row["SimulationID"]);
                // The display name is the project folder followed by the simulation name, for
                // example "D:\Proj, Base run".
                string name = crossreference["Path"].ToString() + ", " + row["Name"].ToString();
                string description_details = row["Description"].ToString();
                string ProjectDirectory = crossreference["Path"].ToString();
                string FileName = crossreference["Name"].ToString();
                int InputSimulationID = Convert.ToInt32(row["InputSimulationID"]);

                SimulationDescription description = new SimulationDescription()
                {
                    SimulationID = simulation_id,
                    Name = name,
                    Description = description_details,
                    InputDBID = InputDBID,
                    FileName = FileName,
                    ProjectDirectory = ProjectDirectory,
                    InputSimulationID = InputSimulationID
                };

                // The ID check skips repeated SimulationIDs instead of letting the primary key
                // throw.
                if (!descriptions.ContainsSimulationDescription(description))
                    descriptions.AddSimulationDescription(description);
            }
        }

        /// <summary>
        /// Single-server version of the grouping in Run: all keys must share one ExecutionIP, and a
        /// second distinct IP throws a plain Exception. Pool connections to other IPs are released
        /// and the one set is returned; with an empty key list there is no set, and First() throws
        /// InvalidOperationException.
        /// </summary>
        public SimulationSet GetSimulationSet(List<int> SimulationKeys)
        {
            SimulationSets.Clear();
            //Build a list of Simulations associated with a unique IP address.
            foreach (int SimulationKey in SimulationKeys)
            {
                SimulationDescription Description = descriptions.GetSimulationDescription(SimulationKey);
                string IP = Description.ExecutionIP;
                if (!SimulationSets.ContainsKey(IP))
                {
                    SimulationSets.Add(IP, new SimulationSet {IP = IP});
                    if (SimulationSets.Count > 1) throw new Exception();
                }
                SimulationSets[IP].AddSimulationDescription(Description);
            }
            //Release all client connections that are not currently in use.
            List<string> AllIPAddresses = new List<string>(ConnectionPool.IPs);
            // Loops over a copy of ConnectionPool.IPs, so it does not enumerate the pool's own
            // collection while ReleaseConnection acts on the pool.
            foreach (string IP in AllIPAddresses)
            {
                if (!SimulationSets.ContainsKey(IP))
                    ConnectionPool.ReleaseConnection(IP);
            }
            return SimulationSets.First().Value;
        }

        /// <summary>
        /// The AutoSchedule named here is the parameter, not the property of the same name. In
        /// manual mode, keys 1 and 2 on IP A and key 3 on IP B make two sets, and each set gets its
        /// own thread.
        /// </summary>
        public void Run(List<int> SimulationKeys, bool AutoSchedule)
        {
            if (!AutoSchedule)
            {
                //Build a list of Simulations associated with a unique IP address.
                SimulationSets.Clear();
                foreach (int SimulationKey in SimulationKeys)
                {
                    SimulationDescription Description = descriptions.GetSimulationDescription(SimulationKey);
                    string IP = Description.ExecutionIP;
                    if (!SimulationSets.ContainsKey(IP))
                    {
                        SimulationSets.Add(IP, new SimulationSet {IP = IP});
                    }
                    SimulationSets[IP].AddSimulationDescription(Description);
                }
                //Release all client connections that are not currently in use.
                List<string> AllIPAddresses = new List<string>(ConnectionPool.IPs);
                foreach (string IP in AllIPAddresses)
                {
                    if (!SimulationSets.ContainsKey(IP))
                        ConnectionPool.ReleaseConnection(IP);
                }

                //Build a list of threads to execute simulations from these simulation sets.
                Pairs = new List<SimulationSetThreadPair>();
                foreach (var entry in SimulationSets)
                {
                    // Each pair is added to Pairs before its thread starts, so Dispose can reach
                    // every thread that was started.
                    SimulationSetThreadPair Pair = new SimulationSetThreadPair();
                    Pairs.Add(Pair);
                    Pair.simulationSet = entry.Value;
                    Pair.thread = new Thread(new ThreadStart(Pair.Process));
                    Pair.thread.Start(); //Begin executing the thread and processing simulations.
                }

                // The progress window gets every pair; its close requests are cancelled by
                // view_FormClosing until Dispose detaches that handler.
                view = new ProgressView(Pairs);
                view.Show();
                view.FormClosing += new FormClosingEventHandler(view_FormClosing);
            }
            else
            {
                // Automatic mode keeps the order of SimulationKeys and does not group by
                // ExecutionIP.
                List<SimulationDescription> Sequence = new List<SimulationDescription>();
                foreach (int SimulationKey in SimulationKeys)
                {
                    SimulationDescription Description = descriptions.GetSimulationDescription(SimulationKey);
                    Sequence.Add(Description);
                }
                Scheduler = new AutoScheduler(Sequence);
                Scheduler.Run();
                ScheduleProgressView ApplicationView = new ScheduleProgressView(Scheduler);
                ApplicationView.Show();
            }
        }

        /// <summary>
        /// Cancels every close request for the progress window.
        /// </summary>
        void view_FormClosing(object sender, FormClosingEventArgs e)
        {
            e.Cancel = true;
        }

        /// <summary>
        /// Static map from SimulationID to the full path of its input database, replaced as a whole
        /// by RefreshProjectList; GetProjectFullPath throws KeyNotFoundException for an ID that is
        /// not in it.
        /// </summary>
        static Dictionary<int, string> ProjectPathsBySimulationID;
        public static string GetProjectFullPath(int SimulationID)
        {
            return ProjectPathsBySimulationID[SimulationID];
        }
        /// <summary>
        /// Queries the database saved at the path given by 
        /// the static field "AIDBPath".  Uses the
        /// CBMTableConnection class to build a strongly
        /// typed description of each simulation.
        /// </summary>
        private void BuildListOfSimulations()
        {
            // The map has to be built first, because each row below looks up its project path by
            // SimulationID.
            RefreshProjectList();
            descriptions.Clear();
            CBMTableConnection connection = new CBMTableConnection(AIDBPath, "tblSimulation");
            foreach (DataRow row in connection.FillTable().Rows)
            {
                int InputDBID = Convert.ToInt32(row["InputDBID"]);
                int simulation_id = Convert.ToInt32(row["SimulationID"]);
                // The full path is split again: for "D:\Proj\input.mdb", ProjectDirectory is
                // "D:\Proj", FileName is "input.mdb" and Name starts with "input.mdb, ".
                string projectFullPath = GetProjectFullPath(simulation_id);
                string name = Path.GetFileName(projectFullPath) + ", " + row["Name"].ToString();
                string description_details = row["Description"].ToString();
                int InputSimulationID = Convert.ToInt32(row["InputSimulationID"]);
                string ProjectDirectory = Path.GetDirectoryName(projectFullPath);
                string FileName = Path.GetFileName(projectFullPath);
                SimulationDescription description = new SimulationDescription()
                {
                    SimulationID = simulation_id,
                    Name = name,
                    Description = description_details,
                    InputDBID = InputDBID,
                    FileName = FileName,
                    ProjectDirectory = ProjectDirectory,
                    InputSimulationID = InputSimulationID
                };

                // There is no ID check here, so a repeated SimulationID would throw from the
                // table's primary key.
                descriptions.AddSimulationDescription(description);
            }
        }

        private static void RefreshProjectList()
        {
            // The inner joins keep only simulations whose run and input database both exist and
            // whose run belongs to that same input database.
            DataTable data =
                CBMTableConnection.ExecuteQuery(AIDBPath, @"SELECT tblSimulation.SimulationID, tblInputDB.InputDBID, tblCBMRun.CBMRunID, tblInputDB.Path, tblInputDB.Name
                            FROM tblInputDB INNER JOIN (tblCBMRun INNER JOIN tblSimulation ON tblCBMRun.CBMRunID = tblSimulation.CBMRunID) ON 
                            (tblInputDB.InputDBID = tblSimulation.InputDBID) AND (tblInputDB.InputDBID = tblCBMRun.InputDBID);");
            ProjectPathsBySimulationID = new Dictionary<int,string>();
            foreach (DataRow row in data.Rows)
                ProjectPathsBySimulationID.Add(Convert.ToInt32(row["SimulationID"]), row["Path"] + @"\" + row["Name"]);
        }

        public void AddProject(string InputDBName)
        {
            // Probe query: if tblEcoBoundary can't be queried in the given file, the method
            // returns silently and adds nothing.
            try
            {
                CBMTableConnection.ExecuteQuery(InputDBName, "SELECT COUNT (*) FROM tblEcoBoundary");
            }
            catch (Exception)
            {
                return;
            }
            CBMTableConnection connection = new CBMTableConnection(AIDBPath, "tblSimulation");
            CBMTableConnection stand_init_connection = new CBMTableConnection(AIDBPath, "tblStandInitialization");
            CBMTableConnection input_db_connection = new CBMTableConnection(AIDBPath, "tblInputDB");
            CBMTableConnection run_connection = new CBMTableConnection(AIDBPath, "tblCBMRun");

            CBMTableConnection input_connection = new CBMTableConnection(InputDBName, "tblSimulation");
            CBMTableConnection input_stand_init_connection = new CBMTableConnection(InputDBName, "tblStandInitialization");
            CBMTableConnection input_run_connection = new CBMTableConnection(InputDBName, "tblRunTable");
            try
            {
                DataTable simulation_table = connection.FillTable();
                DataTable input_table = input_db_connection.FillTable();
                DataTable stand_init_table = stand_init_connection.FillTable();
                DataTable run_table = run_connection.FillTable();

                // New IDs start one above the current maximum, or at 1 for an empty table, and
                // rise by one per copied row. For example, a maximum SimulationID of 12 and three
                // input simulations give 13, 14 and 15.
                int InputDBID = GetMaxValue(input_table, "InputDBID") + 1;
                int StandInitializationID = GetMaxValue(stand_init_table, "StandInitializationID") + 1;
                int RunID = GetMaxValue(run_table, "CBMRunID") + 1;
                int SimulationID = GetMaxValue(simulation_table, "SimulationID") + 1;

                DataRow input_row = input_table.NewRow();
                input_row["InputDBID"] = InputDBID;
                input_row["Name"] = Path.GetFileName(InputDBName);
                input_row["Description"] = "";
                input_row["Path"] = Path.GetDirectoryName(InputDBName);
                input_row["InputPermArchID"] = 1;
                input_table.Rows.Add(input_row);

                // Maps the input database's StandInitID to the newly assigned
                // StandInitializationID, so that the copied simulations can point at the new rows.
                Dictionary<int, int> init_crossreference = new Dictionary<int, int>();
                foreach (DataRow stand_row in input_stand_init_connection.FillTable().Rows)
                {
                    DataRow row = stand_init_table.NewRow();
                    row["StandInitializationID"] = StandInitializationID;
                    row["Name"] = stand_row["Name"];
                    row["Description"] = stand_row["Description"];
                    row["Author"] = "CBMRunClient";
                    row["Status"] = 2; //Don't know if its pending, at local execution
                    row["ClientID"] = 0; //Indicates row is lock-able.
                    row["InputDBID"] = InputDBID;
                    row["InputStandInitializationID"] = stand_row["StandInitID"];
                    row["MakelistVersionID"] = 1;
                    stand_init_table.Rows.Add(row);
                    init_crossreference.Add(Convert.ToInt32(stand_row["StandInitID"]), StandInitializationID);
                    StandInitializationID++;
                }
                
                Dictionary<int, int> run_crossreference = new Dictionary<int,int>();
                foreach (DataRow run_row in input_run_connection.FillTable().Rows)
                {
                    DataRow row = run_table.NewRow();
                    row["CBMRunID"] = RunID;
                    row["Name"] = run_row["Name"];
                    row["Description"] = run_row["Description"];
                    row["Author"] = "CBMRunClient";
                    row["Status"] = 2; //Don't know if its pending, at local execution
                    row["ClientID"] = 0; //Indicates row is lock-able.
                    row["InputDBID"] = InputDBID;
                    row["InputCBMRunID"] = run_row["RunID"];
                    row["CBMVersionID"] = 1;
                    run_table.Rows.Add(row);
                    run_crossreference.Add(Convert.ToInt32(run_row["RunID"]), RunID);
                    RunID++;
                }

                foreach (DataRow sim_row in input_connection.FillTable().Rows)
                {
                    DataRow row = simulation_table.NewRow();
                    row["SimulationID"] = SimulationID;
                    row["Name"] = sim_row["Name"];
                    row["Description"] = sim_row["Description"];
                    row["Author"] = "CBMRunClient";
                    row["Status"] = 2; //Don't know if its pending, at local execution
                    // A simulation whose StandInitID or RunID was not among the copied rows makes
                    // the lookup throw KeyNotFoundException before any Update runs, so nothing is
                    // saved.
                    row["StandInitializationID"] = init_crossreference[Convert.ToInt32(sim_row["StandInitID"])];
                    row["CBMRunID"] = run_crossreference[Convert.ToInt32(sim_row["RunID"])];
                    row["InputSimulationID"] = sim_row["SimulationID"];
                    row["InputDBID"] = InputDBID;
                    row["ResultsPermArchID"] = 1;
                    row["RulesVersionID"] = 4;
                    row["YearsInTimestep"] = 1;
                    simulation_table.Rows.Add(row);
                    SimulationID++;
                }                

                // Saved parents first: the input DB row, then runs and stand initializations, then
                // the simulations that refer to them.
                input_db_connection.Update();
                run_connection.Update();
                stand_init_connection.Update();
                connection.Update();
            }
            finally
            {
                // All seven connections are closed whether the copy succeeded or threw.
                connection.CloseConnection();
                stand_init_connection.CloseConnection();
                input_db_connection.CloseConnection();
                run_connection.CloseConnection();
                input_connection.CloseConnection();
                input_stand_init_connection.CloseConnection();
                input_run_connection.CloseConnection();
            }

        }

        private int GetMaxValue(DataTable Data, string ColumnName)
        {
            // MAX over an empty table or an all-null column gives DBNull, which maps to 0 so that
            // the first new ID is 1.
            object general = Data.Compute("MAX(" + ColumnName + ")", "");
            if (!(general is DBNull))
                return Convert.ToInt32(general);
            else return 0;
        }

        public void RemoveProject(int SimulationID)
        {
            // Shared rows are cleaned up using the in-memory tblSimulation data: a run, stand
            // initialization or input DB row is deleted only when no remaining simulation refers
            // to it.
            CBMTableConnection connection = new CBMTableConnection(AIDBPath, "tblSimulation");
            CBMTableConnection stand_init_connection = new CBMTableConnection(AIDBPath, "tblStandInitialization");
            CBMTableConnection input_db_connection = new CBMTableConnection(AIDBPath, "tblInputDB");
            CBMTableConnection run_connection = new CBMTableConnection(AIDBPath, "tblCBMRun");

            DataTable data = connection.FillTable();
            // Throws IndexOutOfRangeException if the SimulationID is not in tblSimulation.
            DataRow simulation_row = data.Select("SimulationID = " + SimulationID)[0];
            int CBMRunID = Convert.ToInt32(simulation_row["CBMRunID"]);
            int StandInitializationID = Convert.ToInt32(simulation_row["StandInitializationID"]);
            int InputDBID = Convert.ToInt32(simulation_row["InputDBID"]);
            // The simulation goes before the rows it points at: deleting its input DB row deletes
            // that input DB's simulations with it.
            simulation_row.Delete();
            connection.Update();

            DataTable run_data = run_connection.FillTable();
            // If two simulations shared run 5, deleting one of them leaves a match, so run 5 is
            // kept.
            if (data.Select("CBMRunID = " + CBMRunID).Length == 0)
            {
                run_data.Select("CBMRunID = " + CBMRunID)[0].Delete();
                run_connection.Update();
            }

            DataTable stand_init_data = stand_init_connection.FillTable();
            if (data.Select("StandInitializationID = " + StandInitializationID).Length == 0)
            {
                stand_init_data.Select("StandInitializationID = " + StandInitializationID)[0].Delete();
                stand_init_connection.Update();
            }

            DataTable input_data = input_db_connection.FillTable();
            if (data.Select("InputDBID = " + InputDBID).Length == 0)
            {
                input_data.Select("InputDBID = " + InputDBID)[0].Delete();
                input_db_connection.Update();
            }
        }

        public void Dispose()
        {
            // Worker threads are aborted before their sets are disposed, and the view's cancelling
            // handler is removed before the view itself is disposed.
            if (Pairs != null)
                foreach (SimulationSetThreadPair pair in Pairs)
                {
                    pair.thread.Abort();
                    pair.simulationSet.Dispose();
                }
            if (view != null)
            {
                view.FormClosing -= new FormClosingEventHandler(view_FormClosing);
                view.Dispose();
            }
            if (Scheduler != null) Scheduler.Dispose();
        }

        public static void UpdateSimulationSuccess(SimulationDescription desc)
        {
            int RunID = -1;
            int StandInitID = -1;
            // The results location comes from InputSimulationID: for ProjectDirectory "D:\Proj"
            // and ID 7, the name is "7.mdb" and the path is "D:\Proj\7\", ending in a backslash.
            string ResultsDBName = desc.InputSimulationID + ".mdb";
            string ResultsDBPath = Path.Combine(desc.ProjectDirectory, desc.InputSimulationID.ToString()) + @"\";
            CBMTableConnection connection = new CBMTableConnection(AIDBPath, "tblSimulation");
            try
            {
                DataTable data = connection.FillTable();
                DataRow[] rows = data.Select("SimulationID = " + desc.SimulationID);
                foreach (DataRow row in rows)
                {
                    // The IDs read here pick the run and stand initialization updated below; if no
                    // simulation row matches, they stay -1 and those later filters match nothing.
                    RunID = Convert.ToInt32(row["CBMRunID"]);
                    StandInitID = Convert.ToInt32(row["StandInitializationID"]);
                    row["Status"] = 0;
                    row["ResultsDBName"] = ResultsDBName;
                    row["ResultsDBPath"] = ResultsDBPath;
                }
                connection.Update();
            }
            finally
            {
                connection.CloseConnection();
            }

            CBMTableConnection run_connection = new CBMTableConnection(AIDBPath, "tblCBMRun");
            try
            {
                DataTable data = run_connection.FillTable();
                DataRow[] rows = data.Select("CBMRunID = " + RunID);
                foreach (DataRow row in rows)
                {
                    row["Status"] = 0;
                }
                run_connection.Update();
            }
            finally
            {
                run_connection.CloseConnection();
            }

            CBMTableConnection stand_init_connection = new CBMTableConnection(AIDBPath, "tblStandInitialization");
            try
            {
                DataTable data = stand_init_connection.FillTable();
                DataRow[] rows = data.Select("StandInitializationID = " + StandInitID);
                foreach (DataRow row in rows)
                {
                    row["Status"] = 0;
                }
                stand_init_connection.Update();
            }
            finally
            {
                stand_init_connection.CloseConnection();
            }

            // Copies the same results name and path into the input database's own tblSimulation
            // row, matched by InputSimulationID.
            CBMTableConnection input_connection = new CBMTableConnection(Path.Combine(desc.ProjectDirectory, desc.FileName), "tblSimulation");
            try
            {
                DataTable data = input_connection.FillTable();
                DataRow[] rows = data.Select("SimulationID = " + desc.InputSimulationID);
                foreach (DataRow row in rows)
                {
                    row["ResultsDBName"] = ResultsDBName;
                    row["ResultsDBPath"] = ResultsDBPath;
                }
                input_connection.Update();
            }
            finally
            {
                input_connection.CloseConnection();
            }            
        }
    }
}
