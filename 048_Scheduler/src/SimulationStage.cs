using System;
using System.IO;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.Diagnostics;
using ArchiveIndexDataset;
using Global;
using Logger;
using Retrievers;
using LogIcons = Logger.EnumModule.LogIcons;

namespace Scheduler
{
	/// <summary>
	/// Base for all strategy classes
	/// </summary>
	public abstract class SimulationStage : ScheduleItem
	{
		protected string simulationName;
		private static string currentSimulationName;
		private string projectResultsPath;
		protected int inputSimulationId;
		protected string executableName;
		protected string pathToExecutable;
		protected string stageName;

		#region Operations
		/// <summary>
		/// Abstract method to load the simulation results (typically from the project output directory)
		/// into the "ArchiveIndexSimulation" database " under the "archiveIndexSimulationId" row
		/// </summary>
		/// <param name="archiveIndexSimulationId">archive index simulation row identifier</param>
		public abstract string LoadResultsToDatabase(int archiveIndexSimulationId);

		/// <summary>
		/// Constructor.
		/// </summary>
		/// <param name="path">scheduled item working directory</param>
		protected SimulationStage(string path) : base(path)
		{
			exitedWithSuccess = true;
		}

		/// <summary>
		/// Operations to move input files from output directories to input directories
		/// </summary>
		protected virtual void PrepareInputFiles()
		{
		}

		protected bool IsMonteCarlo
		{
			get
			{
				bool isMonteCarlo = false;
				switch ( Options.getInstance().ReportType )
				{
					case (int) Options.ProjectTypes.FullAnalysisMonteCarlo:      // fall through
					case (int) Options.ProjectTypes.NonParallelAnalysisMonteCarlo:    // fall through
					case (int) Options.ProjectTypes.EPAMonteCarlo:    // fall through
					case (int) Options.ProjectTypes.EPANonParallelMonteCarlo:
						isMonteCarlo = true;
						break;
				}
				return isMonteCarlo;
			}
		}

		protected virtual void AppendFilesToFiles(string sourceDirectory, string targetDirectory, string patternToMatch)
		{
			if ( patternToMatch == null )
			{
				throw new ApplicationException(StringUtilities.GetStringResource("SimSchedAppendFilePatternArg"));
			}
			string[] matchingFiles = Directory.GetFiles(sourceDirectory, patternToMatch);
			foreach ( string filePath in matchingFiles )
			{
				// The same file name is used on both sides, so each match is appended to a file of
				// that name in the target directory. File.AppendText creates the target if it is
				// absent.
				AppendFileToFile(Path.Combine(sourceDirectory, Path.GetFileName(filePath)), Path.Combine(targetDirectory, Path.GetFileName(filePath)));
			}
		}

		protected virtual void DeleteFiles(string directory, string patternToMatch)
		{
			if ( patternToMatch == null )
			{
				throw new ApplicationException(StringUtilities.GetStringResource("SimSchedDeleteFilePatternArg"));
			}
			string[] matchingFiles = Directory.GetFiles(directory, patternToMatch);
			foreach ( string filePath in matchingFiles )
			{
				// Each match is rebuilt from the directory and its bare file name, so only files
				// directly inside the directory are removed. An empty match list deletes nothing.
				File.Delete(Path.Combine(directory, Path.GetFileName(filePath)));
			}
		}

