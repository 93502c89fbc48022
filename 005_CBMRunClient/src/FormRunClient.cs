// The run client window: the simulation list of the client archive (add a project, remove, refresh), Server Configuration and Run.
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;

namespace CBMRunClient
{
    /// <summary>
    /// Main window that binds SimulationManager's simulation list to a grid and forwards each
    /// button to the manager.
    /// </summary>
    public class FormRunClient : Form
    {
        /// <summary>
        /// Created in the constructor and disposed when the form closes; its AvailableSimulations
        /// list is the grid's data source.
        /// </summary>
        private SimulationManager manager;
        private DataGridView dataGridViewSimulations;
        private Button buttonAddProject, buttonRemove, buttonRefresh, buttonServerConfig, buttonRun;
        private OpenFileDialog openFileDialogProject;
        /// <summary>
        /// Enabled in InitializeComponent, ticks every 2000 ms, and is switched off first when the
        /// form closes.
        /// </summary>
        private Timer timerLocks;

        [STAThread]
        public static void Main()
        {
            Application.EnableVisualStyles();
            Application.Run(new FormRunClient());
        }

        public FormRunClient()
        {
            InitializeComponent();
            manager = new SimulationManager();
            // Binding happens after InitializeComponent, because the grid has to exist first.
            dataGridViewSimulations.DataSource = manager.AvailableSimulations;
        }

        private void InitializeComponent()
        {
            this.dataGridViewSimulations = new DataGridView();
            this.buttonAddProject = new Button();
            this.buttonRemove = new Button();
            this.buttonRefresh = new Button();
            this.buttonServerConfig = new Button();
            this.buttonRun = new Button();
            this.openFileDialogProject = new OpenFileDialog();
            this.timerLocks = new Timer();
            this.SuspendLayout();
            this.ClientSize = new System.Drawing.Size(884, 459);
            this.dataGridViewSimulations.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.dataGridViewSimulations.Location = new System.Drawing.Point(12, 12);
            this.dataGridViewSimulations.Name = "dataGridViewSimulations";
            this.dataGridViewSimulations.Size = new System.Drawing.Size(860, 400);
            this.dataGridViewSimulations.AllowUserToAddRows = false;
            this.dataGridViewSimulations.AllowUserToDeleteRows = false;
            this.dataGridViewSimulations.SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            int x = 12;
            foreach (Button button in new Button[] { buttonAddProject, buttonRemove, buttonRefresh, buttonServerConfig, buttonRun })
            {
                button.Anchor = AnchorStyles.Bottom | AnchorStyles.Left;
                button.Location = new System.Drawing.Point(x, 424);
                button.Size = new System.Drawing.Size(button == buttonServerConfig ? 140 : 100, 23);
                x += button.Width + 6;
                this.Controls.Add(button);
            }
            this.buttonAddProject.Name = "buttonAddProject";
            this.buttonAddProject.Text = "Add Project...";
            this.buttonAddProject.Click += new EventHandler(this.buttonAddProject_Click);
            this.buttonRemove.Name = "buttonRemove";
            this.buttonRemove.Text = "Remove";
            this.buttonRemove.Click += new EventHandler(this.buttonRemove_Click);
            this.buttonRefresh.Name = "buttonRefresh";
            this.buttonRefresh.Text = "Refresh";
            this.buttonRefresh.Click += new EventHandler(this.buttonRefresh_Click);
            this.buttonServerConfig.Name = "buttonServerConfig";
            this.buttonServerConfig.Text = "Server Configuration...";
            this.buttonServerConfig.Click += new EventHandler(this.buttonServerConfig_Click);
            this.buttonRun.Name = "buttonRun";
            this.buttonRun.Text = "Run";
            this.buttonRun.Click += new EventHandler(this.buttonRun_Click);
            this.openFileDialogProject.Filter = "Project databases (*.mdb)|*.mdb";
            this.timerLocks.Interval = 2000;
            this.timerLocks.Tick += new EventHandler(this.timerLocks_Tick);
            this.timerLocks.Enabled = true;
            this.Controls.Add(this.dataGridViewSimulations);
            this.Name = "FormRunClient";
            this.Text = "CBM Run Client";
            this.FormClosed += new FormClosedEventHandler(this.FormRunClient_FormClosed);
            this.ResumeLayout(false);
        }

        private void buttonAddProject_Click(object sender, EventArgs e)
        {
            if (openFileDialogProject.ShowDialog(this) == DialogResult.OK)
            {
                // After the project is added, the list is reloaded from the archive index so the
                // grid shows it.
                manager.AddProject(openFileDialogProject.FileName);
                manager.RefreshFromArchiveIndex();
            }
        }

        private void buttonRemove_Click(object sender, EventArgs e)
        {
            // IDs are read out of SelectedRows before anything is removed, so the loop over the
            // selection finishes before the bound list changes.
            List<int> keys = new List<int>();
            foreach (DataGridViewRow row in dataGridViewSimulations.SelectedRows)
                keys.Add(Convert.ToInt32(row.Cells["SimulationID"].Value));
            foreach (int key in keys)
                manager.RemoveProject(key);
            // The list is refreshed once, after all removals.
            manager.RefreshFromArchiveIndex();
        }

        private void buttonRefresh_Click(object sender, EventArgs e)
        {
            manager.RefreshFromArchiveIndex();
        }

        private void buttonServerConfig_Click(object sender, EventArgs e)
        {
            // Pushes any open grid edit into the bound descriptions so the dialog starts from what
            // the user typed.
            CommitEdits();
            using (FormServerConfig config = new FormServerConfig())
            {
                config.UpdateSimulations(manager);
                config.ShowDialog(this);
                // The dialog's result is not checked, so its descriptions and auto-scheduling
                // choice are copied back however the dialog was closed.
                foreach (SimulationDescription description in config.descriptions.Values)
                    manager.AvailableSimulations.UpdateSimulationDescription(description);
                manager.AutoSchedule = config.UseAutoScheduling;
            }
        }

        private void buttonRun_Click(object sender, EventArgs e)
        {
            // Commits pending edits so Run check boxes ticked just before the click are counted.
            CommitEdits();
            List<int> keys = new List<int>();
            // Only descriptions marked Run are collected; an empty list is still passed to
            // manager.Run.
            foreach (SimulationDescription description in manager.AvailableSimulations)
                if (description.Run) keys.Add(description.SimulationID);
            manager.Run(keys, manager.AutoSchedule);
        }

        private void CommitEdits()
        {
            // EndEdit closes the grid's cell editor, and EndCurrentEdit then commits the current
            // item to the list.
            dataGridViewSimulations.EndEdit();
            BindingContext[manager.AvailableSimulations].EndCurrentEdit();
        }

        private void timerLocks_Tick(object sender, EventArgs e)
        {
            MethodInvoker maintainLocks = ConnectionPool.MaintainLocks;
            // BeginInvoke runs MaintainLocks on a thread-pool thread so the UI does not wait.
            // Ticks do not wait for an earlier call to finish, so calls can overlap if one takes
            // longer than the interval.
            maintainLocks.BeginInvoke(null, null);
        }

        private void FormRunClient_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Stops the timer before disposing the manager and clearing the pool, so no new
            // MaintainLocks call starts afterward; a call already running is not waited for.
            timerLocks.Enabled = false;
            manager.Dispose();
            ConnectionPool.Clear();
        }
    }
}
