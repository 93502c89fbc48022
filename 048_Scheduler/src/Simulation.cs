/*
 * Drives one scheduled simulation through its stages: stand initialization (or the CudaMakelist
 * stage when the UseCUDAMakelist option is set), then a CBM run. Run checks status and
 * relationships inside a transaction and marks the item in progress. It then runs the stages and
 * records the results location in the archive index row, the input database and a .cbmproj options
 * file, loads the random seed, marks completion and saves the log. Getters read a joined read-only
 * row, setters write an editable row, both chosen by rowId. Suspend, resume and in-progress checks
 * loop over the stages list.
 */
using System;
using System.Collections;
using System.Diagnostics;
using System.Data;
using System.Data.SqlClient;
using System.IO;

using Global;

using Logger;

using ArchiveIndexDataset;
using SVL_Loader;

namespace Scheduler
{
	public class Simulation : ScheduleItem
	{
		const string kLogDirectory = @"S:\CAT\Temp";
		const string kSeedTxt = "seed.txt";
		/// <summary>
		/// Kept outside the stages list, so stage-wide reset, suspend, resume and in-progress
		/// checks never include it; only ReadyToRunCbm consults its status.
		/// </summary>
		private CUDAMakelistStage CudaMakelist;
		private CbmRun cbmRun;
		private StandInitialization standInitialization;
		/// <summary>
		/// Holds standInitialization then cbmRun, in that order, as filled by the constructor;
		/// every loop over stages visits them in this order.
		/// </summary>
		ArrayList stages = new ArrayList();
		public enum Numeric
		{
			RulesVersionID = 4,
			YearsInTimestep = 1
		}
		/// <summary>
		/// Assigned to each stage's ClientId just before that stage runs, and used to name the
		/// saved log file.
		/// </summary>
		private int currentClientId;
		public Simulation(string path) : base(path)
		{
			CudaMakelist = new CUDAMakelistStage(path);
			standInitialization = new StandInitialization(path);
			stages.Add(standInitialization);
			cbmRun = new CbmRun(path);
			stages.Add(cbmRun);
		}

		/// <summary>
		/// Returns true only when no stage is in progress and the stored status is
		/// QueuedForProcessing. Every other case reports why the item cannot run and returns false;
		/// a stored InProgress status goes through ReportSimulationInProgress.
		/// </summary>
		public bool IsStatusValid()
		{
			if (IsRunning)
			{
				ReportSimulationInProgress();
				return false;
			}
			else
			{
				switch (Status)
				{
					case (int)ScheduleStatus.QueuedForProcessing:
						return true;
					case (int)ScheduleStatus.InProgress:
						ReportSimulationInProgress();
						break;
					case (int)ScheduleStatus.InvalidScheduleItem:
						ReportStatus(new ApplicationException("InvalidScheduleItem"), StringUtilities.GetStringResource("SimulationName"), Id);
						break;
					default:
						ReportStatus(new ApplicationException("SimulationAlreadyDone"), StringUtilities.GetStringResource("SimulationName"), Id);
						break;
				}
				return false;
			}
		}

		private ArchiveIndexDataset.SimulationJoinData DataSet
		{
			get
			{
				return ReadOnlyDataSet;
			}
		}

		#region Overridden methods

		/// <summary>
		/// Discards pending changes in both the joined read-only dataset and the editable
		/// simulation dataset.
		/// </summary>
		protected override void RejectChanges()
		{
			DataSet.RejectChanges();
			EditableDataSet.RejectChanges();
		}

		#endregion

		public void ClearAllDataSets()
		{
			DataSet.Clear();
			standInitialization.ClearDataSet();
			cbmRun.ClearDataSet();
		}

		private ArchiveIndexDataset.SimulationJoinData ReadOnlyDataSet
		{
			get
			{
				return ArchiveIndexDataset.SimulationJoinController.DataSet;
			}
		}

		private ArchiveIndexDataset.SimulationData EditableDataSet
		{
			get
			{
				return ArchiveIndexDataset.SimulationController.DataSet;
			}
		}
		