		/// <summary>
		/// Read all the lines from file1.txt and append them to file2.txt
		/// </summary>
		/// <param name="sourceFilePath">path to source directory</param>
		/// <param name="targetFilePath">path to target directory</param>
		protected virtual void AppendFileToFile(string sourceFilePath, string targetFilePath)
		{
			// The whole source is read into memory before the retry loop, so retries never reread
			// it. Every line ends with "\n" whatever the source used, and a final line gains a
			// newline even if the source lacked one.
			TextReader streamReader1 = File.OpenText(sourceFilePath);
			StringBuilder builder = new StringBuilder();
			string line;
			while ((line = streamReader1.ReadLine()) != null)
			{
				line = line + "\n";
				builder.Append(line);
			}

			bool fileAppended = false;
			// To deal with file-locking issues, we'll attempt the write 100 times, or as long as it takes
			//  to avoid an exception. This may lead to a really long-running process, but it should work.
			int numberOfAttempts = 0;
			// Retries come one minute apart and stop once the count passes
			// Numeric.LockedFileAccessRetryAttempts. With a limit of 100, the 101st failure throws
			// after roughly 100 minutes of waiting.
			while ( !fileAppended )
			{
				try
				{
					numberOfAttempts++;
					TextWriter writer = File.AppendText(targetFilePath);
					// File is opened. To be written to.
					writer.Write(builder);
					// The reader is closed only after a successful append. If every attempt fails,
					// the reader stays open when the exception leaves.
					streamReader1.Close();
					writer.Close();
					fileAppended = true;
				}
				catch ( Exception e )
				{
					Log.WriteLine(string.Format("Cannot access file: {0:G}. Error: {1:G}. Trying again...", targetFilePath, e.ToString()), LogIcons.Warning);
					Thread.Sleep(60000);
				}
				finally
				{
					// This runs after every attempt, including the one that succeeds. A write that
					// succeeds on attempt 101 still throws here.
					if ( numberOfAttempts > (int) Numeric.LockedFileAccessRetryAttempts )
					{
						string msg = "Sorry, file: {0:G} is locked and cannot be accessed after {1:G} attempts.";
						msg = string.Format(msg, targetFilePath, numberOfAttempts);
						throw new ApplicationException(msg);
					}
				}
			}
		}

		public virtual void ClearPreviousTempFiles()
		{
			// Only the contents are removed; the working directory itself stays. If the directory
			// is missing, nothing happens.
			if ( Directory.Exists(WorkingDirectory) )
			{
				string[] files = Directory.GetFiles(WorkingDirectory);
				foreach ( string file in files )
				{
					File.Delete(file);
				}
				string[] subdirectories = Directory.GetDirectories(WorkingDirectory);
				foreach ( string directory in subdirectories )
				{
					Directory.Delete(directory, true);
				}
			}
		}

		/// <summary>
		/// Copy file from source path to target path, overwriting target.
		/// </summary>
		/// <param name="sourceFilePath">path to source directory</param>
		/// <param name="targetFilePath">path to target directory</param>
		protected virtual void CopyFile(string sourceFilePath, string targetFilePath)
		{
			try
			{
				// File.Copy is called without overwrite, so the target must be deleted first.
				// Deleting a target that does not exist is not an error.
				File.Delete(targetFilePath);                                                  // just in case there's a read-only file there
				File.Copy(sourceFilePath, targetFilePath);
				Log.WriteLine(string.Format("copying: {0:G} to: {1:G} (overwrite on).", sourceFilePath, targetFilePath), LogIcons.Info);
			}
			catch ( Exception e )
			{
				Log.WriteLine(Alert("ExceptionOccurred", string.Format(StringUtilities.GetStringResource("CopyingAFile"), sourceFilePath), e.Message), LogIcons.Error);
				// The rethrow resets the stack trace to this method. Callers still get the
				// original exception type after the error is logged.
				throw e;
			}
		}

		/// <summary>
		/// Move file from source path to target path, overwriting target and deleting source.
		/// </summary>
		/// <param name="sourceFilePath">path to source directory</param>
		/// <param name="targetFilePath">path to target directory</param>
		protected virtual void MoveFile(string sourceFilePath, string targetFilePath)
		{
			try
			{
				// A move is a copy followed by a delete, so a failure between the two leaves the
				// file in both places.
				CopyFile(sourceFilePath, targetFilePath);
				File.Delete(sourceFilePath);
				Log.WriteLine(string.Format("deleting: {0:G}.", sourceFilePath), LogIcons.Info);
				Log.WriteLine(string.Format("moving (copy + delete): {0:G} to: {1:G} (overwrite on).", sourceFilePath, targetFilePath), LogIcons.Info);
			}
			catch ( Exception e )
			{
				Log.WriteLine(Alert("ExceptionOccurred", StringUtilities.GetStringResource("MovingAFile") + sourceFilePath, e.Message), LogIcons.Error);
				throw e;
			}
		}

		#endregion
		#region Properties

		public static string CurrentSimulationName
		{
			get
			{
				return currentSimulationName;
			}
			set
			{
				currentSimulationName = value;
			}
		}

