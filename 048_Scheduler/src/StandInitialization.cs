using System;
using System.ComponentModel;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Text;
using System.Windows.Forms;
using System.IO;
using System.Data;

using Global;
using Logger;
using Retrievers;

using SVL_Loader;
using ArchiveIndexDataset;
using GeneratedDataset;

namespace Scheduler
{
    /// <summary>
    /// This class specifies that this Scheduler stage runs Stand Initialization.  It contains methods to execute the
    /// makelist executable from the command line and then load the Initial and Stand SVLs to the database.
    /// </summary>
    public class StandInitialization : SimulationStage
    {
        /// <summary>
        /// Constructor for the StandInitialization stage that takes in the path to the scheduler relative to the root directory
        /// of the application and sets the name of the stageName field to "Makelist" to represent the stage object
        /// </summary>
        /// <param name="path">Path to the scheduler</param>
        public StandInitialization(string path)
            : base(path)
        {
            // stageName is used in error messages, for example the missing input database message.
            stageName = "Makelist";          
        }

        #region Private Members

        private ArchiveIndexDataset.StandInitJoinData DataSet
        {
            get { return ReadOnlyDataSet; }
        }

        private ArchiveIndexDataset.StandInitJoinData ReadOnlyDataSet
        {
            get { return StandInitJoinController.DataSet; }
        }

        private ArchiveIndexDataset.StandInitializationData EditableDataSet
        {
            get { return StandInitController.DataSet; }
        }

        #endregion Private Members

        #region ScheduleItem Accessor Members

        protected override void UpdateTransactional()
        {
            // Writes pending row changes before reloading, otherwise the reload would discard
            // them.
            StandInitController.UpdateDataSet();

            // this forces these data sets to refresh from the database
            StandInitJoinController.LoadDataSet();
            StandInitController.LoadDataSet();
        }


        public ArchiveIndexDataset.StandInitializationData.tblStandInitializationRow EditableRow
        {
            get
            {
                // Reads and writes both use rowId, which has to index the same row in the editable
                // table and in the join table.
                if ((rowId >= 0) && (rowId < StandInitController.Table.Rows.Count))
                {
                    return (ArchiveIndexDataset.StandInitializationData.tblStandInitializationRow)
                        StandInitController.Table.Rows[rowId];
                }
                else
                {

                    ScheduleItem.ThrowException(
                        new ApplicationException("NoSchedulersQueuedForProcessing"),
                        Global.StringUtilities.GetStringResource("StandInitializationName"), "");
                    return null;
                }
            }
        }

        /// <summary>
        /// Converts a qryStandInitializationJoin datarow into a DataRow
        /// </summary>
        public ArchiveIndexDataset.StandInitJoinData.qryStandInitializationJoinRow CurrentRow
        {
            get
            {
                return ReadOnlyRow;
            }
        }