		#region Updates
		/// <summary>
		/// Writes pending edits of the editable simulation table first, then reloads both datasets
		/// so the joined view used by CurrentRow shows the written values.
		/// </summary>
		protected override void UpdateTransactional()
		{
			SimulationController.UpdateDataSet();
			SimulationJoinController.LoadDataSet();
			SimulationController.LoadDataSet();
		}
		#endregion

		/// <summary>
		/// Marks the item invalid before throwing, so the stored state records the failure even if
		/// the caller swallows the ConstraintException.
		/// </summary>
		public void ValidateRelationships()
		{
			if (!IsValid)
			{
				string issues = AlertInvalidRelationshipException();
				SetInvalid(StringUtilities.GetStringResource("InvalidRelationship"));
				throw new ConstraintException(issues);
			}
		}

		/// <summary>
		/// Concatenates one alert for the simulation and one per stage, naming each stage's input
		/// database, into the text used as the exception message.
		/// </summary>
		public string AlertInvalidRelationshipException()
		{
			string issues = Alert("AllStagesMustHaveRelationship", "input database", Id.ToString());
			issues += Alert("SimulationStageInputDbIdsDontMatch", standInitialization.StageName, standInitialization.CurrentRow.InputDBID);
			issues += Alert("SimulationStageInputDbIdsDontMatch", CbmRun.StageName, CbmRun.CurrentRow.InputDB);
			return issues;
		}

		/// <summary>
		/// Temporary files from a previous attempt are cleared even when stand initialization is
		/// skipped because it is already Done. Both branches set NeedToCreateSVLs on the CBM run.
		/// </summary>
		private void DoStandInitialization()
		{
			standInitialization.ClearPreviousTempFiles();
			if (NeedToInitializeStands)
			{
				standInitialization.ClientId = CurrentClientId;
				if (Options.getInstance("", true).UseCUDAMakelist) {
					// The makelist stage gets its input simulation id from stand initialization,
					// so stand initialization must already be bound to its row.
					CudaMakelist.InputSimulationId = standInitialization.InputSimulationId;
					CudaMakelist.Run(Id);
				} else {
					standInitialization.Run(Id);
				}
				cbmRun.NeedToCreateSVLs = true;
				GC.Collect();
				GC.WaitForPendingFinalizers();
			}
			else
			{
				cbmRun.NeedToCreateSVLs = true;
				standInitialization.LogPreviousCompletion();
			}
		}

		/// <summary>
		/// Represents the events run stage
		/// </summary>
		/// <param name="archiveIndexSimulationId"></param>
		private void DoCbmRun(int archiveIndexSimulationId)
		{
			if (ReadyToRunCbm)
			{
				cbmRun.ClientId = CurrentClientId;
				// Run returns the full path and file name of the results database;
				// UpdateResultsPath later splits it into directory and name.
				string resultsPathAndName = cbmRun.Run(archiveIndexSimulationId);
				GC.Collect();
				GC.WaitForPendingFinalizers();
				// Listeners reload once after the run and again after the results path has been
				// written, so they also see the new path.
				OnDataSetNeedsReload(new EventArgs());  
				try { 
					UpdateResultsPath(resultsPathAndName);
					LoadRandomSeed();
				} catch (Exception ex) { 
					throw ex;
				}
				OnDataSetNeedsReload(new EventArgs());
			}
			else
			{
				cbmRun.LogPreviousCompletion();
			}
		}

		/// <summary>
		/// Reads seed.txt from the output subdirectory under the working directory, which is
		/// cbmRun's working directory.
		/// </summary>
		private void LoadRandomSeed()
		{
			string resultsDir = Path.Combine(WorkingDirectory, Retrievers.CommonInputFiles.OutputSubDirectory);
			RandomSeedLoader loader = new RandomSeedLoader(Path.Combine(resultsDir, kSeedTxt));
			loader.Load();
		}

