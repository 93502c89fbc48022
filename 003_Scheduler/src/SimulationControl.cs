/*
 * Shows one simulation scheduler record by extending SchedulerControl with extra controls, each
 * bound to the qrySimulationJoin table of the designer-created simulationJoinData1. The
 * constructor merges in the rows held by SimulationJoinController, then makes that controller use
 * this same dataset, so the controller and these bindings share one dataset. It then gives the
 * base class this dataset and the binding manager for qrySimulationJoin. LoadTransactional reloads
 * the join data, points the base view at the fresh join table, and then loads the simulation data.
 * The remaining overrides supply the update table, the key column and the empty-queue error.
 */
using System;
using System.Globalization;
using System.Threading;
using System.Data;
using System.Data.OleDb;
using System.Windows.Forms;
using Global;
using ArchiveIndexDataset;
using DbXmlUtilities;

namespace Scheduler
{
	public class SimulationControl : Scheduler.SchedulerControl
	{

		#region Windows Controls, DataComponents, other local variables

		private System.Windows.Forms.Label lblRunName;
		private System.Windows.Forms.TextBox editCbmRunName;
		private System.Windows.Forms.Label lblStandInitializationName;
		private System.Windows.Forms.TextBox editStandInitializationName;
		private System.Windows.Forms.Label lblRunID;
		private System.Windows.Forms.TextBox editRunID;
		private System.Windows.Forms.Label lblStandInitializationID;
		private System.Windows.Forms.TextBox editStandInitializationID;
		private System.Data.OleDb.OleDbConnection oleDbConnection1;
		private System.Data.OleDb.OleDbDataAdapter oleDbDataAdapter1;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.TextBox textBox3;
		private System.Windows.Forms.Label lblCBMOutputFilesPath;
		private System.Windows.Forms.TextBox editCBMOutputFilesPath;
		private System.Windows.Forms.Label lblResultsDBName;
		private System.Windows.Forms.TextBox editResultsDBName;
		private System.Windows.Forms.TextBox textBox5;
		private System.Windows.Forms.CheckBox editIsInCombinedArchive;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.TextBox textBox4;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label lblIsArchived;
		private System.Windows.Forms.CheckBox checkBox1;
		private System.Windows.Forms.CheckBox editIsArchived;
		private System.Windows.Forms.Label lblIsInCombinedArchive;
		private System.Data.OleDb.OleDbConnection oleDbConnection2;
		private System.Data.OleDb.OleDbCommand oleDbSelectCommand1;
		private System.Data.OleDb.OleDbCommand oleDbInsertCommand1;
		private ArchiveIndexDataset.SimulationJoinData simulationJoinData1;
		private System.Windows.Forms.Label lblResultsPermArchID;
		private System.Windows.Forms.Label lblRulesVersionID;
		private System.Windows.Forms.TextBox editResultsPermArchID;
		private System.Windows.Forms.TextBox editRulesVersionID;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		#endregion

		#region Constructors and Destructors

		public SimulationControl()
		{
			// The UI culture is set before InitializeComponent because ApplyResources without an
			// explicit culture uses CurrentUICulture to choose the localized control settings.
			System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci;

			// This call is required by the Windows.Forms Designer.
			InitializeComponent();
			// This must run after InitializeComponent, or ApplyResources would overwrite these
			// inherited label texts.
			this.setInheritedLabels();

			try
			{
				// Merging first keeps any rows the controller already holds; the next line then
				// makes the controller's dataset the one these controls are bound to.
				this.simulationJoinData1.Merge(ArchiveIndexDataset.SimulationJoinController.DataSet);
				ArchiveIndexDataset.SimulationJoinController.DataSet = simulationJoinData1;
				schedulerDataSet = this.DataSet;
				this.SchedulerBindingBase = this.SimulationBindingBase;
			}
			catch (System.Exception ex)
			{
				// A failure is only traced, and the assignments after the failing statement are
				// skipped, so the base may be left without its dataset or binding manager.
				System.Diagnostics.Trace.WriteLine(ex.ToString());
			}
		}
        
