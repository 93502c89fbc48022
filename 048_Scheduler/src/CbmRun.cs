/*
 * Launches the CBM simulation executable and loads its output into a results database. Reads go
 * through a joined read-only row and writes go to an editable row, both at index rowId.
 * UpdateTransactional saves the editable set and then reloads both sets. PrepareInputFiles copies
 * the input database, generates the parameter and SVL files, and then moves WorkingDirectory into
 * the CBM run subdirectory. LoadResultsToDatabase checks for that subdirectory, so it must run
 * after PrepareInputFiles. It runs the loader into a temporary .mdb and copies the result into the
 * project results path.
 */
using System;
using System.IO;
using System.Data;
using System.Diagnostics;
using System.Windows.Forms;
using System.ComponentModel;

using Logger;
using ArchiveIndexDataset;
using Global;
using Retrievers;

namespace Scheduler
{
	/// <summary>
	/// Run (launch) a process to perform a simulation.
	/// </summary>
	public class CbmRun : SimulationStage
	{
		/// <summary>
		/// Constructs a new instance of CbmRun that resides (or will reside) in cbmRunsPath_ directory.
		/// </summary>
		/// <param name="path">where a relevant cbm simulation scheduler resides.</param>
		public CbmRun(string path) : base(path)
		{
			stageName = "CBM";
		}
		/// <summary>
		/// Discards pending edits in both the joined set and the editable set, so neither keeps
		/// values the other lacks.
		/// </summary>
		protected override void RejectChanges()
		{
			DataSet.RejectChanges();
			EditableDataSet.RejectChanges();
		}
		public override void SetupProcessToExecute()
		{
			// CBMExecutable is taken relative to the default project path, but if it is rooted,
			// Path.Combine keeps only its own directory. For example, "bin\cbm.exe" under
			// "C:\Proj" gives "C:\Proj\bin" and "cbm.exe".
			PathToExecutable = Path.Combine(Global.Options.DefaultProjectFilePath, Path.GetDirectoryName(CurrentRow.CBMExecutable));
			ExecutableName = Path.GetFileName(CurrentRow.CBMExecutable);
			base.SetupProcessToExecute();
			// copy some framework dlls into the CBM Directory
			string pathToSharedLibFiles;
			string[] copyableFiles = { "CanFIRE_core.db", "CanFireDll.dll", "sqlite3.dll"};
			foreach (string file in copyableFiles)
			{
				// Shared files are looked up in a CanFireDLL folder beside the executable and
				// copied under the same name into WorkingDirectory. Any file that is absent is
				// skipped without error.
				pathToSharedLibFiles = Path.Combine( Path.Combine( PathToExecutable, "CanFireDLL" ), file );
				if (File.Exists(pathToSharedLibFiles))
				{
					CopyFile(pathToSharedLibFiles, Path.Combine(WorkingDirectory, file));
				}
			}
		}
		protected override bool IsCompletedAtNull
		{
			get
			{
				return CurrentRow.IsCompletedAtNull();
			}
		}
		public void ClearDataSet()
		{
			DataSet.Clear();
		}
		private string SimulationName
		{
			get
			{
				if (simulationName == null || simulationName.Length == 0)
					throw new ApplicationException("Cannot load results. Invalid simulation name: " + simulationName);
				return simulationName;
			}
		}
		/// <summary>
		/// This getter has side effects: it creates the results directory. When the normal loader
		/// is skipped, it also appends Monte Carlo summary files from the working output folder to
		/// the results path. It then returns false, so the load returns the path without building a
		/// database.
		/// </summary>
		private bool ReadyToLoadResults
		{
			get
			{
				if (!Directory.Exists(ProjectResultsPath))
					Directory.CreateDirectory(ProjectResultsPath);
				if (SimulationStage.SkipNormalResultsLoader)
				{
					if (IsMonteCarlo)
					{
						string monteCarloResultsString = Path.Combine(WorkingDirectory, Retrievers.CommonInputFiles.OutputSubDirectory);
						AppendFilesToFiles(monteCarloResultsString, ProjectResultsPath, Retrievers.CommonInputFiles.MonteCarloSummaryResultsWildcardFileName);
					}
					return false;
				}
				return true;
			}
		}
		private void PrepareWorkingDirectory()
		{
			Log.WriteLine(Global.StringUtilities.GetStringResource("SimSchedStartedLoadingRes"), Logger.EnumModule.LogIcons.Information);
			// The check passes only after PrepareInputFiles has appended the CBM run subdirectory
			// to WorkingDirectory.
			if (WorkingDirectory.IndexOf(Retrievers.CommonInputFiles.CbmRunSubDirectory) == -1)
				throw new ApplicationException("Cannot load results. Invalid working directory: " + WorkingDirectory);
		}
		/// <summary>
		/// Copies the finished temporary database to its project location. When the options ask for
		/// it, the stage's temporary files are also kept.
		/// </summary>
		private void SaveResults(string tempResultsDBFileNameAndPath, string projectResultsFileNameAndPath)
		{
			Log.WriteLine(Global.StringUtilities.GetStringResource("SimSchedFinishLoadResults"), Logger.EnumModule.LogIcons.Information);
			Log.WriteLine(Global.StringUtilities.GetStringResource("SimSchedResultsDBpath") + projectResultsFileNameAndPath, Logger.EnumModule.LogIcons.Information);
			// Save results DB
			VerifyDirectoryExists(ProjectResultsPath);
			CopyFile(tempResultsDBFileNameAndPath, projectResultsFileNameAndPath);
			if (Global.Options.getInstance("", false).PreserveTempFiles)
				PreserveSimulationStageTempFiles(Global.Options.CbmRunSubDirectory);
		}
		/// <summary>
		/// Returns the path of the saved results database, or only the results folder when loading
		/// is skipped. The inner catch wraps every failure in an ApplicationException, so the outer
		/// ApplicationException handler sees those.
		/// </summary>
		public override string LoadResultsToDatabase(int archiveIndexSimulationId)
		{
			try
			{
				if (!ReadyToLoadResults)
					return ProjectResultsPath;
				PostProcessorLoader.Loader msAccessLoader = new PostProcessorLoader.Loader();
				try
				{
					PrepareWorkingDirectory();
					
					string tempDBDirName = Path.Combine(WorkingDirectory, Retrievers.CommonInputFiles.OutputDbSubDirectory);
					if (!Directory.Exists(tempDBDirName)) 
						Directory.CreateDirectory(tempDBDirName);

					string tempDBName = simulationName + ".mdb";
					string tempDBFileNameAndPath = Path.Combine(tempDBDirName, tempDBName);
					// Removes a stale temporary database from an earlier load so the loader starts
					// from an empty file.
					File.Delete(tempDBFileNameAndPath);

					string projectDBFileNameAndPath = Path.Combine(ProjectResultsPath, tempDBName);
                    // The project copy goes to whatever name GetUniqueFileName returns for the
                    // plain results path.
                    projectDBFileNameAndPath = this.GetUniqueFileName(projectDBFileNameAndPath);

					// Load Database
					string loaderSourceDirectory = Path.Combine(WorkingDirectory, Retrievers.CommonInputFiles.OutputSubDirectory);
					Log.WriteLine(Global.StringUtilities.GetStringResource("SimSchedCBMOutDir") + loaderSourceDirectory , Logger.EnumModule.LogIcons.Information);
					Log.WriteLine(Global.StringUtilities.GetStringResource("SimSchedResultsTempDBpath") + tempDBFileNameAndPath, Logger.EnumModule.LogIcons.Information);
					
					// close transactions until the loader is closed
					ArchiveIndexDataset.Utilities.CommitTransaction();
					// The archive index connection is committed and closed before the loader opens
					// its own database.
					ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed();
                    									
					msAccessLoader.Load(
						loaderSourceDirectory,
						tempDBFileNameAndPath,
						archiveIndexSimulationId
						);

					SaveResults(tempDBFileNameAndPath, projectDBFileNameAndPath);
					return projectDBFileNameAndPath;
				}
				catch  (Exception x)
				{
					Log.WriteLine(Global.StringUtilities.GetStringResource("SimSchedLoadResultError") + x.ToString(), Logger.EnumModule.LogIcons.Exception);
					throw new ApplicationException(x.Message, x);
				}
				finally {
					// Runs whether or not the load succeeded, so the loader's file and archive
					// index database are released on every path.
					msAccessLoader.CloseLastFile();
					msAccessLoader.ArchiveIndexDB.Dispose(true);
				}
			}
			catch (ApplicationException ex)
			{
				// Marks this stage invalid with the error text before rethrowing.
				SetInvalid(ex.Message);
				throw ex;
			}
			catch (IOException e)
			{
				// IOException arrives here only from outside the inner try, for example when
				// ReadyToLoadResults creates directories or copies files. It is rethrown without
				// marking the stage invalid.
				throw e;
			}
			catch (Exception ex)
			{
				// Other exceptions here come from creating the loader and are reported as a bad
				// archive index path option.
				Options.getInstance("", false).GetBadOptionsFileWarning("Archive Index path and/or file name");
				Log.WriteLine(Global.StringUtilities.GetStringResource("SimSchedResultsLoaderCreateError") + ex.Message, Logger.EnumModule.LogIcons.Exception);
				Log.WriteLine(ex.StackTrace, Logger.EnumModule.LogIcons.Exception);
				throw ex;
			}
		}
		/// <summary>
		/// Reset the run status
		/// </summary>
		public override void ResetRunStatus(bool doUpdate)
		{
			base.ResetRunStatus (doUpdate);
		}

