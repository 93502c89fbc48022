/*
 * Runs one simulation through a fixed series of optional steps chosen by the bit flags in the
 * description's options: a makelist stage, loading its results, building CBM input, running CBM,
 * loading CBM results and copying the run folders back under the project. Run must be called
 * first, because it stores the description that CheckOption, TotalTasks and ProjectPath read. Each
 * step first sets Status, which writes to the console and a per-run log file, and advances a step
 * counter used for Progress. External executables are started as child processes and polled until
 * they exit, and Dispose can kill the one in progress.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using System.ServiceModel;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Text;
using CBMRunClient.ServiceReference1;
namespace CBMRunClient
{
    /// <summary>
    /// Holds a thread together with a simulation set; Process runs the set on whatever thread calls
    /// it, and nothing in the pair starts the thread itself.
    /// </summary>
    public class SimulationSetThreadPair
    {
        public Thread thread;
        public SimulationSet simulationSet;

        public void Process()
        {
            simulationSet.Run();
        }
    }

    /// <summary>
    /// Plain holder pairing an error with a status value.
    /// </summary>
    public class SimulationReport
    {
        public Exception Error;
        public SimulationStatus Status;
    }

    /// <summary>
    /// One SimulationRunner per execution thread
    /// </summary>
    public class SimulationRunner : IDisposable
    {
        #region CONSTANTS
        /// <summary>
        /// Created inside the per-simulation folder by Run with FileMode.Create, so each run
        /// replaces the log left by an earlier run of the same input simulation.
        /// </summary>
        public const string logfilename = "log.txt";
        #endregion

        #region DIRECTORY PATHS
        /// <summary>
        /// These paths are built in field initializers, so they are fixed when the runner is
        /// constructed and do not follow later changes to Global.Options.
        /// </summary>
        private string MakelistExecutableDirectory = Path.Combine(Global.Options.StartupPath, "Admin\\Executables\\Makelist.exe");
        private string MakelistRunDirectory = Path.Combine(Global.Options.getInstance("", true).SimulationSchedulerWorkingDirectory, Global.Options.MakelistSubDirectory);

        private string CBMExecutableDirectory = Path.Combine(Global.Options.StartupPath, "Admin\\Executables\\CBM.exe");
        private string CBMRunDirectory = Path.Combine(Global.Options.getInstance("", true).SimulationSchedulerWorkingDirectory, Global.Options.CbmRunSubDirectory);
        #endregion

        /// <summary>
        /// The most recently started external process, kept in a field so Dispose can kill it while
        /// Run is still polling it.
        /// </summary>
        private Process processToExecute = null;
        StreamWriter logfile;
        SimulationDescription simulationDescription;
        public int TotalTasks
        {
            get
            {
                if (simulationDescription == null)
                {
                    //in this case its from a component that runs from the gui.
                    //we make total taks == 1 so it doesn't DivideByZero
                    return 1;
                }

                //get all of the options that are set for TYPE SimulationOptions
                int numOps = Enum.GetValues(typeof(SimulationOptions)).Length;

                // Counts the set bits among the lowest numOps bits, one per enum value; for
                // example options with bits 0, 2 and 5 set give 3.
                int tasks = 0;
                for (int i = 0; i < numOps; i++)
                {
                    int mask = (int)simulationDescription.options;
                    if (((mask >> i) & 1) == 1)
                    {
                        //This bit is set
                        tasks++;
                    }
                }

                return tasks;
            }
        }

        #region PROGRESS
        /// <summary>
        /// Raw value, which can fall outside 0 to 100; the Progress getter filters it.
        /// </summary>
        private int progress = 0;
        private string status = "";

        /// <summary>
        /// Does nothing until Run has opened the log file; each line is flushed at once so the file
        /// stays current while long steps run.
        /// </summary>
        public void WriteLogLine(string text)
        {
            if (logfile != null)
            {
                //The console should always see this
                Console.WriteLine(text);

                logfile.WriteLine(text);
                logfile.Flush();
            }
        }

        public string Status
        {
            get
            {
                return status;
            }
            // Every status change is also logged, which is how the step sequence reaches the log
            // file.
            private set
            {
                status = value;
                WriteLogLine(value);
            }
        }

        #region Last Exception Override
        /// <summary> Error contained in the status string </summary>
        public Exception LastException
        {
            get;
            set;
        }
        #endregion

        public int Progress
        {
            get
            {
                // Values outside 0 to 100 read as 0; for example, a step counter of 3 against 2
                // tasks gives 150, which is reported as 0.
                if (progress <= 100 && progress >= 0)
                    return progress;
                else
                    return 0;
            }
            private set
            {
                progress = value;
            }
        }

        /// <summary>
        /// The parameter shadows the TotalTasks property. For example, step 1 of 4 gives 25, and
        /// step 1 of 3 gives 33.33, which rounds to 33.
        /// </summary>
        private void UpdateProgress(int tasknum, int TotalTasks)
        {
            progress = Convert.ToInt32((Convert.ToDouble(tasknum) /
                    Convert.ToDouble(TotalTasks)) * 100.0);
        }
        #endregion

        #region Run
        /// <summary>
        /// Failures do not escape this method except from opening the log; callers learn of them
        /// through Status and LastException.
        /// </summary>
        public void Run(SimulationDescription simulationDescription)
        {
            // Cleared first so that a failure from an earlier run on this instance is not reported
            // for this one.
            LastException = null;
            this.simulationDescription = simulationDescription;
            // The description must be stored before this line, because ProjectPath reads it. The
            // log folder is keyed by InputSimulationID, whereas ProjectPath is looked up by
            // SimulationID.
            string desiredPath = System.IO.Path.Combine(ProjectPath, this.simulationDescription.InputSimulationID + "");
            if (!System.IO.Directory.Exists(desiredPath))
                System.IO.Directory.CreateDirectory(desiredPath);
            // Opened outside the try, so the finally block below always has an open writer to
            // close.
            logfile = new StreamWriter(System.IO.File.Open(System.IO.Path.Combine(desiredPath, logfilename), System.IO.FileMode.Create));
            int tasknum = 0;
            try
            {
                //create cbmproj
                string filePath = simulationDescription.ProjectDirectory + "\\" + System.IO.Path.GetFileNameWithoutExtension(simulationDescription.FileName) + ".cbmproj";
                // Any existing project file with the database's base name is removed before the
                // options are loaded from that path.
                if (System.IO.File.Exists(filePath))
                {
                    System.IO.File.Delete(filePath);
                }
                Global.Options.getInstance("", true).InputDbFileName = simulationDescription.FileName;
                Global.Options.getInstance("", true).InputDbPath = simulationDescription.ProjectDirectory;
                Global.Options.getInstance(filePath, true);

                #region Run Makelist
                // The three makelist modes form one else-if chain: RunMakelist takes precedence
                // over DumpMakelistSVLs, which takes precedence over UseExistingMakelistInput, so
                // at most one of them runs.
                if (CheckOption(SimulationOptions.RunMakelist))
                {
                    // Wipes the whole working directory, so both run folders start empty.
                    ClearTempDirectory();
                    if (Global.Options.getInstance("", true).UseCUDAMakelist)
                    {
                        int GPUChunkSize = Global.Options.getInstance("", true).GPUChunkSize;
                        // Stream type is 2 when a positive chunk size is set and 0 otherwise; a
                        // chunk size of 512 makes the last two arguments "2 512".
                        int StreamType = 0;
                        if (GPUChunkSize > 0)
                            StreamType = 2;
                        Status = this.simulationDescription.ToString() + ": running makelist";
                        UpdateProgress(tasknum++, TotalTasks);
                        processToExecute = new Process();
                        // The arguments are, in order: the quoted database path, the input
                        // simulation ID, the quoted output folder, the stream type and the chunk
                        // size.
                        processToExecute.StartInfo = new ProcessStartInfo(Global.Options.StartupPath + "\\Admin\\Executables\\CudaMakelist\\Executor.exe",
                            " \"" + this.ProjectPath + "\\" + simulationDescription.FileName +"\" " + simulationDescription.InputSimulationID + " \"" + Path.Combine(MakelistRunDirectory, "output") + "\" " + StreamType + " " + GPUChunkSize);
                        processToExecute.Start();
                        // This branch waits only for the process to exit and reads no exit code or
                        // failure marker.
                        while (!processToExecute.HasExited)
                        {
                            Thread.Sleep(1);
                        }
                        Status = this.simulationDescription.ToString() + ": moving makelist results";
                        UpdateProgress(tasknum++, TotalTasks);
                        MoveMakelistResults(Path.Combine(MakelistRunDirectory, "output"));
                    }
                    else
                    {
                        Status = this.simulationDescription.ToString() + ": creating makelist files";
                        UpdateProgress(tasknum++, TotalTasks);
                        CreateMakelistFiles(this.simulationDescription.SimulationID);
                        Status = this.simulationDescription.ToString() + ": copying makelist executable";
                        UpdateProgress(tasknum++, TotalTasks);
                        CopyMakelist();
                        Status = this.simulationDescription.ToString() + ": running makelist";
                        UpdateProgress(tasknum++, TotalTasks);
                        RunMakelist();
                        Status = this.simulationDescription.ToString() + ": moving makelist results";
                        UpdateProgress(tasknum++, TotalTasks);
                        MoveMakelistResults(Path.Combine(MakelistRunDirectory, "output"));
                    }
                }
                else if (CheckOption(SimulationOptions.DumpMakelistSVLs))
                {
                    ClearTempDirectory();
                    Status = this.simulationDescription.ToString() + ": dumping makelist SVLs";
                    UpdateProgress(tasknum++, TotalTasks);
                    DumpMakelistSVLs(this.simulationDescription.SimulationID);
                }
                else if (CheckOption(SimulationOptions.UseExistingMakelistInput))
                {
                    // Reads the output folder under ProjectPath\InputSimulationID\Makelist, which
                    // is where CopyMakelistDirectory puts an earlier run's makelist folder. The
                    // working directory is not cleared in this mode.
                    MoveMakelistResults(System.IO.Path.Combine(System.IO.Path.Combine(this.ProjectPath, this.simulationDescription.InputSimulationID.ToString()), "Makelist\\output"));
                }
                #endregion

                #region Load Makelist Results
                if (CheckOption(SimulationOptions.LoadMakelistResults))
                {
                    Status = this.simulationDescription.ToString() + ": loading Makelist results";
                    UpdateProgress(tasknum++, TotalTasks);
                    LoadMakelistResults(this.simulationDescription.SimulationID);
                }
                #endregion

                #region Create CBM Files
                // Each of these two steps advances the counter, so this option adds two steps to
                // the counter but only one set bit to TotalTasks.
                if (CheckOption(SimulationOptions.CreateCBMInput))
                {
                    Status = this.simulationDescription.ToString() + ": creating CBM files";
                    UpdateProgress(tasknum++, TotalTasks);
                    CreateCBMFiles(this.simulationDescription.SimulationID);
                    Status = this.simulationDescription.ToString() + ": creating indicate.inf";
                    UpdateProgress(tasknum++, TotalTasks);
                    CreateIndicateinf();
                }
                #endregion

                #region Run CBM
                if (CheckOption(SimulationOptions.RunCBM))
                {
                    Status = this.simulationDescription.ToString() + ": copying CBM executable";
                    UpdateProgress(tasknum++, TotalTasks);
                    CopyCBM();
                    Status = this.simulationDescription.ToString() + ": running CBM";
                    UpdateProgress(tasknum++, TotalTasks);
                    RunCBM();
                }
                #endregion

                #region Load CBM Results
                if (CheckOption(SimulationOptions.LoadCBMResults))
                {
                    Status = this.simulationDescription.ToString() + ": loading CBM results";
                    UpdateProgress(tasknum++, TotalTasks);
                    RunLoader(this.simulationDescription.SimulationID);
                }
                #endregion

                #region Copy Makelist run directory
                if (CheckOption(SimulationOptions.CopyMakelistResults))
                {
                    Status = this.simulationDescription.ToString() + ": copying makelist run directory";
                    UpdateProgress(tasknum++, TotalTasks);
                    CopyMakelistDirectory();
                }
                #endregion

                #region Copy cbm run directory
                if (CheckOption(SimulationOptions.CopyCBMResults))
                {
                    Status = this.simulationDescription.ToString() + ": copying cbm run directory";
                    UpdateProgress(tasknum++, TotalTasks);
                    CopyCBMDirectory();
                }
                #endregion

                // Success and failure both reset progress to 0, so only Status shows which outcome
                // occurred.
                Status = "done";
                UpdateProgress(0, 1);
            }
            catch (Exception e)
            {
                StringBuilder errorstatus = new StringBuilder();
                errorstatus.Append("Simulation Failed: ");
                errorstatus.AppendLine(e.Message);
                errorstatus.AppendLine(e.StackTrace);
                Status = errorstatus.ToString();
                LastException = e;
                UpdateProgress(0, 1);
            }
            finally
            {
                logfile.Close();
            }
        }

        /// <summary>
        /// True only when every bit of Option is set; for example, options of RunMakelist|RunCBM
        /// make CheckOption(RunCBM) true. A null description throws.
        /// </summary>
        public bool CheckOption(SimulationOptions Option)
        {
            return ((simulationDescription.options & Option) == Option);
        }

        /// <summary>
        /// Deletes the whole working directory, including both the makelist and CBM run folders.
        /// The current directory is moved to the root of the working directory's drive first,
        /// because Windows cannot delete a directory that is the current one.
        /// </summary>
        private void ClearTempDirectory()
        {
            string tempDir = Global.Options.getInstance("", true).SimulationSchedulerWorkingDirectory;
            Directory.SetCurrentDirectory(Path.GetPathRoot(Path.GetFullPath(tempDir)));
            if (Directory.Exists(tempDir))
            {
                Directory.Delete(tempDir, true);
            }
            Directory.CreateDirectory(tempDir);
        }

        private void CreateMakelistFiles(int SimulationID)
        {
            createMakelistFiles.MakelistFileCreator.Main(new string[] { SimulationID.ToString() });
        }

        private void CopyMakelist()
        {
            // Overwrites any copy already in the run directory.
            File.Copy(MakelistExecutableDirectory, MakelistRunDirectory + "\\Makelist.exe", true);
        }

        /// <summary>
        /// The current directory is process-wide. It is restored only on the normal path, so a
        /// thrown failure leaves it set to the run directory.
        /// </summary>
        private void RunMakelist()
        {
            string oldpath = Directory.GetCurrentDirectory();
            Directory.SetCurrentDirectory(MakelistRunDirectory);
            
            using (processToExecute = Process.Start(MakelistRunDirectory + "\\Makelist.exe"))
            {
                while (!processToExecute.HasExited)
                {
                    System.Threading.Thread.Sleep(1);
                }
                // Failure is detected only by a temp\failure marker file in the run directory,
                // since the exit code is not read.
                if (File.Exists(Path.Combine(MakelistRunDirectory, "temp\\failure")))
                {
                    throw new ApplicationException("Makelist failed");
                }
            }
            Directory.SetCurrentDirectory(oldpath);
        }

        private void LoadMakelistResults(int SimulationID)
        {
            MakelistSVLLoader.SVLLoader.Main(new string[] { SimulationID.ToString() });
        }

        private void DumpMakelistSVLs(int SimulationID)
        {
            DumpMakelistSVL.MakelistSVLDumper.Main(new string[] { SimulationID.ToString() });
        }

        /// <summary>
        /// Copies files without moving them: only top-level files whose extension is exactly ".ini"
        /// go to the CBM input folder, which is created if needed, and then the database file is
        /// copied to the root of the working directory.
        /// </summary>
        private void MoveMakelistResults(string makelistOutputPath)
        {
            //copy all the ini files
            string[] newspatialfiles = Directory.GetFiles(makelistOutputPath);
            foreach (string file in newspatialfiles)
            {
                if (System.IO.Path.GetExtension(file) == ".ini")
                {
                    if (!Directory.Exists(System.IO.Path.Combine(this.CBMRunDirectory, "input\\")))
                        System.IO.Directory.CreateDirectory(System.IO.Path.Combine(CBMRunDirectory, "input\\"));
                    File.Copy(file, System.IO.Path.Combine(System.IO.Path.Combine(CBMRunDirectory, "input\\"), System.IO.Path.GetFileName(file)), true);
                }
            }
            {
                // The database copy is overwritten on every call, so the working directory always
                // holds the project's current file.
                string sourcePath = Path.Combine(this.simulationDescription.ProjectDirectory, this.simulationDescription.FileName);
                string destPath = Path.Combine(Global.Options.getInstance("", true).SimulationSchedulerWorkingDirectory, this.simulationDescription.FileName);
                File.Copy(sourcePath, destPath, true);
            }
        }

        private void CreateCBMFiles(int SimulationID)
        {
            createCBMFiles.CBMFileCreator.Main(new string[] { SimulationID.ToString() });
            // Building CBM input also writes the makelist SVL dump, so the CreateCBMInput step
            // includes that dump.
            DumpMakelistSVLs(SimulationID);
        }

        private void CreateIndicateinf()
        {
            StreamWriter writer = new StreamWriter(File.Create(System.IO.Path.Combine(CBMRunDirectory, "indicate.inf")));
            writer.WriteLine(0);
            writer.Close();
        }

        private void CopyCBM()
        {
            //need to copy all the dlls and the exe
            string [] dlls = {
                "CanFIRE_core.db", "CanFireDll.dll", "sqlite3.dll"
            };
            foreach (string filename in dlls)
            {
                // The support files are looked up in a CanFireDLL folder next to the CBM
                // executable.
                string path = Path.Combine(Path.Combine(Path.GetDirectoryName(CBMExecutableDirectory), "CanFireDLL"), filename);
                // Support files that are missing are skipped; a copy left by an earlier run is
                // overwritten.
                if (File.Exists(path))
                    File.Copy(path, Path.Combine(CBMRunDirectory, filename), true);
            }
            // Unlike the support files, a missing executable is not skipped; the copy throws and
            // fails the run.
            File.Copy(CBMExecutableDirectory, CBMRunDirectory + "\\CBM.exe", true);
        }

        private void RunCBM()
        {
            string oldpath = Directory.GetCurrentDirectory();
            Directory.SetCurrentDirectory(CBMRunDirectory);
            using (processToExecute = Process.Start(CBMRunDirectory + "\\CBM.exe"))
            {
                while (!processToExecute.HasExited)
                {
                    System.Threading.Thread.Sleep(1);
                }
                // As with makelist, failure is signalled by the temp\failure marker and not by the
                // exit code.
                if (File.Exists(Path.Combine(CBMRunDirectory, "temp\\failure")))
                {
                    throw new ApplicationException("CBM failed");
                }
            }
            Directory.SetCurrentDirectory(oldpath);
        }

        private void RunLoader(int SimulationID)
        {
            // A nonzero return becomes an exception, which Run's catch turns into a failed status.
            if (LoaderCL.Loader.Main(new string[] { SimulationID.ToString() }) != 0)
                throw new ApplicationException("CBM results loading failed");
        }

        private string ProjectPath
        {
            get
            {
                // Looked up on every access from SimulationID, so it needs the description that
                // Run stores.
                return Path.GetDirectoryName(SimulationManager.GetProjectFullPath(simulationDescription.SimulationID));
            }
        }

        private void CopyMakelistDirectory()
        {
            // The destination is ProjectPath\InputSimulationID\Makelist, the same place the
            // UseExistingMakelistInput mode reads from.
            CopyAll(new DirectoryInfo(MakelistRunDirectory), new DirectoryInfo(Path.Combine(Path.Combine(ProjectPath, simulationDescription.InputSimulationID.ToString()), "Makelist")));
        }
        private void CopyCBMDirectory()
        {
            // The destination is ProjectPath\InputSimulationID\CBMRun.
            CopyAll(new DirectoryInfo(CBMRunDirectory), new DirectoryInfo(Path.Combine(Path.Combine(ProjectPath, simulationDescription.InputSimulationID.ToString()), "CBMRun")));
        }

        /// <summary>
        /// Recursively merges source into target: files of the same name are overwritten, and files
        /// already in the target that are absent from the source are kept.
        /// </summary>
        private static void CopyAll(DirectoryInfo source, DirectoryInfo target)
        {
            if (!Directory.Exists(target.FullName))
            {
                Directory.CreateDirectory(target.FullName);
            }
            // Copy each file into it’s new directory.
            foreach (FileInfo fi in source.GetFiles())
            {
                fi.CopyTo(Path.Combine(target.ToString(), fi.Name), true);
            }

            // Copy each subdirectory using recursion.
            foreach (DirectoryInfo diSourceSubDir in source.GetDirectories())
            {
                DirectoryInfo nextTargetSubDir =
                    target.CreateSubdirectory(diSourceSubDir.Name);
                CopyAll(diSourceSubDir, nextTargetSubDir);
            }
        }


        /// <summary>
        /// Kills only the most recently started process, and only InvalidOperationException is
        /// caught. The log writer is not touched here.
        /// </summary>
        public void Dispose()
        {
            if (processToExecute != null)
            {
                try
                {
                    processToExecute.Kill();
                }
                catch (InvalidOperationException)
                {
                    //don't worry about it. This happens if HasExited was true when we ran .Kill()
                }
                processToExecute = null;
            } 
        }
        #endregion
    }
}