		#endregion

		#region task instance stuff

		public override void LoadTransactional()
		{
			// Order matters: the join table must be loaded before SetPosition positions the view
			// on it.
			ArchiveIndexDataset.SimulationJoinController.LoadDataSet();
			SetPosition();
			ArchiveIndexDataset.SimulationController.LoadDataSet();
		}

		public override int SetPosition()
		{
			// The view is re-pointed on every call, so base positioning always works on the
			// controller's current join table.
			schedulerView.Table = ArchiveIndexDataset.SimulationJoinController.Table;
			return base.SetPosition();
		}

		#endregion

		#region InitializeComponent
		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
        
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SimulationControl));
            this.lblRunName = new System.Windows.Forms.Label();
            this.editCbmRunName = new System.Windows.Forms.TextBox();
            this.simulationJoinData1 = new ArchiveIndexDataset.SimulationJoinData();
            this.lblStandInitializationName = new System.Windows.Forms.Label();
            this.editStandInitializationName = new System.Windows.Forms.TextBox();
            this.lblRunID = new System.Windows.Forms.Label();
            this.editRunID = new System.Windows.Forms.TextBox();
            this.lblStandInitializationID = new System.Windows.Forms.Label();
            this.editStandInitializationID = new System.Windows.Forms.TextBox();
            this.oleDbConnection1 = new System.Data.OleDb.OleDbConnection();
            this.oleDbDataAdapter1 = new System.Data.OleDb.OleDbDataAdapter();
            this.oleDbInsertCommand1 = new System.Data.OleDb.OleDbCommand();
            this.oleDbConnection2 = new System.Data.OleDb.OleDbConnection();
            this.oleDbSelectCommand1 = new System.Data.OleDb.OleDbCommand();
            this.label3 = new System.Windows.Forms.Label();
            this.textBox3 = new System.Windows.Forms.TextBox();
            this.lblCBMOutputFilesPath = new System.Windows.Forms.Label();
            this.editCBMOutputFilesPath = new System.Windows.Forms.TextBox();
            this.lblResultsDBName = new System.Windows.Forms.Label();
            this.editResultsDBName = new System.Windows.Forms.TextBox();
            this.textBox5 = new System.Windows.Forms.TextBox();
            this.editIsInCombinedArchive = new System.Windows.Forms.CheckBox();
            this.label4 = new System.Windows.Forms.Label();
            this.label5 = new System.Windows.Forms.Label();
            this.textBox4 = new System.Windows.Forms.TextBox();
            this.label1 = new System.Windows.Forms.Label();
            this.lblIsArchived = new System.Windows.Forms.Label();
            this.checkBox1 = new System.Windows.Forms.CheckBox();
            this.editIsArchived = new System.Windows.Forms.CheckBox();
            this.lblIsInCombinedArchive = new System.Windows.Forms.Label();
            this.lblResultsPermArchID = new System.Windows.Forms.Label();
            this.lblRulesVersionID = new System.Windows.Forms.Label();
            this.editResultsPermArchID = new System.Windows.Forms.TextBox();
            this.editRulesVersionID = new System.Windows.Forms.TextBox();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.schedulerView)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.simulationJoinData1)).BeginInit();
            this.SuspendLayout();
            // 
            // editAuthor
            // 
            resources.ApplyResources(this.editAuthor, "editAuthor");
            this.editAuthor.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.Author", true));
            // 
            // btnLoad
            // 
            resources.ApplyResources(this.btnLoad, "btnLoad");
            // 
            // btnUpdate
            // 
            resources.ApplyResources(this.btnUpdate, "btnUpdate");
            // 
            // lblAuthor
            // 
            resources.ApplyResources(this.lblAuthor, "lblAuthor");
            // 
            // lblCompletedAt
            // 
            resources.ApplyResources(this.lblCompletedAt, "lblCompletedAt");
            // 
            // lblDescription
            // 
            resources.ApplyResources(this.lblDescription, "lblDescription");
            // 
            // lblName
            // 
            resources.ApplyResources(this.lblName, "lblName");
            // 
            // editName
            // 
            resources.ApplyResources(this.editName, "editName");
            this.editName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.Name", true));
            // 
            // editCompletedAt
            // 
            resources.ApplyResources(this.editCompletedAt, "editCompletedAt");
            this.editCompletedAt.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.CompletedAt", true));
            // 
            // editDescription
            // 
            resources.ApplyResources(this.editDescription, "editDescription");
            this.editDescription.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.Description", true));
            // 
            // lblSchedulerID
            // 
            resources.ApplyResources(this.lblSchedulerID, "lblSchedulerID");
            // 
            // lblStatus
            // 
            resources.ApplyResources(this.lblStatus, "lblStatus");
            // 
            // lblStartedAt
            // 
            resources.ApplyResources(this.lblStartedAt, "lblStartedAt");
            // 
            // editSchedulerID
            // 
            resources.ApplyResources(this.editSchedulerID, "editSchedulerID");
            // 
            // editStartedAt
            // 
            resources.ApplyResources(this.editStartedAt, "editStartedAt");
            this.editStartedAt.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.StartedAt", true));
            // 
            // panel1
            // 
            resources.ApplyResources(this.panel1, "panel1");
            this.panel1.Controls.Add(this.checkBox1);
            this.panel1.Controls.Add(this.textBox5);
            this.panel1.Controls.Add(this.editIsInCombinedArchive);
            this.panel1.Controls.Add(this.label4);
            this.panel1.Controls.Add(this.label5);
            this.panel1.Controls.Add(this.textBox4);
            this.panel1.Controls.Add(this.label1);
            this.panel1.Controls.Add(this.lblIsArchived);
            this.panel1.Controls.Add(this.editIsArchived);
            this.panel1.Controls.Add(this.lblIsInCombinedArchive);
            this.panel1.Controls.Add(this.lblResultsDBName);
            this.panel1.Controls.Add(this.editResultsDBName);
            this.panel1.Controls.Add(this.lblCBMOutputFilesPath);
            this.panel1.Controls.Add(this.editCBMOutputFilesPath);
            this.panel1.Controls.Add(this.label3);
            this.panel1.Controls.Add(this.textBox3);
            this.panel1.Controls.Add(this.lblRunName);
            this.panel1.Controls.Add(this.editCbmRunName);
            this.panel1.Controls.Add(this.lblStandInitializationName);
            this.panel1.Controls.Add(this.editStandInitializationName);
            this.panel1.Controls.Add(this.lblRunID);
            this.panel1.Controls.Add(this.editRunID);
            this.panel1.Controls.Add(this.lblStandInitializationID);
            this.panel1.Controls.Add(this.editStandInitializationID);
            this.panel1.Controls.Add(this.editRulesVersionID);
            this.panel1.Controls.Add(this.editResultsPermArchID);
            this.panel1.Controls.Add(this.lblRulesVersionID);
            this.panel1.Controls.Add(this.lblResultsPermArchID);
            this.panel1.Controls.SetChildIndex(this.lblResultsPermArchID, 0);
            this.panel1.Controls.SetChildIndex(this.lblRulesVersionID, 0);
            this.panel1.Controls.SetChildIndex(this.editResultsPermArchID, 0);
            this.panel1.Controls.SetChildIndex(this.editRulesVersionID, 0);
            this.panel1.Controls.SetChildIndex(this.editStandInitializationID, 0);
            this.panel1.Controls.SetChildIndex(this.lblStandInitializationID, 0);
            this.panel1.Controls.SetChildIndex(this.editRunID, 0);
            this.panel1.Controls.SetChildIndex(this.lblRunID, 0);
            this.panel1.Controls.SetChildIndex(this.editStandInitializationName, 0);
            this.panel1.Controls.SetChildIndex(this.lblStandInitializationName, 0);
            this.panel1.Controls.SetChildIndex(this.editCbmRunName, 0);
            this.panel1.Controls.SetChildIndex(this.lblRunName, 0);
            this.panel1.Controls.SetChildIndex(this.editStartedAt, 0);
            this.panel1.Controls.SetChildIndex(this.editSchedulerID, 0);
            this.panel1.Controls.SetChildIndex(this.lblStartedAt, 0);
            this.panel1.Controls.SetChildIndex(this.lblStatus, 0);
            this.panel1.Controls.SetChildIndex(this.lblSchedulerID, 0);
            this.panel1.Controls.SetChildIndex(this.editDescription, 0);
            this.panel1.Controls.SetChildIndex(this.editCompletedAt, 0);
            this.panel1.Controls.SetChildIndex(this.editName, 0);
            this.panel1.Controls.SetChildIndex(this.lblName, 0);
            this.panel1.Controls.SetChildIndex(this.lblDescription, 0);
            this.panel1.Controls.SetChildIndex(this.lblCompletedAt, 0);
            this.panel1.Controls.SetChildIndex(this.lblAuthor, 0);
            this.panel1.Controls.SetChildIndex(this.btnUpdate, 0);
            this.panel1.Controls.SetChildIndex(this.btnLoad, 0);
            this.panel1.Controls.SetChildIndex(this.editAuthor, 0);
            this.panel1.Controls.SetChildIndex(this.cboStatus, 0);
            this.panel1.Controls.SetChildIndex(this.textBox3, 0);
            this.panel1.Controls.SetChildIndex(this.label3, 0);
            this.panel1.Controls.SetChildIndex(this.editCBMOutputFilesPath, 0);
            this.panel1.Controls.SetChildIndex(this.lblCBMOutputFilesPath, 0);
            this.panel1.Controls.SetChildIndex(this.editResultsDBName, 0);
            this.panel1.Controls.SetChildIndex(this.lblResultsDBName, 0);
            this.panel1.Controls.SetChildIndex(this.lblIsInCombinedArchive, 0);
            this.panel1.Controls.SetChildIndex(this.editIsArchived, 0);
            this.panel1.Controls.SetChildIndex(this.lblIsArchived, 0);
            this.panel1.Controls.SetChildIndex(this.label1, 0);
            this.panel1.Controls.SetChildIndex(this.textBox4, 0);
            this.panel1.Controls.SetChildIndex(this.label5, 0);
            this.panel1.Controls.SetChildIndex(this.label4, 0);
            this.panel1.Controls.SetChildIndex(this.editIsInCombinedArchive, 0);
            this.panel1.Controls.SetChildIndex(this.textBox5, 0);
            this.panel1.Controls.SetChildIndex(this.checkBox1, 0);
            // 
            // cboStatus
            // 
            resources.ApplyResources(this.cboStatus, "cboStatus");
            this.cboStatus.DataBindings.Add(new System.Windows.Forms.Binding("SelectedValue", this.simulationJoinData1, "qrySimulationJoin.Status", true));
            // 
            // lblRunName
            // 
            resources.ApplyResources(this.lblRunName, "lblRunName");
            this.lblRunName.Name = "lblRunName";
            // 
            // editCbmRunName
            // 
            resources.ApplyResources(this.editCbmRunName, "editCbmRunName");
            this.editCbmRunName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.CBMRunName", true));
            this.editCbmRunName.Name = "editCbmRunName";
            this.editCbmRunName.ReadOnly = true;
            // 
            // simulationJoinData1
            // 
            this.simulationJoinData1.DataSetName = "SimulationJoinData";
            this.simulationJoinData1.Locale = new System.Globalization.CultureInfo("en-US");
            this.simulationJoinData1.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema;
            // 
            // lblStandInitializationName
            // 
            resources.ApplyResources(this.lblStandInitializationName, "lblStandInitializationName");
            this.lblStandInitializationName.Name = "lblStandInitializationName";
            // 
            // editStandInitializationName
            // 
            resources.ApplyResources(this.editStandInitializationName, "editStandInitializationName");
            this.editStandInitializationName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.StandInitializationName", true));
            this.editStandInitializationName.Name = "editStandInitializationName";
            this.editStandInitializationName.ReadOnly = true;
            // 
            // lblRunID
            // 
            resources.ApplyResources(this.lblRunID, "lblRunID");
            this.lblRunID.Name = "lblRunID";
            // 
            // editRunID
            // 
            resources.ApplyResources(this.editRunID, "editRunID");
            this.editRunID.Name = "editRunID";
            // 
            // lblStandInitializationID
            // 
            resources.ApplyResources(this.lblStandInitializationID, "lblStandInitializationID");
            this.lblStandInitializationID.Name = "lblStandInitializationID";
            // 
            // editStandInitializationID
            // 
            resources.ApplyResources(this.editStandInitializationID, "editStandInitializationID");
            this.editStandInitializationID.Name = "editStandInitializationID";
            // 
            // oleDbDataAdapter1
            // 
            this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
            this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
            this.oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
                                                                                                        new System.Data.Common.DataTableMapping("Table", "qrySimulationJoin", new System.Data.Common.DataColumnMapping[] {
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("Author", "Author"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("CBMRunID", "CBMRunID"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("CBMRunName", "CBMRunName"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("CompletedAt", "CompletedAt"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("Description", "Description"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("InputSimulationID", "InputSimulationID"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("Name", "Name"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("SimulationID", "SimulationID"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("StandInitializationID", "StandInitializationID"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("StandInitializationName", "StandInitializationName"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("StartedAt", "StartedAt"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("Status", "Status"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("AllSPUsProcessed", "AllSPUsProcessed"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("ResultsDBName", "ResultsDBName"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("ResultsDBPath", "ResultsDBPath"),
                                                                                                                                                                                                                               new System.Data.Common.DataColumnMapping("InputDB", "InputDB")})});
            // 
            // oleDbInsertCommand1
            // 
            this.oleDbInsertCommand1.Connection = this.oleDbConnection2;
            this.oleDbInsertCommand1.Parameters.AddRange(new System.Data.OleDb.OleDbParameter[] {
                                                                                                    new System.Data.OleDb.OleDbParameter("Author", System.Data.OleDb.OleDbType.VarWChar, 50, "Author"),
                                                                                                    new System.Data.OleDb.OleDbParameter("CBMRunID", System.Data.OleDb.OleDbType.Integer, 0, "CBMRunID"),
                                                                                                    new System.Data.OleDb.OleDbParameter("CBMRunName", System.Data.OleDb.OleDbType.VarWChar, 255, "CBMRunName"),
                                                                                                    new System.Data.OleDb.OleDbParameter("CompletedAt", System.Data.OleDb.OleDbType.DBDate, 0, "CompletedAt"),
                                                                                                    new System.Data.OleDb.OleDbParameter("Description", System.Data.OleDb.OleDbType.VarWChar, 0, "Description"),
                                                                                                    new System.Data.OleDb.OleDbParameter("InputSimulationID", System.Data.OleDb.OleDbType.Integer, 0, "InputSimulationID"),
                                                                                                    new System.Data.OleDb.OleDbParameter("Name", System.Data.OleDb.OleDbType.VarWChar, 255, "Name"),
                                                                                                    new System.Data.OleDb.OleDbParameter("SimulationID", System.Data.OleDb.OleDbType.Integer, 0, "SimulationID"),
                                                                                                    new System.Data.OleDb.OleDbParameter("StandInitializationID", System.Data.OleDb.OleDbType.Integer, 0, "StandInitializationID"),
                                                                                                    new System.Data.OleDb.OleDbParameter("StandInitializationName", System.Data.OleDb.OleDbType.VarWChar, 255, "StandInitializationName"),
                                                                                                    new System.Data.OleDb.OleDbParameter("StartedAt", System.Data.OleDb.OleDbType.DBDate, 0, "StartedAt"),
                                                                                                    new System.Data.OleDb.OleDbParameter("Status", System.Data.OleDb.OleDbType.Integer, 0, "Status"),
                                                                                                    new System.Data.OleDb.OleDbParameter("AllSPUsProcessed", System.Data.OleDb.OleDbType.Boolean, 2, "AllSPUsProcessed"),
                                                                                                    new System.Data.OleDb.OleDbParameter("ResultsDBName", System.Data.OleDb.OleDbType.VarWChar, 255, "ResultsDBName"),
                                                                                                    new System.Data.OleDb.OleDbParameter("ResultsDBPath", System.Data.OleDb.OleDbType.VarWChar, 255, "ResultsDBPath"),
                                                                                                    new System.Data.OleDb.OleDbParameter("InputDB", System.Data.OleDb.OleDbType.VarChar, 255, "InputDB")});
            // 
            // oleDbSelectCommand1
            // 
            this.oleDbSelectCommand1.Connection = this.oleDbConnection2;
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // textBox3
            // 
            resources.ApplyResources(this.textBox3, "textBox3");
            this.textBox3.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.InputDB", true));
            this.textBox3.Name = "textBox3";
            this.textBox3.ReadOnly = true;
            // 
            // lblCBMOutputFilesPath
            // 
            resources.ApplyResources(this.lblCBMOutputFilesPath, "lblCBMOutputFilesPath");
            this.lblCBMOutputFilesPath.Name = "lblCBMOutputFilesPath";
            // 
            // editCBMOutputFilesPath
            // 
            resources.ApplyResources(this.editCBMOutputFilesPath, "editCBMOutputFilesPath");
            this.editCBMOutputFilesPath.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.CBMOutputFilesPath", true));
            this.editCBMOutputFilesPath.Name = "editCBMOutputFilesPath";
            this.editCBMOutputFilesPath.ReadOnly = true;
            // 
            // lblResultsDBName
            // 
            resources.ApplyResources(this.lblResultsDBName, "lblResultsDBName");
            this.lblResultsDBName.Name = "lblResultsDBName";
            // 
            // editResultsDBName
            // 
            resources.ApplyResources(this.editResultsDBName, "editResultsDBName");
            this.editResultsDBName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.ResultsDB", true));
            this.editResultsDBName.Name = "editResultsDBName";
            this.editResultsDBName.ReadOnly = true;
            // 
            // textBox5
            // 
            resources.ApplyResources(this.textBox5, "textBox5");
            this.textBox5.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.RulesVersionName", true));
            this.textBox5.Name = "textBox5";
            this.textBox5.ReadOnly = true;
            // 
            // editIsInCombinedArchive
            // 
            resources.ApplyResources(this.editIsInCombinedArchive, "editIsInCombinedArchive");
            this.editIsInCombinedArchive.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.simulationJoinData1, "qrySimulationJoin.IsInCombinedArchive", true));
            this.editIsInCombinedArchive.Name = "editIsInCombinedArchive";
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // label5
            // 
            resources.ApplyResources(this.label5, "label5");
            this.label5.Name = "label5";
            // 
            // textBox4
            // 
            resources.ApplyResources(this.textBox4, "textBox4");
            this.textBox4.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.simulationJoinData1, "qrySimulationJoin.ResultsPermArch", true));
            this.textBox4.Name = "textBox4";
            this.textBox4.ReadOnly = true;
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // lblIsArchived
            // 
            resources.ApplyResources(this.lblIsArchived, "lblIsArchived");
            this.lblIsArchived.Name = "lblIsArchived";
            // 
            // checkBox1
            // 
            resources.ApplyResources(this.checkBox1, "checkBox1");
            this.checkBox1.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.simulationJoinData1, "qrySimulationJoin.AllSPUsProcessed", true));
            this.checkBox1.Name = "checkBox1";
            // 
            // editIsArchived
            // 
            resources.ApplyResources(this.editIsArchived, "editIsArchived");
            this.editIsArchived.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.simulationJoinData1, "qrySimulationJoin.IsArchived", true));
            this.editIsArchived.Name = "editIsArchived";
            // 
            // lblIsInCombinedArchive
            // 
            resources.ApplyResources(this.lblIsInCombinedArchive, "lblIsInCombinedArchive");
            this.lblIsInCombinedArchive.Name = "lblIsInCombinedArchive";
            // 
            // lblResultsPermArchID
            // 
            resources.ApplyResources(this.lblResultsPermArchID, "lblResultsPermArchID");
            this.lblResultsPermArchID.Name = "lblResultsPermArchID";
            // 
            // lblRulesVersionID
            // 
            resources.ApplyResources(this.lblRulesVersionID, "lblRulesVersionID");
            this.lblRulesVersionID.Name = "lblRulesVersionID";
            // 
            // editResultsPermArchID
            // 
            resources.ApplyResources(this.editResultsPermArchID, "editResultsPermArchID");
            this.editResultsPermArchID.Name = "editResultsPermArchID";
            // 
            // editRulesVersionID
            // 
            resources.ApplyResources(this.editRulesVersionID, "editRulesVersionID");
            this.editRulesVersionID.Name = "editRulesVersionID";
            // 
            // SimulationControl
            // 
            resources.ApplyResources(this, "$this");
            this.Name = "SimulationControl";
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.schedulerView)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.simulationJoinData1)).EndInit();
            this.ResumeLayout(false);

		}
		#endregion

		#region Processing

		protected override string UpdateTableName
		{
			get
			{
				// Updates name the simulation archive table, not the join query the controls
				// display.
				return DBName.TBL_SIMULATION_ARC;
			}
		}

		public BindingManagerBase SimulationBindingBase
		{
			get
			{
				// The key is the dataset plus the qrySimulationJoin table name, the same prefix
				// every binding in InitializeComponent uses, so this manager tracks the row the
				// controls show.
				BindingManagerBase bindingManagerBase1 = this.BindingContext[simulationJoinData1, simulationJoinData1.qrySimulationJoin.TableName];
				if(bindingManagerBase1 == null)
				{
					throw new System.NullReferenceException();
				}
				return this.BindingContext[simulationJoinData1, simulationJoinData1.qrySimulationJoin.TableName];
			}
		}
		#endregion

		#region Debugging

		public override void ShowDebuggingControls()
		{
			// The control and its panel are enlarged first so that the ID fields made visible
			// below have room.
			Height = 700;
			panel1.Height = 700;
			base.ShowDebuggingControls ();
			this.editStandInitializationID.Visible = true;
			this.lblStandInitializationID.Visible = true;
			this.editRunID.Visible = true;
			this.lblRunID.Visible = true;
		}
		#endregion

		#region Errors
		public override void ThrowNoRowsExistException()
		{
			ApplicationException appEx = new ApplicationException("NoSchedulersQueuedForProcessing");
			// The detail gives the Queued status both as its integer value and as its enum name,
			// showing which stored value was searched for.
			ScheduleItem.ThrowException(appEx, "Simulation", "(status = " + ((int) ScheduleItem.ScheduleStatus.Queued).ToString() + " = " + ScheduleItem.ScheduleStatus.Queued.ToString() + ")");
		}
		
		#endregion

		#region Helpers
		protected override string PrimaryKeyName
		{
			get
			{
				// SimulationID is the key the base class uses to identify the current row.
				return SimulationJoinController.SimulationIDColumnName;
			}
		}
		protected override DataSet DataSet
		{
			get
			{
				// This is the same instance that the constructor hands to schedulerDataSet and to
				// SimulationJoinController.
				return simulationJoinData1;
			}
		}

		public void setInheritedLabels()
		{
			// Each inherited label gets simulation-specific text from the string resources, looked
			// up under the SimSched keys.
			this.lblName.Text = StringUtilities.GetStringResource("SimSchedName");
			this.lblAuthor.Text = StringUtilities.GetStringResource("SimSchedAuthor");
			this.lblStatus.Text = StringUtilities.GetStringResource("SimSchedState");
			this.lblDescription.Text = StringUtilities.GetStringResource("SimSchedDescription");
			this.lblStartedAt.Text = StringUtilities.GetStringResource("SimSchedStartedAt");
			this.lblCompletedAt.Text = StringUtilities.GetStringResource("SimSchedCompletedAt");
		}
		#endregion
	}
}