		private bool TempAndProjectInputDbTimestampsMatch(string tempInputDbFileNameAndPath)
		{
			if (File.Exists(tempInputDbFileNameAndPath))
			{
				DateTime dt = File.GetLastWriteTime(CurrentRow.InputDB);
				DateTime tmptimestamp = File.GetLastWriteTime(tempInputDbFileNameAndPath);
				// The last-write times must be exactly equal. A missing temporary copy counts as
				// no match.
				return dt == tmptimestamp;
			}
			return false;
		}
		/// <summary>
		/// Order matters: copy the input database, generate CBM and SVL files against the copy,
		/// then retarget WorkingDirectory and place a second copy in its input folder. Any failure
		/// marks the stage invalid.
		/// </summary>
		protected override void PrepareInputFiles()
		{
			try
			{
				string inputDbFileName = Path.GetFileName(this.CurrentRow.InputDB);
				string tempInputDbFileNameAndPath = Path.Combine(WorkingDirectory, inputDbFileName);
				// Only Monte Carlo runs reuse an existing copy, and only when its timestamp
				// matches the source.
				if (IsMonteCarlo && TempAndProjectInputDbTimestampsMatch(tempInputDbFileNameAndPath))
					Log.WriteLine("Input database previously copied, modification dates match: "+File.GetLastWriteTime(CurrentRow.InputDB).ToLongTimeString(), Logger.EnumModule.LogIcons.Information);
				else
					CopyFile(this.CurrentRow.InputDB, tempInputDbFileNameAndPath);
				int archiveSimulationIndex = inputSimulationId;
				CommonInputFiles cif = new CommonInputFiles(archiveSimulationIndex, tempInputDbFileNameAndPath);
				
				// Create parameter input file
				Log.WriteLine(Global.StringUtilities.GetStringResource("SimSchedStartCBM"), Logger.EnumModule.LogIcons.Information);
				cif.CreateCBMFiles(Id);
				cif.Dispose();
				Log.WriteLine(Global.StringUtilities.GetStringResource("SimSchedFinishCBM"), Logger.EnumModule.LogIcons.Information);
				// Create analytical parameter input files
				PrepareSVLFiles();
				ScheduleItem.CollectGarbage();
				
				// Copy input file into temp directory
				
				// Ensure input directory exists
				WorkingDirectory = Path.Combine(WorkingDirectory, CommonInputFiles.CbmRunSubDirectory);
				string inputDirString = Path.Combine(WorkingDirectory, CommonInputFiles.InputDbSubDirectory);
				if (!Directory.Exists(inputDirString))
					Directory.CreateDirectory(inputDirString);
				CopyFile(tempInputDbFileNameAndPath, Path.Combine(inputDirString, inputDbFileName));
			}
			catch (Exception ex)
			{
				Log.WriteLine(ScheduleItem.Alert("ExceptionOccurred", Global.StringUtilities.GetStringResource("PreparingInputFiles"), ex.Message), Logger.EnumModule.LogIcons.Exception);

				SetInvalid(Global.StringUtilities.GetStringResource("InvalidInputFiles"));
				throw ex;
			}
		}
		private void PrepareSVLFiles()
		{
			// Built from WorkingDirectory before PrepareInputFiles retargets it, so it points
			// inside the same CBM run subdirectory.
			string targetPath = Path.Combine(WorkingDirectory, Path.Combine(CommonInputFiles.CbmRunSubDirectory, CommonInputFiles.InputSubDirectory));
			
            // Sets the shared options input database location before the dumper is created.
            Options.getInstance("", false).InputDbPath = Path.GetDirectoryName(InputDbNameWithPath);
            Options.getInstance("", false).InputDbFileName = Path.GetFileName(InputDbNameWithPath);
			Retrievers.SVLDumper dumper = new Retrievers.SVLDumper("svl", ".ini", inputSimulationId, targetPath);
			dumper.Dump();
		}
		/// <summary>
		/// Both this and ReadOnlyDataSet return the joined data set. ClearDataSet and RejectChanges
		/// act on it through this property.
		/// </summary>
		private CbmRunJoinData DataSet
		{
			get
			{
				return ReadOnlyDataSet;
			}
		}
		private CbmRunJoinData ReadOnlyDataSet
		{
			get
			{
				return CbmRunJoinController.DataSet;
			}
		}
		private CBMRunData EditableDataSet
		{
			get
			{
				return CbmRunController.DataSet;
			}
		}
		protected override void UpdateTransactional()
		{
			// Saves the edits first, then reloads the joined and editable sets so that reads
			// through CurrentRow show the saved values.
			CbmRunController.UpdateDataSet();
			CbmRunJoinController.LoadDataSet();
			CbmRunController.LoadDataSet();
		}
		bool needToCreateSVLs = true;

