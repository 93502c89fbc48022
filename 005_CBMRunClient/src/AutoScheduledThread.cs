/*
 * Runs one scheduled simulation on its own thread. It pushes a prepared copy of the AIDB master
 * file to its execution machine, then takes the next simulation from the scheduler. It uploads
 * that simulation's project file and any input directory, starts the run remotely and copies the
 * result directory back. PercentCompletion and Status poll the same ClientConnection that the
 * thread uses, so the caller can watch a running worker. Start can be called only once per
 * instance, because Thread.Start throws on a second call. IsAlive shows whether Run has finished.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using CBMRunClient.ServiceReference1;
using System.Threading;
using System.IO;
using Global;
namespace CBMRunClient
{
    public class AutoScheduledThread
    {
        /// <summary>
        /// Set once this worker has taken a simulation from the queue; a worker that found it empty
        /// never sets it.
        /// </summary>
        public bool HasBeenStarted { get; private set; }
        /// <summary>
        /// Project directories whose file this worker has already uploaded. A project is skipped by
        /// directory, not by full file path.
        /// </summary>
        private HashSet<string> SentProjectDBs = new HashSet<string>();
        private bool AIDBSent = false;
        private string ExecutionIP;
        private Thread RunThread;
        private ClientConnection Connection;
        private AutoScheduler Scheduler;
        private LogFile LogWriter;
        private string LastSimulationStatus;

        public AutoScheduledThread(string ExecutionIP, AutoScheduler Scheduler, ClientConnection Connection, LogFile LogWriter)
        {
            this.LogWriter = LogWriter;
            // The thread is only created here; it does not run until Start is called.
            this.RunThread = new Thread(Run);
            this.Scheduler = Scheduler;
            this.Connection = Connection;
            this.ExecutionIP = ExecutionIP;

        }

        /// <summary>
        /// Thread.Abort raises ThreadAbortException inside Run. The catch there logs it, and the
        /// runtime rethrows it at the end of the catch. The connection is aborted afterwards so
        /// that any transfer it is blocked on stops too.
        /// </summary>
        public void Abort()
        {
            RunThread.Abort();
            if (this.Connection != null)
            {
                this.Connection.Abort();
            }
        }


        /// <summary>
        /// Progress comes from the remote side through the connection, and is 0 when no connection
        /// was supplied.
        /// </summary>
        public int PercentCompletion {
            get
            {
                if (this.Connection != null)
                {
                    return this.Connection.ReadCurrentSimulationProgress();
                }
                else
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Every poll reads the remote status, but a line is logged only when the status differs
        /// from the previous read. For example, polls returning "A", "A", "B" write two log lines.
        /// Because LastSimulationStatus starts as null, the first status read is always logged.
        /// </summary>
        public string Status
        {
            get
            {
                if (this.Connection != null)
                {
                    string Status = this.Connection.ReadCurrentSimulationStatus();
                    if (Status != LastSimulationStatus)
                    {
                        if (LogWriter != null)
                        {
                            LogWriter.WriteLine(DateTime.Now + " " + Status);
                        }
                        LastSimulationStatus = Status;
                    }

                    return Status;
                }
                else
                {
                    return "";
                }
            }
        }


        public bool IsAlive { get { return RunThread.IsAlive; } }

        public void Start()
        {
            RunThread.Start();
        }
        /// <summary>
        /// The steps must run in this order: AIDB copy, dequeue, project upload, optional input
        /// upload, start, copy back. The remote run needs its files in place before
        /// StartSimulation.
        /// </summary>
        private void Run()
        {
            try
            {
                if (!AIDBSent)
                {
                    MoveAIDB(this.ExecutionIP, this.Connection);
                }
                // A null result means the scheduler has nothing left, so the thread ends here and
                // leaves HasBeenStarted false.
                SimulationDescription desc = Scheduler.GetNext();
                if (desc == null)
                {
                    return;
                }
                HasBeenStarted = true;
                if (!SentProjectDBs.Contains(desc.ProjectDirectory))
                {

                    string PathToSend = System.IO.Path.Combine(desc.ProjectDirectory,desc.FileName);
                    // The remote path maps only the project directory through ConvertToRemotePath
                    // and then appends the same file name as the local path.
                    string RemotePathToSend = System.IO.Path.Combine(SimulationManager.ConvertToRemotePath(desc.ProjectDirectory),desc.FileName);
                    LogWriter.WriteLine(DateTime.Now + " Sending project file " + PathToSend + " to " + this.ExecutionIP + " " + RemotePathToSend);
                    this.Connection.SendFile(PathToSend, RemotePathToSend);
                    SentProjectDBs.Add(desc.ProjectDirectory);
                }

                // The input directory, named after InputSimulationID, is uploaded only when the
                // UseExistingMakelistInput bit is set among the options.
                if ((desc.options & SimulationOptions.UseExistingMakelistInput) == SimulationOptions.UseExistingMakelistInput)
                {
                    this.Connection.SendDirectory(System.IO.Path.Combine(desc.ProjectDirectory, desc.InputSimulationID.ToString()), System.IO.Path.Combine(SimulationManager.ConvertToRemotePath(desc.ProjectDirectory), desc.InputSimulationID.ToString()));
                }
                LogWriter.WriteLine(DateTime.Now + " Starting Simulation " );
                this.Connection.StartSimulation(desc.SimulationID, desc.options);



                // The directory copied back is the one named after InputSimulationID. It is read
                // from its remote location into the matching local project directory, and this
                // copy is made only after StartSimulation returns.
                string SourceDirectory = Path.Combine(SimulationManager.ConvertToRemotePath(desc.ProjectDirectory), desc.InputSimulationID.ToString());
                string DestinationDirectory = Path.Combine(desc.ProjectDirectory, desc.InputSimulationID.ToString());
                LogWriter.WriteLine(DateTime.Now + " Copying files from " + ExecutionIP + " " + SourceDirectory + " to " + DestinationDirectory);
                this.Connection.CopyDirectory(SourceDirectory, DestinationDirectory);
                LogWriter.WriteLine(DateTime.Now + " Finished.");
                LogWriter.WriteLine("");
            }
            catch (Exception ex)
            {
                // Logged only, as rethrown on this worker thread it would end the process; the
                // scheduler counts a run taken as processed and starts a new worker.
                LogWriter.WriteLine(DateTime.Now + " " + ex.Message + " " + ex.StackTrace); 
            }


        }

        public void MoveAIDB(string executionIP, ClientConnection connection)
        {
            string AIDBMasterFileName = "ArchiveIndex_Beta_Install.mdb";

            string AIDBLocation = Path.Combine(Options.getInstance("").ArchiveIndexDbPath,Options.getInstance("").ArchiveIndexDbPath);
            AIDBLocation = Path.Combine(AIDBLocation, AIDBMasterFileName);

            string AiDBLocationToTransfer = AIDBLocation + executionIP + ".mdb";
            LogWriter.WriteLine(DateTime.Now + "Sending Archive index database " + AIDBLocation + " to " + executionIP);
            // File.Copy without overwrite throws if the target exists, so a copy left by an
            // earlier failed send is removed first.
            if (File.Exists(AiDBLocationToTransfer))
            {
                File.Delete(AiDBLocationToTransfer);
            }
            File.Copy(AIDBLocation, AiDBLocationToTransfer);
            SimulationManager.UpdateRemotePathInAIDB(AiDBLocationToTransfer);

            connection.SendFile(AiDBLocationToTransfer, AIDBLocation);

            File.Delete(AiDBLocationToTransfer);
        }
    }
}