		/// <summary>
		/// Called through WrapDelegateInTransaction, so the status check, the relationship check
		/// and the in-progress flag commit or fail together. Side effects: the shared Options
		/// instance is pointed at the input database named in the current row.
		/// </summary>
		private bool IsPreparedToRun()
		{
			if (IsStatusValid())
			{
				ValidateRelationships();
				SetRunInProgress(true); 
				LogStatus(true, "simulation");
				int simulationId = CurrentRow.SimulationID;
				SimulationStage.CurrentSimulationName = Name;
				Options.getInstance("", false).InputDbPath = Path.GetDirectoryName(CurrentRow.InputDB);
				Options.getInstance("", false).InputDbFileName = Path.GetFileName(CurrentRow.InputDB);
				return true;
			}
			return false;
		}

		/// <summary>
		/// Clears the in-progress flag and logs success; both arguments to FormatClientStatus are
		/// the same "Success" string, so the client clause is included.
		/// </summary>
		private void SetStatusComplete()
		{
			SetRunInProgress(false); 
			LogStatus(false, "simulation");
			string sccs = StringUtilities.GetStringResource("Success");
			Log.WriteLine(FormatClientStatus(sccs, sccs), EnumModule.LogIcons.Success);
			OnDataSetNeedsReload(new System.EventArgs());  
		}
		/// <summary>
		/// Returns null when the item is not ready to run, otherwise the results database path from
		/// ResultsDb. SaveLog runs in every case, including the early return and both exception
		/// paths.
		/// </summary>
		public override string Run(int archiveIndexSimulationId)
		{
			try
			{
				if (!ArchiveIndexDataset.Utilities.WrapDelegateInTransaction(new ArchiveIndexDataset.Utilities.DelegateBoolTransaction(this.IsPreparedToRun), true))
				{
					return null;
				}
				// Cell [0][0] of each generated query holds a count of SVO records. With zero
				// forest and some non-forest records, stand initialization is marked Done and an
				// error is logged, so DoStandInitialization skips it. With both counts zero, only
				// a warning is logged and the run continues.
				int nonforest = (int)GeneratedDataset.QryCountOfNonForestSVOsForm.Table.Rows[0][0];
				int forest = (int)GeneratedDataset.QryCountOfForestSVOsForm.Table.Rows[0][0];
				if (forest == 0)
				{
					if (nonforest == 0)
					{
						Log.WriteLine(StringUtilities.GetStringResource("SimSchedNoInvRecs"), EnumModule.LogIcons.Warning);
					}
					else
					{
						standInitialization.Status = (int)ScheduleStatus.Done;
						Log.WriteLine(StringUtilities.GetStringResource("SimSchedProjNFI"), EnumModule.LogIcons.Error);
						
					}
				}		
				// Stand initialization must finish first: ReadyToRunCbm checks for a Done status
				// from it or from the makelist stage.
				DoStandInitialization();
				standInitialization.OnDataSetNeedsReload(new EventArgs());
				DoCbmRun(archiveIndexSimulationId);
				cbmRun.OnDataSetNeedsReload(new System.EventArgs());         
				ArchiveIndexDataset.Utilities.WrapDelegateInTransaction(new ArchiveIndexDataset.Utilities.DelegateTransaction(this.SetStatusComplete), true);
				return ResultsDb;
			}
			catch (System.IO.IOException e)
			{
				Log.WriteLine(Alert("FileLockError",
					StringUtilities.GetStringResource("SimulationName"),
					e.Message), EnumModule.LogIcons.Error);
				// File lock errors clean up with the item still treated as valid; other exceptions
				// pass the current IsValid and log a warning instead of an error when the item is
				// invalid.
				CleanUp(true, true);
				throw e;
			}
			catch (Exception e)
			{
				EnumModule.LogIcons logIcon = (IsValid ? EnumModule.LogIcons.Error : EnumModule.LogIcons.Warning);
				Log.WriteLine(Alert("SimulationError", StringUtilities.GetStringResource("SimulationName"), e.Message), logIcon);
				CleanUp(true, IsValid);
				throw e;
			}
			finally
			{
				SaveLog();
			}
		}