		private bool IsPreparedToRun()
		{
			try
			{
				// The static name is captured here and cleaned of invalid characters in Run. That
				// way the cleaning never alters the shared static value.
				simulationName = CurrentSimulationName;
				// This lowers the calling thread, not only the worker thread, for the rest of its
				// life.
				Thread.CurrentThread.Priority = ThreadPriority.BelowNormal;
				SetRunInProgress(true);
				LogStatus(true, stageName);
				PrepareInputFiles();
				SetupProcessToExecute();
				return true;
			}
			catch ( Exception e )
			{
                Trace.WriteLine(e.ToString());
				throw e;
			}
		}

		private void SetStatusComplete()
		{
			SetRunInProgress(false);
			// Both flags are chosen so that CleanUp neither kills the process nor requeues the
			// item. It only rejects pending row changes.
			CleanUp(false, true);
			LogStatus(false, stageName);
			return;
		}

		protected static bool SkipNormalResultsLoader
		{
			get
			{
				bool skipNormalResultsLoader = false;
				switch ( Options.getInstance().ReportType )
				{
					case (int) Options.ProjectTypes.FullAnalysisMonteCarlo:      // fall through
					case (int) Options.ProjectTypes.NonParallelAnalysisMonteCarlo:
						skipNormalResultsLoader = true;   // these options have their own results loaders
						break;
				}
				return skipNormalResultsLoader;
			}
		}

		public override string Run(int archiveIndexSimulationId)
		{
			try
			{
				// Preparation runs inside a transaction wrapper. IsPreparedToRun returns true or
				// throws, so the null return covers only what the wrapper itself returns.
				if ( ! Utilities.WrapDelegateInTransaction(new Utilities.DelegateBoolTransaction(IsPreparedToRun), true) )
				{
					return null;
				}

				if ( SkipNormalResultsLoader )
				{
					// The Monte Carlo types named in SkipNormalResultsLoader share one results
					// directory. All other types get a directory per simulation, named
					// "<simulation name> <results dir>".
					ProjectResultsPath = Path.Combine(Path.GetDirectoryName(InputDbNameWithPath), CommonInputFiles.ProjectResultsDirectory);
				}
				else
				{
					// remove any invalid characters from the path
					// get a list of the invalid file name characters
					foreach ( char ch in Path.GetInvalidFileNameChars() )
					{
						// remove that character from the path
						simulationName = simulationName.Replace(ch.ToString(),"");
					}
					ProjectResultsPath = Path.Combine(Path.GetDirectoryName(InputDbNameWithPath), simulationName + " " + CommonInputFiles.ProjectResultsDirectory);
				}

				processThread.Priority = ThreadPriority.BelowNormal;
				processThread.IsBackground = true;
				processThread.Start();

				// The monitor thread checks for crash dialogs every 10 seconds in addition to the
				// worker's own 1-second check. The worker may be blocked waiting on the process
				// and cannot close a dialog itself.
				while ( ! processThread.Join(10 * (int) ScheduleItem.TimeSpan.OneSecond) )
				{
					Trace.WriteLine("Waiting for simulation stage...");
					CheckForMemoryErrorMessageBox(); // does nothing, unless the executable screws up elsewhere
				}

				// Join with a timeout has already returned true by this point, so this call
				// returns at once.
				processThread.Join();

				// exitedWithSuccess is static and set by the worker thread. It reflects only
				// whether starting and waiting threw, not the process exit code.
				if ( !exitedWithSuccess )
				{
					throw new ApplicationException(string.Format(StringUtilities.GetStringResource("SimSchedSimStgFailed"), stageName));
				}

				string msg = LoadResultsToDatabase(archiveIndexSimulationId);
                // The item is marked done only after the results load. If the load throws, the
                // item stays in progress.
                Utilities.WrapDelegateInTransaction(new Utilities.DelegateTransaction(SetStatusComplete), true);
				return msg;
			}
			catch ( Exception e )
			{
				// Every failure is rewrapped with the concrete stage type name. The original
				// exception is carried only in the message.
				e = new ApplicationException(ScheduleItem.Alert("SimulationError", GetType().ToString(), e.Message));
				throw e;
			}
		}

		protected virtual void CopyOutputDirectory()
		{
		}

		protected virtual bool IsCompletedAtNull
		{
			get
			{
				return false;
			}
		}

