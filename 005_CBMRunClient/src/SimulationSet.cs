using System;
using System.Collections.Generic;
using System.Linq;
using CBMRunClient.ServiceReference1;
using System.IO;
using Global;

namespace CBMRunClient
{
    public class SimulationSet:IDisposable
    {
        List<SimulationDescription> SimulationDescriptions = new List<SimulationDescription>();
        ClientConnection connection;

        /// <summary>
        /// Returns the live list itself. Descriptions added through it get no report, so
        /// GetSimulationReport and the run's report updates throw KeyNotFoundException for them.
        /// </summary>
        public List<SimulationDescription> ListOfDescriptions
        {
            get
            {
                return this.SimulationDescriptions;
            }
        }

        /// <summary>
        /// Reports.Add throws ArgumentException for a duplicate key. Because it runs before the
        /// list add, a description whose ToString matches an earlier one is rejected and the list
        /// stays unchanged.
        /// </summary>
        public void AddSimulationDescription(SimulationDescription sim)
        {
            Reports.Add(sim.ToString(), new SimulationReport() { Error = null, Status = SimulationStatus.NotStarted });

            this.SimulationDescriptions.Add(sim);
        }

        public string IP; // The IP that the simulation should be run at

        public bool LocalMode { get; private set; }

        private SimulationRunner runner; // When we need to run the simulation locally

        /// <summary>
        /// Reads from whichever source the last Run chose. It is 0 before any runner or connection
        /// exists.
        /// </summary>
        public int SubProgress
        {
            // What is the progress of the current simulation
            get
            {
                if (LocalMode)
                {
                    if (runner != null)
                    {
                        return runner.Progress; ;
                    }
                    else
                    {
                        return 0;
                    }
                }
                else
                {
                    if (connection != null)
                    {
                        return connection.ReadCurrentSimulationProgress();
                    }
                    else
                    {
                        return 0;
                    }
                }
            }
        }
        public int Progress { get; private set; }

        private string LocalSubStatusMessage = "";
        /// <summary>
        /// In remote mode, a nonempty LocalSubStatusMessage takes priority over the remote status,
        /// so file copying is reported while the connection has no simulation status yet.
        /// </summary>
        public string SubStatus
        {
            // What is the current simulation doing?
            get
            {
                if (LocalMode)
                {
                    if (runner != null)
                    {
                        return runner.Status;
                    }
                    else
                    {
                        return "";
                    }
                }
                else
                {
                    if (LocalSubStatusMessage != "")
                    {
                        return LocalSubStatusMessage;
                    }
                    else
                    {
                        if (connection != null)
                        {
                            return connection.ReadCurrentSimulationStatus();
                        }
                        else
                        {
                            return "";
                        }
                    }
                }
            }
        }
        public string Status { get; private set; }//What are we doing right now

        public void Run()
        {
            // The comparison is an exact string match, so any other spelling of the local machine
            // takes the remote path.
            if (IP != "127.0.0.1")
            {
                LocalMode = false;
                this.connection = new ClientConnection(ConnectionPool.GetConnection(IP));
                RunRemotely();
            }
            else
            {
                this.LocalMode = true;
                RunLocal();
            }
        }

        private void RunLocal()
        {
            int numSims = this.SimulationDescriptions.Count;
            int SimsDone = 0;
            foreach (SimulationDescription simDesc in this.SimulationDescriptions)
            {
                this.SimulationKey = simDesc.ToString();
                this.Status = "Running " + simDesc.ToString();
                // Progress is the share of finished simulations, rounded. For 3 simulations it
                // reads 0, 33 and 67 as each one starts, and the loop itself never sets it to 100.
                this.Progress = Convert.ToInt32((double)SimsDone / (double)numSims * 100);

                // The runner is kept in a field so that SubProgress and SubStatus can poll it
                // while Run blocks.
                runner = new SimulationRunner();
                runner.Run(simDesc);
                // Local failures arrive through LastException rather than as a throw. Only a
                // successful run is passed to UpdateSimulationSuccess.
                if (runner.LastException != null)
                {
                    Reports[simDesc.ToString()].Error = runner.LastException;
                    Reports[simDesc.ToString()].Status = SimulationStatus.Error;
                }
                else
                {

                    Reports[simDesc.ToString()].Error = null;
                    Reports[simDesc.ToString()].Status = SimulationStatus.FinishedSuccessfully;
                    SimulationManager.UpdateSimulationSuccess(simDesc);
                }
                SimsDone++;
            }
            // An empty key marks that no simulation of the batch is running.
            this.SimulationKey = "";
        }


        private Dictionary<string, SimulationReport> Reports = new Dictionary<string, SimulationReport>();
        /// <summary>
        /// Throws KeyNotFoundException for a key that was never added through
        /// AddSimulationDescription.
        /// </summary>
        public SimulationReport GetSimulationReport(string SimulationKey)
        {
            return this.Reports[SimulationKey];
        }