		private void CleanUpTransactional()
		{
			CleanUp(true, IsValid);
		}

		/// <summary>
		/// Updates the input database copy, then the archive index row, then the .cbmproj options
		/// file. The project path swaps the last four characters of the input database path, e.g.
		/// "D:\proj\forest.mdb" becomes "D:\proj\forest.cbmproj".
		/// </summary>
		private void UpdateResultsPath(string resultsPathAndName)
		{
			UpdateInputDbResultsPath(resultsPathAndName);
			EditableRow.ResultsDBPath = System.IO.Path.GetDirectoryName(resultsPathAndName);
			EditableRow.ResultsDBName = System.IO.Path.GetFileName(resultsPathAndName);
			EditableRow.AllSPUsProcessed = true;
			// generate a .cbmproj file name by replacing the existing input database extension to the target
			// database with .cbmproj
			int numCharsForInputDbExtension = 4;
			string cbmProjFilePath = CurrentRow.InputDB.Substring(0, CurrentRow.InputDB.Length - numCharsForInputDbExtension) + ".cbmproj";
			// store the .cbmproj file name and results paths in the .cbmproj file.
			string archiveIndexPath = Options.getInstance("", false).ArchiveIndexDbPath;
			string archiveIndexName = Options.getInstance("", false).ArchiveIndexDbFileName;
			Options.getInstance(cbmProjFilePath, true).RunResultsDbPath = EditableRow.ResultsDBPath;
			Options.getInstance(cbmProjFilePath, false).RunResultsDbFileName = EditableRow.ResultsDBName;
			Options.getInstance(cbmProjFilePath, false).ArchiveIndexDbPath = archiveIndexPath;
			Options.getInstance(cbmProjFilePath, false).ArchiveIndexDbFileName = archiveIndexName;
			Options.getInstance(cbmProjFilePath, false).save();
			OnDataSetNeedsUpdate(new EventArgs());
		}

        /// <summary>
        /// Copy the Simulation record to the input database but with the proper Results DB path updated
        /// </summary>
        /// <param name="resultsPathAndName"></param>
        private void UpdateInputDbResultsPath(string resultsPathAndName) { 

            if (GeneratedDataset.Utilities.InputDbTransaction != null) { 
                GeneratedDataset.Utilities.RollbackTransaction();
            } 
            GeneratedDataset.Utilities.BeginInputDbTransaction(); 
            try { 
                // Open the input database
                Options.getInstance("", false).InputDbPath = Path.GetDirectoryName(CurrentRow.InputDB);
                Options.getInstance("", false).InputDbFileName = Path.GetFileName(CurrentRow.InputDB);
                // Find the Matching record
                GeneratedDataset.SimulationAssumptionData.tblSimulationRow assumptionRow = GeneratedDataset.SimulationAssumptionForm.Table.FindBySimulationID(InputSimulationId);
                if (assumptionRow != null) { 
                    // Update it.
                    GeneratedDataset.SimulationAssumptionForm.UpdateRow(
                              InputSimulationId 
                            , assumptionRow.Name 
                            , assumptionRow.Description 
                            , assumptionRow.StandInitID, 
                            assumptionRow.RunID 
                            , System.IO.Path.GetFileName(resultsPathAndName) 
                            , System.IO.Path.GetDirectoryName(resultsPathAndName) 
                            , (int)Numeric.RulesVersionID 
                            , (int)Numeric.YearsInTimestep 
                            , true	// AllSPUsProcessed 
                            , true
                    );
                } else { 
                    Log.WriteLine(string.Format(StringUtilities.GetStringResource("SimulationNotFound"), string.Format("{0} (Input Db: {1})", InputSimulationId, CurrentRow.InputDB)), EnumModule.LogIcons.Error);
                }
                GeneratedDataset.Utilities.CommitTransaction();
            } catch (Exception e) { 
                Trace.WriteLine(e.ToString()); 
                GeneratedDataset.Utilities.RollbackTransaction(); 
            } 

        }