		public void LogPreviousCompletion()
		{
			string msg = "Previously completed " + stageName + ": " + Name + " (id:" + Id.ToString();
			if ( !IsCompletedAtNull )
			{
				// When IsCompletedAtNull is true, the closing parenthesis is never appended to the
				// message.
				msg = msg + ") at: " + CompletedAt.ToLongDateString();
			}
			Log.WriteLine(msg, LogIcons.Info);
		}

		#endregion
		#region Nested thread operations

		/// <summary>
		/// Prepare base command line process to run.
		/// </summary>
        public virtual void SetupProcessToExecute()
		{
			// start with the current working directory of the strategy
			// find out the base executable name
			if ( ! File.Exists(Path.Combine(PathToExecutable, ExecutableName)) )
			{
				string message = string.Format(StringUtilities.GetStringResource("ProgramNotFound"), ExecutableName);
				if ( Log.getInstance().IsInteractive )
				{
					MessageBox.Show(message);
				}
				throw new ApplicationException(message);
			}

			// set up the base command line process
			if ( processToExecute != null )
			{
				// A previous process is killed only if CleanUp is given an exception or an invalid
				// item. This call passes neither, so it only rejects row changes.
				CleanUp(false, true);                                // close any existing executables
			}
			processToExecute = new Process();
			processToExecute.StartInfo.WorkingDirectory       = WorkingDirectory;
			processToExecute.StartInfo.UseShellExecute        = false;
			processToExecute.StartInfo.WindowStyle            = ProcessWindowStyle.Hidden;
			processToExecute.StartInfo.CreateNoWindow         = true;

			// copy executable from the install directory to the current working directory
			CopyFile(Path.Combine(PathToExecutable, ExecutableName), Path.Combine(WorkingDirectory, ExecutableName));
			// The copy in the working directory is run, not the installed one. Each run therefore
			// uses its own file, and the install folder is never locked.
			processToExecute.StartInfo.FileName = Path.Combine(WorkingDirectory, ExecutableName);

			// Create the thread object, passing in the thread delegate is using the shared RunProcess method
			processEntryPoint = new ThreadStart(RunThread);

			processThread = new Thread(processEntryPoint);
			processThread.Name = "Run Scheduler Thread";
            return;
		}

		/// <summary>
		/// This reads redirected streams, but SetupProcessToExecute does not set
		/// RedirectStandardError or RedirectStandardOutput. Reading them requires both flags.
		/// </summary>
		private static void LogStandardOutputAndError()
		{
			// If CBM does throw an exception, it seems to always do so after finishing
			// the solution step - however, none of the output will make it to disk, since
			// so many operations are conducted on an in-memory dataset.
			// The solution used here is to read the console output in the master thread
			// and log it to the archive index.
			string error = processToExecute.StandardError.ReadToEnd();
			if ( error.Length > 0 )
			{
				// Standard output is read only when there was error text. Reading stderr to the
				// end first can block if the process fills the stdout pipe.
				string output = processToExecute.StandardOutput.ReadToEnd();
				Trace.WriteLine(output);
				Trace.WriteLine(error);

				string outputAndErrorText = output + "\n\n" + error;
				if ( Log.getInstance().IsInteractive )
				{
					MessageBox.Show(outputAndErrorText);
				}
				Log.WriteLine(outputAndErrorText, LogIcons.Error);
			}
		}

        protected static void RunThread()
		{
			try
			{
				// These snapshots are taken before the simulation starts, so a process that
				// appears later is not watched by CloseProcessWindow.
				cbmProcesses = Process.GetProcessesByName("cbm");
				windowsCsrssProcesses = Process.GetProcessesByName("csrss");
				windowsDrWatsonProcesses = Process.GetProcessesByName("drwtsn32");

				processToExecute.Start();
				Log.WriteLine(StringUtilities.GetStringResource("SimSchedStartedSimStg"), LogIcons.Info);

				// The 1-second poll lets crash dialogs be closed while waiting. Without it, a
				// modal error box would keep the process from ever exiting.
				while ( ! processToExecute.WaitForExit(1000) )
				{
					CheckForMemoryErrorMessageBox();
				}
				Log.WriteLine(StringUtilities.GetStringResource("SimSchedFinishedSimStg"), LogIcons.Info);    // want to see task start and finish
				exitedWithSuccess = true;
			}
			catch ( Exception e )
			{
				Log.WriteLine(StringUtilities.GetStringResource("SimSchedSimStgThreadEx") + e.Message, LogIcons.Error);
				exitedWithSuccess = false;
			}
			finally
			{
                try
                {
                    // The process is always killed and released when the thread ends, whether it
                    // succeeded or not. KillProcess also sets the shared static to null.
                    KillProcess();
                }
                catch ( Exception e )
                {
                    Trace.WriteLine("caught exception while cleaning up simulation thread: " + e.ToString());
                }
			}
		}