        /// <summary>
        /// Converts a qryStandInitializationJoin datarow into a DataRow
        /// </summary>
        public ArchiveIndexDataset.StandInitJoinData.qryStandInitializationJoinRow ReadOnlyRow
        {
            get
            {
                if ((rowId >= 0) && (rowId < StandInitJoinController.Table.Rows.Count))
                {
                    return (ArchiveIndexDataset.StandInitJoinData.qryStandInitializationJoinRow)
                        StandInitJoinController.Table.Rows[rowId];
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
        
        public override string Name
        {
            get { return CurrentRow.Name; }
        }

        public override string Description
        {
            get
            {
                // A null Description in the database is returned as null rather than throwing from
                // the typed row.
                if (CurrentRow.IsDescriptionNull()) return null;
                return CurrentRow.Description;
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
                if (CurrentRow.IsAuthorNull()) return null;
                return CurrentRow.Author;
            }
        }

        public bool IsMakelistRequired( string dbpath, int StandInitID )
        {
            return true;
        }

        /// <summary>
        /// IsMakelistRequired always returns true, so Status always comes from the stored row.
        /// </summary>
        public override int Status
        {
            get { 
                       if ( IsMakelistRequired( InputDbNameWithPath, InputStandInitializationId ) == false )
                           return (int)RunStatusCode.Success;
                       return CurrentRow.Status; }
            // Writes go to the editable table and are seen by reads only after UpdateTransactional
            // reloads the join table.
            set { EditableRow.Status = value; }
        }

        public override System.DateTime StartedAt
        {
            get { return CurrentRow.StartedAt; }
            set { EditableRow.StartedAt = value; }
        }

        public override System.DateTime CompletedAt
        {
            get { return CurrentRow.CompletedAt; }
            set { EditableRow.CompletedAt = value; }
        }

        public override int ClientId
        {
            get { return CurrentRow.ClientID; }
            set { EditableRow.ClientID = value; }
        }

        protected override string InputDbNameWithPath
        {
            get { return SimulationJoinController.GetInputDb(CurrentRow.StandInitializationID, SimulationJoinController.StandInitializationIDColumnName); }
        }

        private string MakelistExecutable
        {
            get
            {
                return StandInitJoinController.GetMakelist(CurrentRow.StandInitializationID);
            }
        }
        #endregion ScheduleItem Accessor Members

        #region Interface Implementation

        protected override bool IsCompletedAtNull { get { return (CurrentRow.IsCompletedAtNull()); } }

        protected override void RejectChanges()
        {
            DataSet.RejectChanges();
            EditableDataSet.RejectChanges();
        }

        /// <summary>
        /// Copies the input database to the working directory, creates the makelist input files
        /// and moves the database into the makelist directory.
        /// </summary>
        protected override void PrepareInputFiles()
        {
            try
            {
                string inputDBname = Path.GetFileName(InputDbNameWithPath);

                // Path.GetFileName returns null only when the input path itself is null.
                if (inputDBname == null)
                {
                    ApplicationException ae = new ApplicationException(String.Format(
                        Global.StringUtilities.GetStringResource("SimSchedSpecifyInputDB"), stageName));
                    throw ae;
                }

                String InputDBWithPath = Path.Combine(WorkingDirectory, inputDBname);

                //Make a copy of the Input DB to the scheduler directory. All file manipulation after this
                //point takes place on the copied file as Makelist writes all output SVLs to the folder that
                //the database is in.
                CopyFile(InputDbNameWithPath, InputDBWithPath);

                int InputID = inputSimulationId;

                string InputSimulationString = String.Format(
                    Global.StringUtilities.GetStringResource("SimSchedStartedMLF"), InputID);

                Logger.Log.WriteLine(InputSimulationString, EnumModule.LogIcons.Information);

                CommonInputFiles SimulationStageFiles = new CommonInputFiles(
                    InputID, InputDBWithPath);
                SimulationStageFiles.CreateMakelistFiles();

                const String CreatedMLInputRankings = "SimSchedCreateMLFiles";                
                Logger.Log.WriteLine(Global.StringUtilities.GetStringResource(CreatedMLInputRankings), EnumModule.LogIcons.Information);

                // The input files object is disposed and garbage is collected before the move, to
                // free the database file for MoveFile.
                SimulationStageFiles.Dispose();
                ScheduleItem.CollectGarbage();

                //set base make list folder to the makelist sub directory
                WorkingDirectory = Path.Combine(WorkingDirectory, CommonInputFiles.MakelistSubDirectory);

                //Move DB to the makelist directory
                MoveFile(InputDBWithPath, Path.Combine(WorkingDirectory, inputDBname));
            }
            catch (Exception ee)
            {
                String Message = ScheduleItem.Alert("ExceptionOccurred", Global.StringUtilities.GetStringResource("PreparingInputFiles") , ee.Message );
                Logger.Log.WriteLine(Message, EnumModule.LogIcons.Error);
                SetInvalid( Global.StringUtilities.GetStringResource("InvalidInputFiles"));
                // Rethrows after the stage is marked invalid, so the caller still sees the
                // failure.
                throw ee;
            }
        }

        public override void SetupProcessToExecute()
        {
            // Set up the process to execute and the command line arguments to be passed to it.
            PathToExecutable = Path.Combine(Global.Options.DefaultProjectFilePath,
                    Path.GetDirectoryName(MakelistExecutable));

            ExecutableName = Path.GetFileName(MakelistExecutable);

            // Called last so the base setup sees the path and executable name set above.
            base.SetupProcessToExecute();
        }
        #endregion Interface Implementation


        public void ClearDataSet()
        {
            DataSet.Clear();
        }


        public override String LoadResultsToDatabase( int archiveIndexSimulationId)
        {
            String inputDBname = Path.GetFileName(InputDbNameWithPath);
            String tempDBPath = Path.Combine(WorkingDirectory, inputDBname);

            //Here we use the directory ./Output to contain the MLMForm.txt input.
            String pathToOutput = Path.Combine(WorkingDirectory, CommonInputFiles.OutputSubDirectory);
            Global.Options.getInstance().InputDbPath = WorkingDirectory;
            try
            {

            //remove any SVLs currently stored for these standIDs
            SVLDumper dumper = new SVLDumper("", "", inputSimulationId, "");
            dumper.RemoveAllForestSVLs(InputDbNameWithPath);

            MakelistResultsLoader results = new MakelistResultsLoader(InputStandInitializationId, pathToOutput, false, tempDBPath);
            results.Load();
            results.Dispose();

            //Again we need to do this to make sure that the Access db flushes its file lock on temp db            
            GC.Collect();
            GC.WaitForPendingFinalizers();

            MoveFile(tempDBPath, InputDbNameWithPath);
            }
            finally
            {
            // TrimEnd removes characters, not a suffix, so any trailing path characters that also
            // occur in the file name are removed as well.
            Global.Options.getInstance().InputDbPath = InputDbNameWithPath.TrimEnd(Path.GetFileName(InputDbNameWithPath).ToCharArray());
            }

            if (IsMonteCarlo == true)
            {
                // Checked and deleted in the results folder beside the input database.
                if (Directory.Exists(Path.Combine(Path.GetDirectoryName(InputDbNameWithPath), CommonInputFiles.ProjectResultsDirectory)))
                {
                    string pathToResults = Path.Combine(Path.GetDirectoryName(InputDbNameWithPath), CommonInputFiles.ProjectResultsDirectory);
                    //remove the Monte Carlo summary results because we are performing a simulation
                    DeleteFiles(pathToResults, CommonInputFiles.MonteCarloSummaryResultsWildcardFileName);
                }
            }

            if (Global.Options.getInstance().PreserveTempFiles)
            {
                PreserveSimulationStageTempFiles(Global.Options.MakelistSubDirectory);
            }
            return pathToOutput;
        }

        public override void ResetRunStatus(bool doUpdate)
        {
            // The options are pointed at this stage's input database before the reset so the count
            // queries and ExecuteQuery run against it.
            Global.Options.getInstance().InputDbPath = Path.GetDirectoryName(InputDbNameWithPath);
            Global.Options.getInstance().InputDbFileName = Path.GetFileName(InputDbNameWithPath);

            int currentStatus = Status;

            //reset Status&starTime;
            base.ResetRunStatus(doUpdate);

            //The is the "no forest spec" case
            int hasNonForestSVO = (int)GeneratedDataset.QryCountOfNonForestSVOsForm.Table.Rows[0][0];
            int hasForestSVO = (int)GeneratedDataset.QryCountOfForestSVOsForm.Table.Rows[0][0];

            // With no forest SVOs there is nothing for makelist to do, so the stage is marked done
            // without running.
            if (hasForestSVO == 0)
            {
                if (hasNonForestSVO == 0)
                {
                    //nothing to do: set as "completed"
                    Status = (int)RunStatusCode.PreviouslyCompleted;
                }
                else
                {
                    Status = (int)RunStatusCode.Success;
                    Logger.Log.WriteLine(Global.StringUtilities.GetStringResource("SimSchedPrjCNFS"), EnumModule.LogIcons.Information);
                }
            }

            // The id is concatenated into the SQL as an integer, so it cannot add quoting.
            String deleteSVLs = 
                @"DELETE tblSVLAttributes.StandInitID
                    FROM tblSVLAttributes
                    WHERE (((tblSVLAttributes.StandInitID)=" + InputStandInitializationId + "));";

            // Runs on every reset, so the stored SVLs for the input stand initialization are
            // always cleared.
            ExecuteQuery(deleteSVLs);
        }

        public void ExecuteQuery(String sql)
        {
            StringBuilder strBuild = new StringBuilder();
            // The connection uses the Jet 4.0 provider, so it needs a 32-bit process with that
            // provider installed.
            string CURRENTINPUTDB = Global.Options.getInstance().InputDbPath + "\\" + Global.Options.getInstance().InputDbFileName;
            string inputDBTable = strBuild.AppendFormat("{0}{1};", "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=", CURRENTINPUTDB).ToString();
            OleDbConnection strProv = new OleDbConnection(inputDBTable);
            OleDbCommand dbCommand = new OleDbCommand(sql, strProv);
            DataTable queryResults = new DataTable();

            strProv.Open();
            try
            {
                dbCommand.ExecuteNonQuery();
            }
            catch (Exception ee)
            {
                throw ee;
            }
            finally
            {
                // The connection is closed even when the command throws.
                strProv.Close();
                strProv = null;
            }
        }

        public override string ToString()
        {
            // One tab-indented line per column, for example "ColumnName: value".
            string result = GetType() + " object:\n\t";
            foreach (DataColumn column in CurrentRow.Table.Columns)
            {
                result = result + column.ColumnName + ": " + CurrentRow.ItemArray[column.Ordinal].ToString() + "\n\t";
            }
            return result;
        }
    }
}
