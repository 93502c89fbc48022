using System;
using System.Collections;
using System.Data;
using DefaultParameterUpdater;
using Global;
using System.Windows.Forms;
using System.Threading;

namespace DefaultParameterUpdater
{
    /// <summary>
    /// Checks a queue of project files, asks the user, then updates each project on a background
    /// thread while a timer updates the progress dialog.
    /// </summary>
    public class DPU
    {
        private frmProgress progressIndicator;

        public ArrayList ProjectQueue;
        public string InstallationDirectory;
        public string ArchiveIndexDBPath;
        public string InputDB_TemplatePath;
        private DBTool dbt;
        private ProjectUpdater Projectupdater;
        private DataSet ArchiveIndexDataSet;

        private ThreadStart UpdateThreadStart;
        private Thread UpdateThread;
        private System.Windows.Forms.Timer ThreadMoniter = new System.Windows.Forms.Timer();

        public DPU(string InstallationDirectory, string ArchiveIndexDBPath, string InputDB_TemplatePath, ArrayList ProjectQueue)
        {
            this.InstallationDirectory = InstallationDirectory;
            this.ArchiveIndexDBPath = ArchiveIndexDBPath;
            this.InputDB_TemplatePath = InputDB_TemplatePath;
            this.ProjectQueue =ProjectQueue;
            // The queue is filtered in place, so after construction it keeps only the projects
            // that were not set aside by the validation.
            this.ValidateProjectQueue(ref this.ProjectQueue);//remove archive templates
            //and other projects that already have been upadted or don't require it.
        }
        public DPU(string ArchiveIndexDBPath, string InputDB_TemplatePath, ArrayList ProjectQueue)
        {
            this.ArchiveIndexDBPath = ArchiveIndexDBPath;
            this.InputDB_TemplatePath = InputDB_TemplatePath;
            this.ProjectQueue = ProjectQueue;
            this.ValidateProjectQueue(ref this.ProjectQueue);//remove archive templates
        }

        public void RunUpdates()
        {
            
            //first make sure all the project's legacy databases exist
            if (ValidateFiles() == true)
            {
                // Multi-project and single-project prompts differ only in their message text.
                if (ProjectQueue.Count > 1)
                {
                    string s = StringUtilities.GetStringResource("PM_ProjectsRequireUpdates") + "\r\n";
                    foreach (string item in ProjectQueue)
                    {
                        s += item + "\r\n";
                    }
                    s += StringUtilities.GetStringResource("PM_WouldYouLikeToUpdateSeveral");

                    DialogResult DR = MessageBox.Show(s, StringUtilities.GetStringResource("PM_ProjectUpdates"), MessageBoxButtons.YesNo);
                    // The Enabled check stops a second update thread from starting while one is
                    // still being monitored.
                    if (DR == DialogResult.Yes && ProjectQueue.Count > 0 && !ThreadMoniter.Enabled)
                    {
                        UpdateThreadStart = new ThreadStart(RunUpdateThread);
                        UpdateThread = new Thread(UpdateThreadStart);
                        // STA is needed because the update thread opens modal forms such as
                        // frmDisturbanceTypeUpdater.
                        UpdateThread.SetApartmentState(ApartmentState.STA);
                        this.ThreadMoniter.Interval = 100;
                        this.ThreadMoniter.Enabled = true;
                        // Tick is detached before it is attached, so repeated runs on the same
                        // instance keep a single handler.
                        this.ThreadMoniter.Tick -= new EventHandler(ThreadMoniter_Tick);
                        this.ThreadMoniter.Tick += new EventHandler(ThreadMoniter_Tick);
                        this.ThreadMoniter.Start();
                        UpdateThread.Start();

                        //open the progress indicator dialog
                        progressIndicator = new frmProgress();
                        // ShowDialog blocks this method until the dialog closes; the timer keeps
                        // running through the dialog's message loop.
                        progressIndicator.ShowDialog();
                    }
                }
                else if (ProjectQueue.Count == 1)
                {
                    string s = StringUtilities.GetStringResource("PM_ProjectRequiresUpdates") + "\r\n";
                    s += ProjectQueue[0] + "\r\n";
                    s += StringUtilities.GetStringResource("PM_WouldYouLikeToUpdateOne");

                    DialogResult DR = MessageBox.Show(s, StringUtilities.GetStringResource("PM_ProjectUpdates"), MessageBoxButtons.YesNo);
                    if (DR == DialogResult.Yes && ProjectQueue.Count > 0 && !ThreadMoniter.Enabled)
                    {
                        UpdateThreadStart = new ThreadStart(RunUpdateThread);
                        UpdateThread = new Thread(UpdateThreadStart);
                        UpdateThread.SetApartmentState(ApartmentState.STA);
                        this.ThreadMoniter.Interval = 100;
                        this.ThreadMoniter.Enabled = true;
                        this.ThreadMoniter.Tick -= new EventHandler(ThreadMoniter_Tick);
                        this.ThreadMoniter.Tick += new EventHandler(ThreadMoniter_Tick);
                        this.ThreadMoniter.Start();
                        UpdateThread.Start();

                        //open the progress indicator dialog
                        progressIndicator = new frmProgress();
                        progressIndicator.ShowDialog();                        
                    }
                }
            }
        }