		/// <summary>
		/// Close any error message windows associated with the process
		/// </summary>
		private static void CloseProcessWindow(Process[] processes)
		{
			foreach ( Process progressToMonitor in processes )
			{
				// Instead of looking for our executable's title (since we don't know what it is...) we will search
				// through all open children for this process. Those children are identified by their main window. Kill the first
				// thing we find.
				int hwnd = (int) progressToMonitor.MainWindowHandle;
				if ( hwnd != 0 )
				{
					CloseWindow(hwnd);
					// This throw escapes CheckForMemoryErrorMessageBox. In RunThread it marks the
					// run failed; in Run's monitor loop it fails the whole stage.
					throw new ApplicationException(StringUtilities.GetStringResource("SimSchedCBMRuntimeError"));
				}
			}
		}

		private static void CheckForMemoryErrorMessageBox()
		{
			int hwnd = Win32.FindWindow("Dialog", "CBM.exe - Application Error");
			if ( hwnd != 0 )
			{
				CloseWindow(hwnd);
			}
            if (cbmProcesses != null)
            {
                CloseProcessWindow(cbmProcesses);
            }
            if (windowsCsrssProcesses != null)
            {
                CloseProcessWindow(windowsCsrssProcesses);
            }
            if (windowsDrWatsonProcesses != null)
            {
                CloseProcessWindow(windowsDrWatsonProcesses);
            }
            return;
		}

		private static void CloseWindow(int handle)
		{
			try
			{
				// the ESC method is problematic: it may work only randomly, depending perhaps on
				// which dialog ComputationBound actually brings up. To clean up when it fails, add an
				// additional very brute force measure of just sending a WM_SYSCOMMAND SC_CLOSE to
				// the window.
				Win32.keybd_event((byte) ConsoleKey.Enter, 0, 0, 0);
				Win32.SendMessage(handle, Win32.WM_SYSCOMMAND, Win32.SC_CLOSE, 0);
			}
			catch ( Exception e )
			{
				Trace.WriteLine(e.ToString());
			}
		}

		protected static void KillProcess()
		{
			// Close the process (unmanaged resource)
			try
			{
				if ( processToExecute != null )
				{
                    if (!processToExecute.HasExited)
                    {
                        processToExecute.Kill();
                    }
                    processToExecute.Close();
				}
                // Set to null even after a failed kill, so the next setup starts fresh.
                processToExecute = null;
			}
			catch(Exception e)
			{
				Trace.WriteLine("caught exception while killing simulation thread: " + e.ToString());
			}	
		}

		#endregion

		public void RedirectOutput()
		{
			// This needs the process to be started with output redirected. ReadToEnd blocks until
			// the process closes its output stream.
			ProcessToExecute.StandardOutput.DiscardBufferedData();
			string redirectedOutput = ProcessToExecute.StandardOutput.ReadToEnd();
			string outputPath;
			outputPath = Path.Combine(WorkingDirectory, "output.txt");

			FileInfo outFile = new FileInfo(outputPath);
			StreamWriter sw = outFile.CreateText();
			sw.Write(redirectedOutput);
			sw.Close();
		}

		public override void CleanUp(bool exceptionOccurred, bool itemValid)
		{
			// The base method runs first, so it rejects changes and may requeue before the process
			// is killed.
			base.CleanUp(exceptionOccurred, itemValid);
			// clean up is being done in the master thread.
			// close the strategy if we are cleaning up from an exception or
			// we are faced with an invalid item
			// this will be called whether we are cleaning up from an exception or not
			// the steps in the procss stop on their own, so in the normal case there is
			// nothing to do afterwards
			if ( exceptionOccurred || !itemValid )
			{
				KillProcess();
			}
		}

		#region accessors and mutators