		/// <summary>
		/// Saves the log file 
		/// </summary>
		public void SaveLog()
		{
			// Get the Scheduler's Log Directory
			string schedLogDir = Options.getInstance("", false).SimulationSchedulerWorkingDirectory;
			string logFileName = String.Format("CBM Simulation Scheduler Client {0:G} ({1:G})", CurrentClientId, Environment.MachineName);
			Log.Save(System.IO.Path.Combine(schedLogDir, logFileName));
		}

		#region Properties
		/// <summary>
		/// Reads the stored status only, unlike IsRunning, which asks the stages themselves.
		/// </summary>
		public override bool InProgress
		{
			get
			{
				return Status == (int)ScheduleStatus.InProgress;
			}
		}

		/// <summary>
		/// When no stage is running, it reports an invalid status. When the CBM run is in progress,
		/// it first writes InProgress to the editable row and saves it. When only stand
		/// initialization is in progress, it reports that stage as blocking the CBM run.
		/// </summary>
		public void ReportSimulationInProgress()
		{
			if (!AStageIsInProgress)
			{
				ReportStatus(new ApplicationException(StringUtilities.GetStringResource("SimSchedInvalidSimStatus")), Id, ((ScheduleStatus)Status).ToString(), StringUtilities.GetStringResource("NoSimulationStagesQueuedForProcessing"));
				return;
			}
			else if (cbmRun.InProgress)
			{
				Status = (int)ScheduleStatus.InProgress;
				UpdateDataSet();
				ReportStatus(new ApplicationException("CbmRunInProgress"));
			}
			else if (standInitialization.InProgress)
			{
				ReportStatus(new ApplicationException("SimulationStageInProgress"), StringUtilities.GetStringResource("CbmRunName"), StringUtilities.GetStringResource("StandInitializationName"));
			}
		}

		/// <summary>
		/// Resets the archive index status and each stage. Matching input database simulation rows
		/// are rewritten with null results name and path, so a later run starts without a recorded
		/// results location.
		/// </summary>
		public override void ResetRunStatus(bool doUpdate)
		{
			ArchiveIndexDataset.Utilities.ResetSimulationStatus(Id);
			foreach (SimulationStage stage in stages)
			{
				stage.ResetRunStatus(doUpdate);
			}
			foreach (GeneratedDataset.SimulationAssumptionData.tblSimulationRow row in GeneratedDataset.SimulationAssumptionForm.Table.Select("SimulationID="+InputSimulationId))
			{
				GeneratedDataset.SimulationAssumptionForm.UpdateRow(row.SimulationID, row.Name, row.Description, row.StandInitID, row.RunID, null, null, row.RulesVersionID, row.NumberOfYearsInTimestep, true, true);
			}
		}
		public bool IsRunning
		{
			get
			{
				return AStageIsInProgress;
			}
		}
		public bool IsSuspended
		{
			get
			{
				return AnyStagesAreSuspended;
			}
		}
		public void Resume()
		{
			ResumeAllStages();
		}
		public void Suspend()
		{
			SuspendAllStages();
		}

		/// <summary>
		/// For example, with status "Success", Id 7 and both stages on client 3, the result is
		/// "Success simulation id: 7 on client: 3  (stand initialization and CBM run)". An empty
		/// clientStatus drops only the "on client" part.
		/// </summary>
		public string FormatClientStatus(string simulationStatus, string clientStatus)
		{
			string label = simulationStatus + " simulation id: " + Id;
			if (clientStatus.Length > 0)
			{
				label += " on client: " + standInitialization.ClientId;
			}
			if (standInitialization.ClientId != cbmRun.ClientId)
			{
				label += " (stand initialization) and client: " + cbmRun.ClientId + " (CBM run)";
			}
			else
			{
				label += @"  (stand initialization and CBM run)";
			}
			return label;
		}