		/// <summary>
		/// True when the SVL files need to be created, false otherwise
		/// </summary>
		public bool NeedToCreateSVLs
		{
			get
			{
				return needToCreateSVLs;
			}
			set
			{
				needToCreateSVLs = value;
			}
		}

		/// <summary>
		/// Typed data row accessor.
		/// </summary>
		public CBMRunData.tblCBMRunRow EditableRow
		{
			get
			{
				// rowId indexes both tables. When it is out of range, ScheduleItem.ThrowException
				// is called and null is returned afterwards.
				if (rowId >= 0 && rowId < CbmRunController.Table.Rows.Count)
					return (CBMRunData.tblCBMRunRow) CbmRunController.Table.Rows[rowId];
				ScheduleItem.ThrowException(new ApplicationException("NoSchedulersQueuedForProcessing"), Global.StringUtilities.GetStringResource("CbmRunName"), "");
				return null;
			}
		}

		/// <summary>
		/// Typed data row accessor.
		/// </summary>
		public CbmRunJoinData.qryCBMRunJoinRow CurrentRow
		{
			get
			{
				return ReadOnlyRow;
			}
		}

		/// <summary>
		/// Typed ReadOnly data row accessor.
		/// </summary>
		public CbmRunJoinData.qryCBMRunJoinRow ReadOnlyRow 
		{
			get
			{
				// Uses the same rowId bounds check and fallback as EditableRow, but on the joined
				// table.
				if (rowId >= 0 && rowId < CbmRunJoinController.Table.Rows.Count)
					return (CbmRunJoinData.qryCBMRunJoinRow) CbmRunJoinController.Table.Rows[rowId];
				ScheduleItem.ThrowException(new ApplicationException("NoSchedulersQueuedForProcessing"), Global.StringUtilities.GetStringResource("CbmRunName"), "");
				return null;
			}
		}
		protected override string InputDbNameWithPath { 
			get {
				// The input database is looked up by this run's CBMRunID in the simulation join
				// data.
				return SimulationJoinController.GetInputDb(CurrentRow.CBMRunID, SimulationJoinController.CbmRunIDColumnName); 
			}
		}
		private string CbmExecutable
		{
			get { return CbmRunJoinController.GetCbm(CurrentRow.CBMRunID); }
		}