        public string PathToExecutable
        {
            get { return pathToExecutable; }
            set { pathToExecutable = value; }
        }

		public string ExecutableName
		{
			get { return executableName; }
			set { executableName = value; }
		}

		private Thread ProcessThread
		{
			get
			{
				if ( processThread != null )
				{
					return processThread;
				}
				// The getter throws rather than returning null; IsRunning checks the field
				// directly to avoid this.
				throw new NullReferenceException(StringUtilities.GetStringResource("SimSchedThreadObUninit"));
			}
		}

		private Process ProcessToExecute
		{
			get
			{
				if ( processToExecute != null )
				{
					return processToExecute;
				}
				throw new NullReferenceException(StringUtilities.GetStringResource("SimSchedProcObUninit"));
			}
		}

		public bool IsRunning
		{
			get
			{
				if ( processThread == null ) // threadstate is "unstarted" before the thread starts, so need to special case this
				{
					return false;
				}
				// Responding needs a process with a graphical interface and may throw once the
				// process has exited.
				if ( ( ( ProcessThread.ThreadState & ~System.Threading.ThreadState.Background ) == System.Threading.ThreadState.Running )  && ( ProcessToExecute.Responding ) )
				{
					return true;
				}
				return false;
			}
		}

		public bool IsSuspended
		{
			get
			{
				return ((ProcessThread.ThreadState & ~System.Threading.ThreadState.Background) == System.Threading.ThreadState.Suspended);
			}
		}

		public void Resume()
		{
			// Thread.Suspend and Resume are obsolete and pause only the monitor thread, not the
			// process. Lowering the process to Idle priority is what slows the process itself.
			ProcessThread.Resume();
			ProcessToExecute.PriorityClass = ProcessPriorityClass.Normal;
			Log.WriteLine(StringUtilities.GetStringResource("SimSchedResumeSim"), LogIcons.Info);
		}

		public void Suspend()
		{
			ProcessThread.Suspend();
			ProcessToExecute.PriorityClass = ProcessPriorityClass.Idle;
			Log.WriteLine(StringUtilities.GetStringResource("SimSchedPausingSim"), LogIcons.Info);
		}

		protected string ProjectResultsPath
		{
			get
			{
				return projectResultsPath;
			}
			set
			{
				projectResultsPath = value;
			}
		}

		protected virtual string InputDbNameWithPath
		{
			get
			{
				return null;
			}
		}

		public override void ResetRunStatus(bool doUpdate)
		{
			try
			{
				ClientId = 0;
				base.ResetRunStatus(doUpdate);
			}
			catch ( System.Data.OleDb.OleDbException se )  // for OleDb
			{
				ScheduleItem.Alert(StringUtilities.GetStringResource("SimSchedDatabaseError"), stageName, se.Message);
			}
		}

		public abstract int ClientId { get; set; }

		protected void VerifyDirectoryExists(string directory)
		{
			VerifyDirectoryExists(directory, false);
		}

		protected void VerifyDirectoryExists(string directory, bool createIfNecessary)
		{
			if ( !Directory.Exists(directory) )
			{
				if ( createIfNecessary )
				{
					Directory.CreateDirectory(directory);
				}
				else
				{
					throw new ApplicationException(string.Format(StringUtilities.GetStringResource("SimSchedDirNotExist"), directory));
				}
			}
		}

		protected void PreserveSimulationStageTempFiles(string subDirectory)
		{
			VerifyDirectoryExists(ProjectResultsPath, true);
			string subDirectoryPath = Path.Combine(ProjectResultsPath, subDirectory);
			VerifyDirectoryExists(subDirectoryPath, true);

			string workingSubDirectory = Path.Combine(Path.GetDirectoryName(WorkingDirectory), subDirectory);
			// Files overwrite by name. Only the top level of each of the four directories is
			// copied, with no deeper recursion.
			CopyFiles(workingSubDirectory, subDirectoryPath, null, true, true);
			CopyFiles(Path.Combine(workingSubDirectory, Options.InputSubDirectory), Path.Combine(subDirectoryPath, Options.InputSubDirectory), null, true, true);
			CopyFiles(Path.Combine(workingSubDirectory, Options.OutputSubDirectory), Path.Combine(subDirectoryPath, Options.OutputSubDirectory), null, true, true);
			CopyFiles(Path.Combine(workingSubDirectory, Options.TempSubDirectory), Path.Combine(subDirectoryPath, Options.TempSubDirectory), null, true, true);
            return;
		}