        public string SimulationKey { get; private set; } //The description of the simulation currently running

        private void RunRemotely()
        {
            // First() throws InvalidOperationException on an empty batch. The AIDB copy is named
            // after the first description's ExecutionIP but sent over the connection opened to IP.
            string connIP = this.SimulationDescriptions.First().ExecutionIP;
            this.MoveAIDB(connIP);



            int numSims = this.SimulationDescriptions.Count;
            int SimsDone = 0;
            // Keyed by full remote project path and shared by the whole batch, so each project
            // file is uploaded at most once per batch.
            HashSet<string> SentProjects = new HashSet<string>();
            foreach (SimulationDescription simDesc in SimulationDescriptions)
            {
                // A failure is recorded in that simulation's report and the loop moves on to the
                // next one.
                try
                {
                    this.Status = "Running " + simDesc.ToString();
                    this.SimulationKey = simDesc.ToString();
                    this.Progress = Convert.ToInt32((double)SimsDone / (double)numSims * 100);
                    LocalSubStatusMessage = "Copying project to server";
                    Run(SentProjects,simDesc);
                }
                catch (Exception E)
                {
                    Reports[simDesc.ToString()].Error = E;
                    Reports[simDesc.ToString()].Status = SimulationStatus.Error;

                }
                SimsDone++;
            }

            this.SimulationKey = "";
        }




        /// <summary>
        /// Uploads the project and optional input, starts the simulation and copies the input-named
        /// directory back. LocalSubStatusMessage is set around the transfers so SubStatus shows
        /// them.
        /// </summary>
        private void Run(HashSet<string> SentProjects,SimulationDescription desc)
        {

            string fullProjectPath = System.IO.Path.Combine(desc.ProjectDirectory,desc.FileName);
            string remoteProjectPath = Path.Combine(SimulationManager.ConvertToRemotePath(desc.ProjectDirectory),desc.FileName);


            if (!SentProjects.Contains(remoteProjectPath))
            {
                connection.SendFile(fullProjectPath,remoteProjectPath);
                SentProjects.Add(remoteProjectPath);
            }

            if ((desc.options & SimulationOptions.UseExistingMakelistInput) == SimulationOptions.UseExistingMakelistInput)
            {
                connection.SendDirectory(Path.Combine(desc.ProjectDirectory,desc.InputSimulationID.ToString()), Path.Combine(SimulationManager.ConvertToRemotePath(desc.ProjectDirectory), desc.InputSimulationID.ToString()));
            }

            LocalSubStatusMessage = "";
            connection.StartSimulation(desc.SimulationID,desc.options);


            
            LocalSubStatusMessage = "Copying project from server";
            connection.CopyDirectory(Path.Combine(SimulationManager.ConvertToRemotePath(desc.ProjectDirectory),desc.InputSimulationID.ToString()), Path.Combine(desc.ProjectDirectory,desc.InputSimulationID.ToString()));
            LocalSubStatusMessage = "";
            // Remote errors are read only after the copy back. Wrapping one in a throw sends it to
            // the catch in RunRemotely, which stores the wrapper as the report's Error.
            System.Exception Ex = connection.GetLastException();
            if (Ex != null)
            {
                throw new Exception("An exception occured on the remote machine: " + Ex.Message, Ex);
            }
            else
            {
                Reports[desc.ToString()].Error = null;
                Reports[desc.ToString()].Status = SimulationStatus.FinishedSuccessfully;
            }
        }

        /// <summary>
        /// Does the same copy, path rewrite and send as AutoScheduledThread.MoveAIDB, but uses the
        /// field connection, so it needs Run to have set that connection.
        /// </summary>
        private void MoveAIDB(string executionIP)
        {
            string AIDBMasterFileName = "ArchiveIndex_Beta_Install.mdb";

            string AIDBLocation = Path.Combine(Options.getInstance("").ArchiveIndexDbPath,Options.getInstance("").ArchiveIndexDbPath);
            AIDBLocation = Path.Combine(AIDBLocation, AIDBMasterFileName);

            string AiDBLocationToTransfer = AIDBLocation + executionIP + ".mdb";
            if (File.Exists(AiDBLocationToTransfer))
            {
                File.Delete(AiDBLocationToTransfer);
            }
            File.Copy(AIDBLocation, AiDBLocationToTransfer);
            SimulationManager.UpdateRemotePathInAIDB(AiDBLocationToTransfer);

            this.connection.SendFile(AiDBLocationToTransfer, AIDBLocation);

            File.Delete(AiDBLocationToTransfer);

        }

        /// <summary>
        /// Disposes the runner kept from the most recent local simulation, if there is one.
        /// </summary>
        public void Dispose()
        {
            if (runner != null)
            {
                runner.Dispose();
            }
        }

    }
}