		public void RedirectOutput()
		{
			foreach (SimulationStage stage in stages)
			{
				stage.RedirectOutput();
			}
		}

		public bool AStageIsInProgress
		{
			get
			{
				foreach (SimulationStage stage in stages)
				{
					if (stage.InProgress)
					{
						return true;
					}
				}
				return false;
			}
		}

		public bool AnyStagesAreSuspended
		{
			get
			{
				foreach (SimulationStage stage in stages)
				{
					if (stage.IsSuspended)
					{
						return true;
					}
				}
				return false;
			}
		}

		public void ResumeAllStages()
		{
			foreach (SimulationStage stage in stages)
			{
				stage.Resume();
			}
		}
		public void SuspendAllStages()
		{
			foreach (SimulationStage stage in stages)
			{
				stage.Suspend();
			}
		}
		public override void CleanUp(bool exceptionOccurred, bool itemValid)
		{
			base.CleanUp(exceptionOccurred, itemValid);
		}

		/// <summary>
		/// True for any stand initialization status other than Done, including failed or queued
		/// states.
		/// </summary>
		public bool NeedToInitializeStands
		{
			get
			{
				return (standInitialization.Status != (int)ScheduleStatus.Done) ? true : false;
			}
		}
		/// <summary>
		/// The makelist stage's Done status also counts, because DoStandInitialization runs
		/// CudaMakelist instead of standInitialization when that option is set.
		/// </summary>
		public bool ReadyToRunCbm
		{
			get
			{
				if ((standInitialization.Status == (int)ScheduleStatus.Done) || (this.CudaMakelist.Status == (int)ScheduleStatus.Done))
				{
					return true;
				}
				return false;
			}
		}
		/// <summary>
		/// Counts rows in the joined simulation table; an empty table goes to ThrowException with
		/// NoSchedulerQueuedForProcessing.
		/// </summary>
		public int RowCount
		{
			get
			{		      
				if (SimulationJoinController.Table.Count == 0)
				{
					ThrowException(new ApplicationException("NoSchedulerQueuedForProcessing"),
						StringUtilities.GetStringResource("SimulationName"));
				}
				return SimulationJoinController.Table.Count;
			}
		}
		/// <summary>
		/// rowId indexes the editable table and the joined table alike, so both must list
		/// simulations in the same order. Outside the valid range, ThrowException is called and
		/// null is returned if control comes back.
		/// </summary>
		public SimulationData.tblSimulationRow EditableRow
		{
            get { 
			    if (rowId >= 0 && rowId < SimulationController.Table.Rows.Count)
			    {
				    return (ArchiveIndexDataset.SimulationData.tblSimulationRow)SimulationController.Table.Rows[rowId];
			    }
			    else
			    {
				    ThrowException(new ApplicationException("NoSchedulersQueuedForProcessing"), 
					    StringUtilities.GetStringResource("SimulationName"), "");
				    return null;
			    }
            }
		}

        public SimulationJoinData.qrySimulationJoinRow CurrentRow
        {
            get { return ReadOnlyRow; }
        }