        private void ThreadMoniter_Tick(object sender, EventArgs e)
        {
            // If the dialog is closed or hidden while the update runs, a new one is opened so
            // progress stays visible.
            if (!this.progressIndicator.Visible)
            {
                progressIndicator = new frmProgress();
                progressIndicator.ShowDialog();
            }

            
            if (this.Projectupdater != null)
            {
                this.progressIndicator.task = Projectupdater.task;
                this.progressIndicator.Progress = Projectupdater.Percentage_Completion;
            }
            else
            {
                this.progressIndicator.task = "";
                this.progressIndicator.Progress = 0;
            }
            // Progress is polled every 100 ms; once the thread has stopped, the timer halts and
            // the dialog is closed, which ends its ShowDialog in RunUpdates.
            if (UpdateThread.ThreadState == ThreadState.Stopped)
            {
                ThreadMoniter.Enabled = false;
                this.progressIndicator.task = StringUtilities.GetStringResource("PM_Completed");
                this.progressIndicator.Progress = 0;
                this.progressIndicator.Close();
                
            }
        }

        private void RunUpdateThread()
        {
          
            //first get the updated archive index data once during
            //this executable session
            dbt = new DBTool();
            // The archive index is read once and shared by every project in the queue.
            ArchiveIndexDataSet = dbt.FillUpdatedArchiveIndex(ArchiveIndexDBPath);
            dbt = null;
            //Update the project databases
            
            dbt = new DBTool();
            foreach (string proj in ProjectQueue)
            {
                if (proj != "")
                {
                    // Expects the .mdb next to the .cbmproj; for example "a.cbmproj" gives "a.mdb"
                    // and "abackup.mdb".
                    string proj_db = proj.Replace(".cbmproj", ".mdb");                    
                    string proj_db_backup = proj.Replace(".cbmproj", "backup.mdb");

                    Lookup lookup = new Lookup(ArchiveIndexDBPath, proj_db);
                    Projectupdater = new ProjectUpdater(proj_db, lookup, ArchiveIndexDataSet, InputDB_TemplatePath, false, false);

                    //see if this is before or after procs archive update
                    if (dbt.CountRowsInTable(proj_db_backup, "tblSpeciesTypeDefault") != -1)
                    {
                        //check for new spus

                        //first get new spus from archive 1.1 db that do not exist in the current project

                        //then see if any of those spus are in the new spu columns of the sp mapping table
                        DataTable SPUmappingTable = dbt.SelectQuery(proj_db_backup, "SELECT * FROM tblSPU WHERE DefaultSPUID in(30,37,43,48,49,56,57)");
                        if (SPUmappingTable.Rows.Count > 0)
                        {
                            Projectupdater.RunUpdates();
                        }
                        else
                        {
                            //No new SPUs therefore need to page straight through the archive index updates
                            Projectupdater.RunNIR2007Updates();

                        }



                    }
                    else
                    {
                         //if there are no updates to stand init then there can be no updates to events
                         int StandInitGCCount = dbt.CountRowsInTable(proj_db_backup, "tblStandInitGCLookup");
                         // An empty or missing stand init growth curve table means the July 2009
                         // updates have nothing to change.
                         if (StandInitGCCount < 1)
                         {
                             //No stand init updates, so run through the archive index.
                             Projectupdater.RunNIR2007Updates();
                         }
                         else
                         {
                             Projectupdater.RunJuly2009WorkshopUpdates();
                         }
                    }
                    
                    
                }
            }
        }