		protected string GetUniqueFileName(string fileNameAndPath)
		{
			// now that we are no longer zipping up result files for storage in the archive index database
			// we want to prevent overwrites in the project result directory
			// to do that, we will append an incremented number
			FileInfo resultsFile = new FileInfo(fileNameAndPath);
			int numberToAppend = 1;
			string newFileNameAndPath = fileNameAndPath;
			string resultsFileName = Path.GetFileName(fileNameAndPath);
			// Prefixes grow from "1_": if "a.txt" and "1_a.txt" both exist, the result is
			// "2_a.txt". If no file exists, the original path is returned unchanged.
			while ( resultsFile.Exists )
			{
				string resultsFileNameWithNumberAppended = numberToAppend.ToString() + "_" + resultsFileName;
				newFileNameAndPath = Path.Combine(Path.GetDirectoryName(fileNameAndPath), resultsFileNameWithNumberAppended);
				resultsFile = new FileInfo(newFileNameAndPath);
				numberToAppend = numberToAppend + 1;
			}
			return newFileNameAndPath;
		}

		public void CopyFiles(string sourceDirectory, string targetDirectory)
		{
			CopyFiles(sourceDirectory, targetDirectory, null, false, true);
		}

		public void CopyFiles(string sourceDirectory, string targetDirectory, string patternToMatch, bool overwrite, bool createTargetDirectoryIfItDoesntExist)
		{
			VerifyDirectoryExists(sourceDirectory);
			VerifyDirectoryExists(targetDirectory, createTargetDirectoryIfItDoesntExist);

			string[] matchingFiles;
			if ( patternToMatch == null )
			{
				matchingFiles = Directory.GetFiles(sourceDirectory);
			}
			else
			{
				matchingFiles = Directory.GetFiles(sourceDirectory, patternToMatch);
			}

			foreach ( string filePath in matchingFiles )
			{
				string toFilePath;
				if ( overwrite )
				{
					toFilePath = Path.Combine(targetDirectory, Path.GetFileName(filePath));
				}
				else
				{
					toFilePath = GetUniqueFileName(Path.Combine(targetDirectory, Path.GetFileName(filePath)));
				}
				// The source path is rebuilt from the original file name. When a numbered name
				// such as "1_a.txt" was chosen, only the target uses it.
				CopyFile(Path.Combine(sourceDirectory, Path.GetFileName(filePath)), toFilePath);
			}
		}

		#endregion

		#region accessors and mutators

		public int InputSimulationId
		{
			get { return inputSimulationId; }
			set { inputSimulationId = value; }
		}

        public virtual string StageName
        {
            get { return stageName; }
        }

		#endregion
		#region Nested Win32 and other helper classes

		public class Win32
		{
			public const int WM_SYSCOMMAND = 0x0112;
			public const int SC_CLOSE      = 0xF060;

			[System.Runtime.InteropServices.DllImport("User32.dll", EntryPoint = "keybd_event")]
			public static extern void keybd_event(byte bVk, byte bScan, uint dwFlags, uint dwExtraInfo);
			[System.Runtime.InteropServices.DllImport("User32.dll", EntryPoint = "FindWindow")]
			public static extern int FindWindow(string lpClassName, string lpWindowName);
			[System.Runtime.InteropServices.DllImport("user32.dll", EntryPoint = "SendMessage")]
			public static extern int SendMessage(int hWnd, uint Msg, int wParam, int lParam);
		}

		public enum Numeric
		{
			LockedFileAccessRetryAttempts = 100
		}
		#endregion
		#region static-accessible control and status information
        //There is only one process to execute at any given time.
		protected static Process          processToExecute        = null;
		protected static ThreadStart      processEntryPoint       = null;
		protected static Thread           processThread           = null;
        protected static Process[]        windowsCsrssProcesses   = null;
        protected static Process[]        windowsDrWatsonProcesses = null;
        protected static Process[]        cbmProcesses            = null;

        /// <summary>
        /// Starts true so that a stage which never reaches the worker thread is not counted as
        /// failed.
        /// </summary>
        protected static bool exitedWithSuccess = true;
		#endregion
	}
}