        public SimulationJoinData.qrySimulationJoinRow ReadOnlyRow { 
			get { 
				if (rowId >= 0 && rowId < SimulationJoinController.Table.Rows.Count) {
					return (SimulationJoinData.qrySimulationJoinRow)SimulationJoinController.Table.Rows[rowId]; 
				} else {
					ThrowException(new ApplicationException("NoSchedulersQueuedForProcessing"), StringUtilities.GetStringResource("SimulationName"), ""); 
					return null;
				}
			}
		}
		/// <summary>
		/// Like the other getters below, this reads the joined row; the setters write the editable
		/// row, which the joined view reflects only after a reload.
		/// </summary>
		public override int Id
		{
			get
			{
				return CurrentRow.SimulationID;
			}
		}
		public int InputSimulationId
		{
			get
			{
				return CurrentRow.InputSimulationID;
			}
		}
		public override string Name
		{
			get
			{
				return CurrentRow.Name;
			}
		}
		public override string Description
		{
			get
			{
				return CurrentRow.IsDescriptionNull() ? null: CurrentRow.Description;
			}
			set
			{
				EditableRow.Description = value;
			}
		}
		public override string Author
		{
			get
			{
				return CurrentRow.IsAuthorNull() ? null : CurrentRow.Author;
			}
		}
		public override int Status
		{
			get
			{
				return CurrentRow.Status;
			}
			set
			{
				EditableRow.Status = value;
			}
		}
		public override System.DateTime StartedAt
		{
			get
			{
				return CurrentRow.StartedAt;
			}
			set
			{
				EditableRow.StartedAt = value;
			}
		}
		public override System.DateTime CompletedAt
		{
			get
			{
				return CurrentRow.CompletedAt;
			}
			set
			{
				EditableRow.CompletedAt = value;
			}
		}
		public int StandInitializationId 
		{
			get
			{
				return CurrentRow.StandInitializationID; 
			}
		}
		public int CbmRunId
		{
			get
			{
				return CurrentRow.CBMRunID;
			}
		}
		public bool AllSpusProcessed
		{
			get
			{
				return CurrentRow.AllSPUsProcessed;
			}
			set
			{
				EditableRow.AllSPUsProcessed = value;
			}
		}
		/// <summary>
		/// A null results column yields "", as does a StrongTypingException from the typed
		/// accessor; any other exception is traced and rethrown.
		/// </summary>
		public string ResultsDb
		{
			get
			{
				try
				{
					if (!CurrentRow.IsResultsDBNull())
					{
						return CurrentRow.ResultsDB;
					}
					else
					{
						return "";
					}
				}
				catch (System.Data.StrongTypingException e)
				{
					Trace.WriteLine(e.ToString());
					return "";
				}
				catch( System.Exception e ) { 
					Trace.WriteLine(e.ToString()); 
					throw e; 
				} 
			}

		}
		public CbmRun CbmRun
		{
			get
			{
				return cbmRun;
			}
		}
		public StandInitialization StandInitialization
		{
			get
			{
				return standInitialization;
			}
		}
		#endregion
		#region Methods
		public override void TraceState()
		{
		}
		/// <summary>
		/// Lists each column of the current row as "name: value" on tab-indented lines; an empty
		/// joined table yields "(no rows exist)".
		/// </summary>
		public override string ToString()
		{
			string output = GetType() + " object:\n\t";
			if (SimulationJoinController.Table.Rows.Count > 0)
			{
				foreach (DataColumn col in CurrentRow.Table.Columns)
				{
					output += col.ColumnName + ": " + CurrentRow.ItemArray[col.Ordinal].ToString() + "\n\t";
				}
			}
			else
			{
				output += "(no rows exist)";
			}
			return output;
		}

		/// <summary>
		/// The setter passes the value to the base and to each stage that exists; the getter
		/// returns cbmRun's directory, so cbmRun must already be constructed when it is read.
		/// </summary>
		public override string WorkingDirectory
		{
			set
			{
				base.WorkingDirectory = value;
				if (cbmRun != null)
				{
					cbmRun.WorkingDirectory = value;
				}
				if (standInitialization != null)
				{
					standInitialization.WorkingDirectory = value;
				}
			}
			get
			{
				return cbmRun.WorkingDirectory;
			}
		}

		public int InputDbId
		{
			get
			{
				return EditableRow.InputDBID;
			}
		}

		public int CurrentClientId
		{
			get
			{
				return currentClientId;
			}
			set
			{
				currentClientId = value;
			}
		}

		/// <summary>
		/// Besides each part being valid, both stages must reference the same input database id;
		/// ValidateRelationships throws when this is false.
		/// </summary>
		public override bool IsValid
		{
			get
			{
				if (base.IsValid && cbmRun.IsValid && standInitialization.IsValid &&
					standInitialization.CurrentRow.InputDBID == cbmRun.CurrentRow.InputDBID)
				{
					return true;
				}

				return false;
			}
		}
		#endregion
	}
}