        /// <summary>
        /// Remove the Global and InputDB_Template files and other projects that have already been updates
        /// </summary>
        /// <param name="ProjectQueue"></param>
        /// <returns></returns>
        private ArrayList ValidateProjectQueue(ref ArrayList ProjectQueue)
        {
            ArrayList acceptableProjects = new ArrayList();            
            DBTool dbt = new DBTool();

            //remove template files
            foreach (string project in ProjectQueue)
            {
                if (project.IndexOf("Global.cbmproj") >= 0 || project.IndexOf("InputDB_Template.cbmproj") >= 0)
                {
                    acceptableProjects.Add(project);
                }
            }

            //Now process the rest of the project candidates
            foreach (string project in ProjectQueue)
            {
                if (!acceptableProjects.Contains(project))
                {
                    //convert the project name into the format of the db
                    string project_db = project.Replace(".cbmproj", ".mdb");

                    //skip over the projects where a required update is not needed
                    //try to find a pre-May 2009 column as a tell
                    if (dbt.CountRowsInTable(project_db, "tblStandInitHistoricGCLookup") != -1)
                    {
                        acceptableProjects.Add(project);
                    }
                    //try to find a pre-july 2009 column
                    if (dbt.CountRowsInTable(project_db, "tblDistIndicators") >= 0)
                    {
                        acceptableProjects.Add(project);
                    }

                }
            }//projects are now populated with the acceptable projects.
           
            //remove the acceptableProjects from the project list
            //this returns the non-recongized projects
            foreach (string cb in acceptableProjects)
            {
                // Loops because ArrayList.Remove deletes only the first match and duplicates may
                // be present.
                while (ProjectQueue.Contains(cb))
                {
                    ProjectQueue.Remove(cb);
                }
            }
            return acceptableProjects;

        }//end ValidateProjectQueue

        /// <summary>
        /// Check to see if the file references are valid
        /// </summary>
        /// <returns></returns>
        private bool ValidateFiles()
        {
            if (System.IO.File.Exists(ArchiveIndexDBPath) == false)
            {
                MessageBox.Show("The archive index database at " + ArchiveIndexDBPath + " is not found", "Default Parameter Updater Error");
                return false;
            }
            if (System.IO.File.Exists(InputDB_TemplatePath) == false)
            {
                MessageBox.Show("The InputDB_Template database at " + InputDB_TemplatePath + " is not found", "Default Parameter Updater Error");
                return false;
            }

            if (ProjectQueue.Count > 0)
            {
                foreach (String proj in ProjectQueue)
                {
                    if (proj != "")
                    {
                        // Builds the path differently from RunUpdateThread, but gives the same
                        // result for names that end in ".cbmproj".
                        string proj_db = proj.Replace(".cbmproj", "") + ".mdb";
                        if (System.IO.File.Exists(proj_db) == false)
                        {
                            MessageBox.Show("The project specified: " + proj + " does not have a corresponding project database", "Default Parameter Updater Error");
                            return false;
                        }
                        //else if its readonly
                        if ((System.IO.File.GetAttributes(proj_db) & System.IO.FileAttributes.ReadOnly) == System.IO.FileAttributes.ReadOnly)
                        {
                            MessageBox.Show(string.Format(StringUtilities.GetStringResource("PM_ReadOnlyError"), proj_db));
                            return false;
                        }

                    }
                }
            }
            else
            {
                return false;
            }

            return true;
        }
    }
}