		public override int Id
		{
			get { return CurrentRow.CBMRunID;	}
		}
		public override string Name
		{
			get { return CurrentRow.Name; }
		}
		public override string Description
		{
			get	{ return CurrentRow.Description;}
			// Getters read the joined row and setters write the editable row. A new value shows in
			// the getter only after UpdateTransactional reloads the joined set.
			set	{ EditableRow.Description = value; }
		}
		public override string Author
		{
			get	{ return CurrentRow.Author;	}
		}
		public override int Status
		{
			get	{ return CurrentRow.Status;	}
			set	{ EditableRow.Status = value; }
		}
		public override DateTime StartedAt
		{
			get	{ return CurrentRow.StartedAt; }
			set	{ EditableRow.StartedAt = value; }
		}
		public override DateTime CompletedAt
		{
			get	{ return CurrentRow.CompletedAt; }
			set	{ EditableRow.CompletedAt = value; }
		}
		public override int ClientId
		{
			get { return CurrentRow.ClientID; }
			set	{ EditableRow.ClientID = value; }
		}
		public override string ToString()
		{
			string result = this.GetType() + " object:\n\t";
			foreach (DataColumn column in CurrentRow.Table.Columns)
			{
				// The output has the type's full name, then one column per line, for example
				// "Scheduler.CbmRun object:\n\tCBMRunID: 5\n\tName: Base\n\t".
				result += column.ColumnName + ": " + CurrentRow.ItemArray[column.Ordinal].ToString() + "\n\t";
			}
			return result;
		}
	}
}
