using System;
using System.Diagnostics;
using System.Data.OleDb;
using System.Data.SqlClient;
using Global;
using Retrievers;
using SVL_Loader;
using System.Windows.Forms;
using Logger;
using ArchiveIndexDataset;
using GeneratedDataset;
using System.IO;
using System.Threading;

namespace Scheduler
{
    /// <summary>
    /// This class is almost exactly like Makelist Stage. It's used fro running GPU Program to get a GPUListFile
    /// </summary>
    public class CUDAMakelistStage : SimulationStage
    {

        /// <summary>
        /// Constructor for the CUDA makelist stage that takes in the working directory and marks the stage as created.
        /// </summary>
        /// <param name="WorkingDirectory">Path to the root directory</param>

        public CUDAMakelistStage(string WorkingDirectory)
            : base(WorkingDirectory)
        {
            this.Status = (int)RunStatusCode.Created;
        }

        public override void SetupProcessToExecute()
        {
            // Set up the process to execute and the command line arguments to be passed to it.
            processToExecute = new Process();

            // A copy is cleaned below so the current simulation name itself is left untouched.
            simulationName = CurrentSimulationName;

            //simulationName becomes the parent directory into which we write the results for this stage
            //of the simulation. Make sure that the name is a valid file name.
            foreach (char c in Path.GetInvalidFileNameChars())
            {
                // Strips every character that is invalid in a file name, for example "Run: A/B"
                // becomes "Run AB".
                simulationName = simulationName.Replace(c.ToString(), "");
            }

            ProjectResultsPath = Path.Combine(Path.GetDirectoryName(InputDbNameWithPath), simulationName
                                        + " " + CommonInputFiles.ProjectResultsDirectory);

            String WorkingOutputDir = Path.Combine(WorkingDirectory, CommonInputFiles.OutputSubDirectory);
            // Reads options with the arguments shown, which may load a fresh instance rather than
            // the one other stages use.
            int chunkSize = Options.getInstance("", true).GPUChunkSize;
            int AllOrFew = 0;
            // The mode argument is 2 when a positive chunk size is set and 0 otherwise; the chunk
            // size is passed either way.
            if (chunkSize>0) AllOrFew = 2;
            

            // The executable path is relative, so it resolves against the process's current
            // directory, not the application folder.
            processToExecute.StartInfo = new ProcessStartInfo(
                ".\\Admin\\Executables\\CudaMakelist\\Executor.exe",
                "\"" + InputDbNameWithPath + "\" " + inputSimulationId + " " + "\"" + WorkingOutputDir + "\"" + " " + AllOrFew + " " + chunkSize);

            

            //make a copy of the input database
            File.Copy(InputDbNameWithPath, WorkingDirectory + @"\" + Path.GetFileName(InputDbNameWithPath));

           
            
        }

        protected override string InputDbNameWithPath
        {
            get
            {
                // Built from the current options on every read, so it follows any change
                // LoadResultsToDatabase makes to InputDbPath.
                string CURRENTINPUTDB = Global.Options.getInstance().InputDbPath + "\\" + Global.Options.getInstance().InputDbFileName;

                return CURRENTINPUTDB;
            }
        }

        #region ScheduleItem Members

        public override string Run(int archiveIndexSimulationId)
        {
            SetupProcessToExecute();

            // The process is started on a separate thread, and the loop below waits for that
            // thread, so Run returns only after the program exits.
            processThread = new Thread(
                delegate(object str)
                {
                    processToExecute.Start();
                    while (!processToExecute.HasExited)
                    {
                        System.Threading.Thread.Sleep(1);
                    }
                }
                );

            processThread.Start();

            // Join returns false every 100 ms until the thread ends; no timeout is applied, so a
            // hung program blocks Run indefinitely.
            while(!processThread.Join(100))
            {
                //this loop is the busy wait part
            }

            // Status is set to success only after loading returns; an exception while loading
            // leaves the earlier status in place.
            string WorkingOutputDir = LoadResultsToDatabase(archiveIndexSimulationId);

            Status = (int)RunStatusCode.Success;

            return WorkingOutputDir;
            
        }

        #endregion

        protected override void RejectChanges()
        {
            StandInitJoinController.DataSet.RejectChanges();
        }

        protected override void UpdateTransactional()
        {
            StandInitController.UpdateDataSet();
            StandInitJoinController.LoadDataSet();
            StandInitController.LoadDataSet();
        }

        public override int ClientId
        {
            get { return CurrentRow.ClientID; }
            set { }
        }

        public StandInitJoinData.qryStandInitializationJoinRow CurrentRow
        {
            get
            {
                return ReadOnlyRow;
            }
        }

        /// <summary>
        /// Converts a qryStandInitializationJoin datarow into a DataRow
        /// </summary>
        public StandInitJoinData.qryStandInitializationJoinRow ReadOnlyRow
        {
            get
            {
                // rowId must index an existing row of the join table; otherwise the error is
                // raised through ThrowException.
                if ((rowId >= 0) && (rowId < StandInitJoinController.Table.Rows.Count))
                {
                    return (StandInitJoinData.qryStandInitializationJoinRow)StandInitJoinController.Table.Rows[rowId];
                }
                else
                {

                    ScheduleItem.ThrowException(
                        new ApplicationException("NoSchedulersQueuedForProcessing"),
                        Global.StringUtilities.GetStringResource("CbmRunName"), "");
                    return null;
                }
            }
        }

        public override int Id
        {
            get { return CurrentRow.StandInitializationID; }
        }

        public int InputStandInitializationId
        {
            get
            {
                return CurrentRow.InputStandInitializationID;
            }
        }

        /// <summary>
        /// Loads the makelist results from the output directory of the working directory into a temporary
        /// copy of the input database and moves that copy back over the input database.
        /// </summary>
        /// <param name="archiveIndexSimulationId">Id of the simulation in the archive index</param>
        /// <returns>The output directory that was loaded</returns>
        public override string LoadResultsToDatabase(int archiveIndexSimulationId)
        {
            string pathToInputMDB = InputDbNameWithPath;
            string inputDBname = Path.GetFileName(InputDbNameWithPath);
            string tempDBPath = Path.Combine(WorkingDirectory, inputDBname);
            //Here we use the directory ./Output to contain the MLMForm.txt input.
            string pathToOutput = Path.Combine(WorkingDirectory, CommonInputFiles.OutputSubDirectory);
            // InputDbPath is switched to the working directory so that option-based database paths
            // point at the copy while results are loaded.
            Global.Options.getInstance().InputDbPath = WorkingDirectory;
            try
            {

            //remove any SVLs currently stored for these standIDs
            SVLDumper dumper = new SVLDumper("", "", inputSimulationId,"");
            // Old forest SVLs are removed before loading, so repeated runs do not leave
            // duplicates.
            dumper.RemoveAllForestSVLs(InputDbNameWithPath);

            MakelistResultsLoader results = new MakelistResultsLoader(InputStandInitializationId, pathToOutput , false, tempDBPath);
            results.Load();

            results.Dispose();

            // Forcing finalizers releases the Access file lock held by the loader so the database
            // file can be moved.
            System.GC.Collect();
            System.GC.WaitForPendingFinalizers();

            
            // The loaded copy replaces the original input database.
            MoveFile(tempDBPath, pathToInputMDB);
            }
            finally
            {
            // Restores InputDbPath to the original folder, also when an earlier step throws.
            Global.Options.getInstance().InputDbPath = System.IO.Path.GetDirectoryName(pathToInputMDB);
            }

            if (Global.Options.getInstance().PreserveTempFiles)
            {
                PreserveSimulationStageTempFiles(Global.Options.MakelistSubDirectory);
            }
            return pathToOutput;
        }
    }
}
