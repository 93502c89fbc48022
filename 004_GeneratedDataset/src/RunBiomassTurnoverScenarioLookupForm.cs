/*
 * A Windows Forms editor and a shared in-memory cache for the tblRunBiomassTurnoverScenarioLookup
 * table, moving rows between an OleDb database and a typed dataset whose columns are bound to the
 * form's text boxes. Reading goes adapter select command → FillDataSet on a fresh dataset →
 * LoadDataSet, which clears the bound dataset and merges the fresh one in. Writing goes the other
 * way: UpdateDataSet collects pending changes, UpdateDataSource sends them through the adapter's
 * insert, update and delete commands, and the results are merged back and accepted. One instance
 * is held statically and created lazily by GetInstance, and the static AddRow, UpdateRow and
 * DeleteRow helpers edit that instance's table. The update and delete commands match a row on all
 * nine of its original column values, so a row changed in the database since loading matches
 * nothing and the adapter reports a concurrency error.
 */
using System;
using System.Data.OleDb;
using System.Windows.Forms;

namespace GeneratedDataset {
    
    
    public class RunBiomassTurnoverScenarioLookupForm : System.Windows.Forms.Form {
        
        private System.Data.OleDb.OleDbCommand oleDbSelectCommand1;
        
        private System.Data.OleDb.OleDbCommand oleDbInsertCommand1;
        
        private System.Data.OleDb.OleDbCommand oleDbUpdateCommand1;
        
        private System.Data.OleDb.OleDbCommand oleDbDeleteCommand1;
        
        /// <summary>
        /// Shared by all four commands; it is opened and closed around each fill or update, and the
        /// static Connection property hands it out.
        /// </summary>
        private System.Data.OleDb.OleDbConnection oleDbConnection1;
        
        /// <summary>
        /// Uses the select command for Fill; on Update it uses the insert, update or delete command
        /// according to each row's state.
        /// </summary>
        private System.Data.OleDb.OleDbDataAdapter oleDbDataAdapter1;
        
        /// <summary>
        /// The dataset every edit box is bound to; it is never replaced, so LoadDataSet refills it
        /// in place to keep the bindings attached.
        /// </summary>
        private RunBiomassTurnoverScenarioLookupData objRunBiomassTurnoverScenarioLookupData;
        
        private System.Windows.Forms.Button btnLoad;
        
        private System.Windows.Forms.Button btnUpdate;
        
        private System.Windows.Forms.Button btnCancelAll;
        
        private System.Windows.Forms.Label lblBranchesToBranchSnag;

        private System.Windows.Forms.Label lblCoarseRootTurnProp;

        private System.Windows.Forms.Label lblFineRootTurnPropIntercept;

        private System.Windows.Forms.Label lblFineRootTurnPropSlope;

        private System.Windows.Forms.Label lblHwoodDecayMultiplier;

        private System.Windows.Forms.TextBox editBranchesToBranchSnag;

        private System.Windows.Forms.TextBox editCoarseRootTurnProp;

        private System.Windows.Forms.TextBox editFineRootTurnPropIntercept;

        private System.Windows.Forms.TextBox editFineRootTurnPropSlope;

        private System.Windows.Forms.TextBox editHwoodDecayMultiplier;

        private System.Windows.Forms.Label lblInterceptRootToTotal;

        private System.Windows.Forms.Label lblRunBiomassTurnoverScenarioID;

        private System.Windows.Forms.Label lblSlopeRootToTotal;

        private System.Windows.Forms.Label lblSpeciesID;

        private System.Windows.Forms.TextBox editInterceptRootToTotal;

        private System.Windows.Forms.TextBox editRunBiomassTurnoverScenarioID;

        private System.Windows.Forms.TextBox editSlopeRootToTotal;

        private System.Windows.Forms.TextBox editSpeciesID;
        
        private System.Windows.Forms.Button btnNavFirst;
        
        private System.Windows.Forms.Button btnNavPrev;
        
        /// <summary>
        /// Shows the one-based current position and the row count, set by the position-changed
        /// helper.
        /// </summary>
        private System.Windows.Forms.Label lblNavLocation;
        
        private System.Windows.Forms.Button btnNavNext;
        
        private System.Windows.Forms.Button btnLast;
        
        private System.Windows.Forms.Button btnAdd;
        
        private System.Windows.Forms.Button btnDelete;
        
        private System.Windows.Forms.Button btnCancel;

        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.Container components;

        /// Singleton
        private static RunBiomassTurnoverScenarioLookupForm theForm;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing) {
            if ( disposing ) {
                if ( components != null ) {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);
        }
        
        #region Windows Form Designer generated code
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(RunBiomassTurnoverScenarioLookupForm));
            this.oleDbSelectCommand1 = new System.Data.OleDb.OleDbCommand();
            this.oleDbConnection1 = new System.Data.OleDb.OleDbConnection();
            this.oleDbInsertCommand1 = new System.Data.OleDb.OleDbCommand();
            this.oleDbUpdateCommand1 = new System.Data.OleDb.OleDbCommand();
            this.oleDbDeleteCommand1 = new System.Data.OleDb.OleDbCommand();
            this.oleDbDataAdapter1 = new System.Data.OleDb.OleDbDataAdapter();
            this.objRunBiomassTurnoverScenarioLookupData = new RunBiomassTurnoverScenarioLookupData();
            this.btnLoad = new System.Windows.Forms.Button();
            this.btnUpdate = new System.Windows.Forms.Button();
            this.btnCancelAll = new System.Windows.Forms.Button();
            this.lblBranchesToBranchSnag = new System.Windows.Forms.Label();
            this.lblCoarseRootTurnProp = new System.Windows.Forms.Label();
            this.lblFineRootTurnPropIntercept = new System.Windows.Forms.Label();
            this.lblFineRootTurnPropSlope = new System.Windows.Forms.Label();
            this.lblHwoodDecayMultiplier = new System.Windows.Forms.Label();
            this.editBranchesToBranchSnag = new System.Windows.Forms.TextBox();
            this.editCoarseRootTurnProp = new System.Windows.Forms.TextBox();
            this.editFineRootTurnPropIntercept = new System.Windows.Forms.TextBox();
            this.editFineRootTurnPropSlope = new System.Windows.Forms.TextBox();
            this.editHwoodDecayMultiplier = new System.Windows.Forms.TextBox();
            this.lblInterceptRootToTotal = new System.Windows.Forms.Label();
            this.lblRunBiomassTurnoverScenarioID = new System.Windows.Forms.Label();
            this.lblSlopeRootToTotal = new System.Windows.Forms.Label();
            this.lblSpeciesID = new System.Windows.Forms.Label();
            this.editInterceptRootToTotal = new System.Windows.Forms.TextBox();
            this.editRunBiomassTurnoverScenarioID = new System.Windows.Forms.TextBox();
            this.editSlopeRootToTotal = new System.Windows.Forms.TextBox();
            this.editSpeciesID = new System.Windows.Forms.TextBox();
            this.btnNavFirst = new System.Windows.Forms.Button();
            this.btnNavPrev = new System.Windows.Forms.Button();
            this.lblNavLocation = new System.Windows.Forms.Label();
            this.btnNavNext = new System.Windows.Forms.Button();
            this.btnLast = new System.Windows.Forms.Button();
            this.btnAdd = new System.Windows.Forms.Button();
            this.btnDelete = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.objRunBiomassTurnoverScenarioLookupData)).BeginInit();
            this.SuspendLayout();
            // 
            // oleDbSelectCommand1
            // 
            this.oleDbSelectCommand1.CommandText = "SELECT BranchesToBranchSnag, CoarseRootTurnProp, FineRootTurnPropIntercept, Fine" +
                "RootTurnPropSlope, HwoodDecayMultiplier, InterceptRootToTotal, RunBiomassTurnove" +
                "rScenarioID, SlopeRootToTotal, SpeciesID FROM tblRunBiomassTurnoverScenarioLooku" +
                "p";
            this.oleDbSelectCommand1.Connection = this.oleDbConnection1;
            // 
            // oleDbConnection1
            // 
            this.oleDbConnection1.ConnectionString = @"Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Data Source=""C:\CVS\dev\Unified\DB\Templates\InputDB_Template.mdb"";Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet.OLEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;persist security info=False;Extended Properties=;Mode=ReadWrite;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False";
            // 
            // oleDbInsertCommand1
            // 
            this.oleDbInsertCommand1.CommandText = "INSERT INTO tblRunBiomassTurnoverScenarioLookup(BranchesToBranchSnag, CoarseRootT" +
                "urnProp, FineRootTurnPropIntercept, FineRootTurnPropSlope, HwoodDecayMultiplier" +
                ", InterceptRootToTotal, RunBiomassTurnoverScenarioID, SlopeRootToTotal, SpeciesI" +
                "D) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?)";
            this.oleDbInsertCommand1.Connection = this.oleDbConnection1;
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("BranchesToBranchSnag", System.Data.OleDb.OleDbType.Single, 0, "BranchesToBranchSnag"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CoarseRootTurnProp", System.Data.OleDb.OleDbType.Single, 0, "CoarseRootTurnProp"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("FineRootTurnPropIntercept", System.Data.OleDb.OleDbType.Single, 0, "FineRootTurnPropIntercept"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("FineRootTurnPropSlope", System.Data.OleDb.OleDbType.Single, 0, "FineRootTurnPropSlope"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("HwoodDecayMultiplier", System.Data.OleDb.OleDbType.Single, 0, "HwoodDecayMultiplier"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("InterceptRootToTotal", System.Data.OleDb.OleDbType.Single, 0, "InterceptRootToTotal"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("RunBiomassTurnoverScenarioID", System.Data.OleDb.OleDbType.SmallInt, 0, "RunBiomassTurnoverScenarioID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SlopeRootToTotal", System.Data.OleDb.OleDbType.Single, 0, "SlopeRootToTotal"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SpeciesID", System.Data.OleDb.OleDbType.SmallInt, 0, "SpeciesID"));
            // 
            // oleDbUpdateCommand1
            // 
            this.oleDbUpdateCommand1.CommandText = @"UPDATE tblRunBiomassTurnoverScenarioLookup SET BranchesToBranchSnag = ?, CoarseRootTurnProp = ?, FineRootTurnPropIntercept = ?, FineRootTurnPropSlope = ?, HwoodDecayMultiplier = ?, InterceptRootToTotal = ?, RunBiomassTurnoverScenarioID = ?, SlopeRootToTotal = ?, SpeciesID = ? WHERE (RunBiomassTurnoverScenarioID = ?) AND (SpeciesID = ?) AND (BranchesToBranchSnag = ?) AND (CoarseRootTurnProp = ?) AND (FineRootTurnPropIntercept = ?) AND (FineRootTurnPropSlope = ?) AND (HwoodDecayMultiplier = ?) AND (InterceptRootToTotal = ?) AND (SlopeRootToTotal = ?)";
            this.oleDbUpdateCommand1.Connection = this.oleDbConnection1;
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("BranchesToBranchSnag", System.Data.OleDb.OleDbType.Single, 0, "BranchesToBranchSnag"));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CoarseRootTurnProp", System.Data.OleDb.OleDbType.Single, 0, "CoarseRootTurnProp"));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("FineRootTurnPropIntercept", System.Data.OleDb.OleDbType.Single, 0, "FineRootTurnPropIntercept"));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("FineRootTurnPropSlope", System.Data.OleDb.OleDbType.Single, 0, "FineRootTurnPropSlope"));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("HwoodDecayMultiplier", System.Data.OleDb.OleDbType.Single, 0, "HwoodDecayMultiplier"));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("InterceptRootToTotal", System.Data.OleDb.OleDbType.Single, 0, "InterceptRootToTotal"));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("RunBiomassTurnoverScenarioID", System.Data.OleDb.OleDbType.SmallInt, 0, "RunBiomassTurnoverScenarioID"));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SlopeRootToTotal", System.Data.OleDb.OleDbType.Single, 0, "SlopeRootToTotal"));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SpeciesID", System.Data.OleDb.OleDbType.SmallInt, 0, "SpeciesID"));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_RunBiomassTurnoverScenarioID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "RunBiomassTurnoverScenarioID", System.Data.DataRowVersion.Original, null));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_SpeciesID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "SpeciesID", System.Data.DataRowVersion.Original, null));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_BranchesToBranchSnag", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "BranchesToBranchSnag", System.Data.DataRowVersion.Original, null));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_CoarseRootTurnProp", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "CoarseRootTurnProp", System.Data.DataRowVersion.Original, null));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_FineRootTurnPropIntercept", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "FineRootTurnPropIntercept", System.Data.DataRowVersion.Original, null));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_FineRootTurnPropSlope", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "FineRootTurnPropSlope", System.Data.DataRowVersion.Original, null));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_HwoodDecayMultiplier", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "HwoodDecayMultiplier", System.Data.DataRowVersion.Original, null));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_InterceptRootToTotal", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "InterceptRootToTotal", System.Data.DataRowVersion.Original, null));
            this.oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_SlopeRootToTotal", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "SlopeRootToTotal", System.Data.DataRowVersion.Original, null));
            // 
            // oleDbDeleteCommand1
            // 
            this.oleDbDeleteCommand1.CommandText = "DELETE FROM tblRunBiomassTurnoverScenarioLookup WHERE (RunBiomassTurnoverScenario" +
                "ID = ?) AND (SpeciesID = ?) AND (BranchesToBranchSnag = ?) AND (CoarseRootTurnPr" +
                "op = ?) AND (FineRootTurnPropIntercept = ?) AND (FineRootTurnPropSlope = ?) AND " +
                "(HwoodDecayMultiplier = ?) AND (InterceptRootToTotal = ?) AND (SlopeRootToTotal " +
                "= ?)";
            this.oleDbDeleteCommand1.Connection = this.oleDbConnection1;
            this.oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_RunBiomassTurnoverScenarioID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "RunBiomassTurnoverScenarioID", System.Data.DataRowVersion.Original, null));
            this.oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_SpeciesID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "SpeciesID", System.Data.DataRowVersion.Original, null));
            this.oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_BranchesToBranchSnag", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "BranchesToBranchSnag", System.Data.DataRowVersion.Original, null));
            this.oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_CoarseRootTurnProp", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "CoarseRootTurnProp", System.Data.DataRowVersion.Original, null));
            this.oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_FineRootTurnPropIntercept", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "FineRootTurnPropIntercept", System.Data.DataRowVersion.Original, null));
            this.oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_FineRootTurnPropSlope", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "FineRootTurnPropSlope", System.Data.DataRowVersion.Original, null));
            this.oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_HwoodDecayMultiplier", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "HwoodDecayMultiplier", System.Data.DataRowVersion.Original, null));
            this.oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_InterceptRootToTotal", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "InterceptRootToTotal", System.Data.DataRowVersion.Original, null));
            this.oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_SlopeRootToTotal", System.Data.OleDb.OleDbType.Single, 0, System.Data.ParameterDirection.Input, false, ((byte)(0)), ((byte)(0)), "SlopeRootToTotal", System.Data.DataRowVersion.Original, null));
            // 
            // oleDbDataAdapter1
            // 
            this.oleDbDataAdapter1.DeleteCommand = this.oleDbDeleteCommand1;
            this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
            this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
            this.oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "tblRunBiomassTurnoverScenarioLookup", new System.Data.Common.DataColumnMapping[] {
                        new System.Data.Common.DataColumnMapping("BranchesToBranchSnag", "BranchesToBranchSnag"),
                        new System.Data.Common.DataColumnMapping("CoarseRootTurnProp", "CoarseRootTurnProp"),
                        new System.Data.Common.DataColumnMapping("FineRootTurnPropIntercept", "FineRootTurnPropIntercept"),
                        new System.Data.Common.DataColumnMapping("FineRootTurnPropSlope", "FineRootTurnPropSlope"),
                        new System.Data.Common.DataColumnMapping("HwoodDecayMultiplier", "HwoodDecayMultiplier"),
                        new System.Data.Common.DataColumnMapping("InterceptRootToTotal", "InterceptRootToTotal"),
                        new System.Data.Common.DataColumnMapping("RunBiomassTurnoverScenarioID", "RunBiomassTurnoverScenarioID"),
                        new System.Data.Common.DataColumnMapping("SlopeRootToTotal", "SlopeRootToTotal"),
                        new System.Data.Common.DataColumnMapping("SpeciesID", "SpeciesID")})});
            this.oleDbDataAdapter1.UpdateCommand = this.oleDbUpdateCommand1;
            // 
            // objRunBiomassTurnoverScenarioLookupData
            // 
            this.objRunBiomassTurnoverScenarioLookupData.DataSetName = "RunBiomassTurnoverScenarioLookupData";
            this.objRunBiomassTurnoverScenarioLookupData.Locale = new System.Globalization.CultureInfo("en-US");
            // 
            // btnLoad
            // 
            this.btnLoad.AccessibleDescription = ((string)(resources.GetObject("btnLoad.AccessibleDescription")));
            this.btnLoad.AccessibleName = ((string)(resources.GetObject("btnLoad.AccessibleName")));
            this.btnLoad.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnLoad.Anchor")));
            this.btnLoad.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnLoad.BackgroundImage")));
            this.btnLoad.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnLoad.Dock")));
            this.btnLoad.Enabled = ((bool)(resources.GetObject("btnLoad.Enabled")));
            this.btnLoad.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnLoad.FlatStyle")));
            this.btnLoad.Font = ((System.Drawing.Font)(resources.GetObject("btnLoad.Font")));
            this.btnLoad.Image = ((System.Drawing.Image)(resources.GetObject("btnLoad.Image")));
            this.btnLoad.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("btnLoad.ImageAlign")));
            this.btnLoad.ImageIndex = ((int)(resources.GetObject("btnLoad.ImageIndex")));
            this.btnLoad.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnLoad.ImeMode")));
            this.btnLoad.Location = ((System.Drawing.Point)(resources.GetObject("btnLoad.Location")));
            this.btnLoad.Name = "btnLoad";
            this.btnLoad.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnLoad.RightToLeft")));
            this.btnLoad.Size = ((System.Drawing.Size)(resources.GetObject("btnLoad.Size")));
            this.btnLoad.TabIndex = ((int)(resources.GetObject("btnLoad.TabIndex")));
            this.btnLoad.Text = resources.GetString("btnLoad.Text");
            this.btnLoad.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("btnLoad.TextAlign")));
            this.btnLoad.Visible = ((bool)(resources.GetObject("btnLoad.Visible")));
            this.btnLoad.Click += new System.EventHandler(this.btnLoad_Click);
            // 
            // btnUpdate
            // 
            this.btnUpdate.AccessibleDescription = ((string)(resources.GetObject("btnUpdate.AccessibleDescription")));
            this.btnUpdate.AccessibleName = ((string)(resources.GetObject("btnUpdate.AccessibleName")));
            this.btnUpdate.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnUpdate.Anchor")));
            this.btnUpdate.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnUpdate.BackgroundImage")));
            this.btnUpdate.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnUpdate.Dock")));
            this.btnUpdate.Enabled = ((bool)(resources.GetObject("btnUpdate.Enabled")));
            this.btnUpdate.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnUpdate.FlatStyle")));
            this.btnUpdate.Font = ((System.Drawing.Font)(resources.GetObject("btnUpdate.Font")));
            this.btnUpdate.Image = ((System.Drawing.Image)(resources.GetObject("btnUpdate.Image")));
            this.btnUpdate.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("btnUpdate.ImageAlign")));
            this.btnUpdate.ImageIndex = ((int)(resources.GetObject("btnUpdate.ImageIndex")));
            this.btnUpdate.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnUpdate.ImeMode")));
            this.btnUpdate.Location = ((System.Drawing.Point)(resources.GetObject("btnUpdate.Location")));
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnUpdate.RightToLeft")));
            this.btnUpdate.Size = ((System.Drawing.Size)(resources.GetObject("btnUpdate.Size")));
            this.btnUpdate.TabIndex = ((int)(resources.GetObject("btnUpdate.TabIndex")));
            this.btnUpdate.Text = resources.GetString("btnUpdate.Text");
            this.btnUpdate.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("btnUpdate.TextAlign")));
            this.btnUpdate.Visible = ((bool)(resources.GetObject("btnUpdate.Visible")));
            this.btnUpdate.Click += new System.EventHandler(this.btnUpdate_Click);
            // 
            // btnCancelAll
            // 
            this.btnCancelAll.AccessibleDescription = ((string)(resources.GetObject("btnCancelAll.AccessibleDescription")));
            this.btnCancelAll.AccessibleName = ((string)(resources.GetObject("btnCancelAll.AccessibleName")));
            this.btnCancelAll.Anchor = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnCancelAll.Anchor")));
            this.btnCancelAll.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("btnCancelAll.BackgroundImage")));
            this.btnCancelAll.Dock = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnCancelAll.Dock")));
            this.btnCancelAll.Enabled = ((bool)(resources.GetObject("btnCancelAll.Enabled")));
            this.btnCancelAll.FlatStyle = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnCancelAll.FlatStyle")));
            this.btnCancelAll.Font = ((System.Drawing.Font)(resources.GetObject("btnCancelAll.Font")));
            this.btnCancelAll.Image = ((System.Drawing.Image)(resources.GetObject("btnCancelAll.Image")));
            this.btnCancelAll.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("btnCancelAll.ImageAlign")));
            this.btnCancelAll.ImageIndex = ((int)(resources.GetObject("btnCancelAll.ImageIndex")));
            this.btnCancelAll.ImeMode = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnCancelAll.ImeMode")));
            this.btnCancelAll.Location = ((System.Drawing.Point)(resources.GetObject("btnCancelAll.Location")));
            this.btnCancelAll.Name = "btnCancelAll";
            this.btnCancelAll.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnCancelAll.RightToLeft")));
            this.btnCancelAll.Size = ((System.Drawing.Size)(resources.GetObject("btnCancelAll.Size")));
            this.btnCancelAll.TabIndex = ((int)(resources.GetObject("btnCancelAll.TabIndex")));
            this.btnCancelAll.Text = resources.GetString("btnCancelAll.Text");
            this.btnCancelAll.TextAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("btnCancelAll.TextAlign")));
            this.btnCancelAll.Visible = ((bool)(resources.GetObject("btnCancelAll.Visible")));
            this.btnCancelAll.Click += new System.EventHandler(this.btnCancelAll_Click);
            // 
            // lblBranchesToBranchSnag
            // 
            this.lblBranchesToBranchSnag.AccessibleDescription  = ((string)(resources.GetObject("lblBranchesToBranchSnag.AccessibleDescription")));
            this.lblBranchesToBranchSnag.AccessibleName         = ((string)(resources.GetObject("lblBranchesToBranchSnag.AccessibleName")));
            this.lblBranchesToBranchSnag.Anchor                 = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblBranchesToBranchSnag.Anchor")));
            this.lblBranchesToBranchSnag.AutoSize               = ((bool)(resources.GetObject("lblBranchesToBranchSnag.AutoSize")));
            this.lblBranchesToBranchSnag.Dock                   = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblBranchesToBranchSnag.Dock")));
            this.lblBranchesToBranchSnag.Enabled                = ((bool)(resources.GetObject("lblBranchesToBranchSnag.Enabled")));
            this.lblBranchesToBranchSnag.Font                   = ((System.Drawing.Font)(resources.GetObject("lblBranchesToBranchSnag.Font")));
            this.lblBranchesToBranchSnag.Image                  = ((System.Drawing.Image)(resources.GetObject("lblBranchesToBranchSnag.Image")));
            this.lblBranchesToBranchSnag.ImageAlign             = ((System.Drawing.ContentAlignment)(resources.GetObject("lblBranchesToBranchSnag.ImageAlign")));
            this.lblBranchesToBranchSnag.ImageIndex             = ((int)(resources.GetObject("lblBranchesToBranchSnag.ImageIndex")));
            this.lblBranchesToBranchSnag.ImeMode                = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblBranchesToBranchSnag.ImeMode")));
            this.lblBranchesToBranchSnag.Location               = ((System.Drawing.Point)(resources.GetObject("lblBranchesToBranchSnag.Location")));
            this.lblBranchesToBranchSnag.Name                   = "lblBranchesToBranchSnag";
            this.lblBranchesToBranchSnag.RightToLeft            = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblBranchesToBranchSnag.RightToLeft")));
            this.lblBranchesToBranchSnag.Size                   = ((System.Drawing.Size)(resources.GetObject("lblBranchesToBranchSnag.Size")));
            this.lblBranchesToBranchSnag.TabIndex               = ((int)(resources.GetObject("lblBranchesToBranchSnag.TabIndex")));
            this.lblBranchesToBranchSnag.Text                   = resources.GetString("lblBranchesToBranchSnag.Text");
            this.lblBranchesToBranchSnag.TextAlign              = ((System.Drawing.ContentAlignment)(resources.GetObject("lblBranchesToBranchSnag.TextAlign")));
            this.lblBranchesToBranchSnag.Visible                = ((bool)(resources.GetObject("lblBranchesToBranchSnag.Visible")));
            // 
            // lblCoarseRootTurnProp
            // 
            this.lblCoarseRootTurnProp.AccessibleDescription    = ((string)(resources.GetObject("lblCoarseRootTurnProp.AccessibleDescription")));
            this.lblCoarseRootTurnProp.AccessibleName           = ((string)(resources.GetObject("lblCoarseRootTurnProp.AccessibleName")));
            this.lblCoarseRootTurnProp.Anchor                   = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblCoarseRootTurnProp.Anchor")));
            this.lblCoarseRootTurnProp.AutoSize                 = ((bool)(resources.GetObject("lblCoarseRootTurnProp.AutoSize")));
            this.lblCoarseRootTurnProp.Dock                     = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblCoarseRootTurnProp.Dock")));
            this.lblCoarseRootTurnProp.Enabled                  = ((bool)(resources.GetObject("lblCoarseRootTurnProp.Enabled")));
            this.lblCoarseRootTurnProp.Font                     = ((System.Drawing.Font)(resources.GetObject("lblCoarseRootTurnProp.Font")));
            this.lblCoarseRootTurnProp.Image                    = ((System.Drawing.Image)(resources.GetObject("lblCoarseRootTurnProp.Image")));
            this.lblCoarseRootTurnProp.ImageAlign               = ((System.Drawing.ContentAlignment)(resources.GetObject("lblCoarseRootTurnProp.ImageAlign")));
            this.lblCoarseRootTurnProp.ImageIndex               = ((int)(resources.GetObject("lblCoarseRootTurnProp.ImageIndex")));
            this.lblCoarseRootTurnProp.ImeMode                  = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblCoarseRootTurnProp.ImeMode")));
            this.lblCoarseRootTurnProp.Location                 = ((System.Drawing.Point)(resources.GetObject("lblCoarseRootTurnProp.Location")));
            this.lblCoarseRootTurnProp.Name                     = "lblCoarseRootTurnProp";
            this.lblCoarseRootTurnProp.RightToLeft              = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblCoarseRootTurnProp.RightToLeft")));
            this.lblCoarseRootTurnProp.Size                     = ((System.Drawing.Size)(resources.GetObject("lblCoarseRootTurnProp.Size")));
            this.lblCoarseRootTurnProp.TabIndex                 = ((int)(resources.GetObject("lblCoarseRootTurnProp.TabIndex")));
            this.lblCoarseRootTurnProp.Text                     = resources.GetString("lblCoarseRootTurnProp.Text");
            this.lblCoarseRootTurnProp.TextAlign                = ((System.Drawing.ContentAlignment)(resources.GetObject("lblCoarseRootTurnProp.TextAlign")));
            this.lblCoarseRootTurnProp.Visible                  = ((bool)(resources.GetObject("lblCoarseRootTurnProp.Visible")));
            // 
            // lblFineRootTurnPropIntercept
            // 
            this.lblFineRootTurnPropIntercept.AccessibleDescription = ((string)(resources.GetObject("lblFineRootTurnPropIntercept.AccessibleDescription")));
            this.lblFineRootTurnPropIntercept.AccessibleName        = ((string)(resources.GetObject("lblFineRootTurnPropIntercept.AccessibleName")));
            this.lblFineRootTurnPropIntercept.Anchor                = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblFineRootTurnPropIntercept.Anchor")));
            this.lblFineRootTurnPropIntercept.AutoSize              = ((bool)(resources.GetObject("lblFineRootTurnPropIntercept.AutoSize")));
            this.lblFineRootTurnPropIntercept.Dock                  = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblFineRootTurnPropIntercept.Dock")));
            this.lblFineRootTurnPropIntercept.Enabled               = ((bool)(resources.GetObject("lblFineRootTurnPropIntercept.Enabled")));
            this.lblFineRootTurnPropIntercept.Font                  = ((System.Drawing.Font)(resources.GetObject("lblFineRootTurnPropIntercept.Font")));
            this.lblFineRootTurnPropIntercept.Image                 = ((System.Drawing.Image)(resources.GetObject("lblFineRootTurnPropIntercept.Image")));
            this.lblFineRootTurnPropIntercept.ImageAlign            = ((System.Drawing.ContentAlignment)(resources.GetObject("lblFineRootTurnPropIntercept.ImageAlign")));
            this.lblFineRootTurnPropIntercept.ImageIndex            = ((int)(resources.GetObject("lblFineRootTurnPropIntercept.ImageIndex")));
            this.lblFineRootTurnPropIntercept.ImeMode               = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblFineRootTurnPropIntercept.ImeMode")));
            this.lblFineRootTurnPropIntercept.Location              = ((System.Drawing.Point)(resources.GetObject("lblFineRootTurnPropIntercept.Location")));
            this.lblFineRootTurnPropIntercept.Name                  = "lblFineRootTurnPropIntercept";
            this.lblFineRootTurnPropIntercept.RightToLeft           = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblFineRootTurnPropIntercept.RightToLeft")));
            this.lblFineRootTurnPropIntercept.Size                  = ((System.Drawing.Size)(resources.GetObject("lblFineRootTurnPropIntercept.Size")));
            this.lblFineRootTurnPropIntercept.TabIndex              = ((int)(resources.GetObject("lblFineRootTurnPropIntercept.TabIndex")));
            this.lblFineRootTurnPropIntercept.Text                  = resources.GetString("lblFineRootTurnPropIntercept.Text");
            this.lblFineRootTurnPropIntercept.TextAlign             = ((System.Drawing.ContentAlignment)(resources.GetObject("lblFineRootTurnPropIntercept.TextAlign")));
            this.lblFineRootTurnPropIntercept.Visible               = ((bool)(resources.GetObject("lblFineRootTurnPropIntercept.Visible")));
            // 
            // lblFineRootTurnPropSlope
            // 
            this.lblFineRootTurnPropSlope.AccessibleDescription = ((string)(resources.GetObject("lblFineRootTurnPropSlope.AccessibleDescription")));
            this.lblFineRootTurnPropSlope.AccessibleName        = ((string)(resources.GetObject("lblFineRootTurnPropSlope.AccessibleName")));
            this.lblFineRootTurnPropSlope.Anchor                = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblFineRootTurnPropSlope.Anchor")));
            this.lblFineRootTurnPropSlope.AutoSize              = ((bool)(resources.GetObject("lblFineRootTurnPropSlope.AutoSize")));
            this.lblFineRootTurnPropSlope.Dock                  = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblFineRootTurnPropSlope.Dock")));
            this.lblFineRootTurnPropSlope.Enabled               = ((bool)(resources.GetObject("lblFineRootTurnPropSlope.Enabled")));
            this.lblFineRootTurnPropSlope.Font                  = ((System.Drawing.Font)(resources.GetObject("lblFineRootTurnPropSlope.Font")));
            this.lblFineRootTurnPropSlope.Image                 = ((System.Drawing.Image)(resources.GetObject("lblFineRootTurnPropSlope.Image")));
            this.lblFineRootTurnPropSlope.ImageAlign            = ((System.Drawing.ContentAlignment)(resources.GetObject("lblFineRootTurnPropSlope.ImageAlign")));
            this.lblFineRootTurnPropSlope.ImageIndex            = ((int)(resources.GetObject("lblFineRootTurnPropSlope.ImageIndex")));
            this.lblFineRootTurnPropSlope.ImeMode               = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblFineRootTurnPropSlope.ImeMode")));
            this.lblFineRootTurnPropSlope.Location              = ((System.Drawing.Point)(resources.GetObject("lblFineRootTurnPropSlope.Location")));
            this.lblFineRootTurnPropSlope.Name                  = "lblFineRootTurnPropSlope";
            this.lblFineRootTurnPropSlope.RightToLeft           = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblFineRootTurnPropSlope.RightToLeft")));
            this.lblFineRootTurnPropSlope.Size                  = ((System.Drawing.Size)(resources.GetObject("lblFineRootTurnPropSlope.Size")));
            this.lblFineRootTurnPropSlope.TabIndex              = ((int)(resources.GetObject("lblFineRootTurnPropSlope.TabIndex")));
            this.lblFineRootTurnPropSlope.Text                  = resources.GetString("lblFineRootTurnPropSlope.Text");
            this.lblFineRootTurnPropSlope.TextAlign             = ((System.Drawing.ContentAlignment)(resources.GetObject("lblFineRootTurnPropSlope.TextAlign")));
            this.lblFineRootTurnPropSlope.Visible               = ((bool)(resources.GetObject("lblFineRootTurnPropSlope.Visible")));
            // 
            // lblHwoodDecayMultiplier
            // 
            this.lblHwoodDecayMultiplier.AccessibleDescription  = ((string)(resources.GetObject("lblHwoodDecayMultiplier.AccessibleDescription")));
            this.lblHwoodDecayMultiplier.AccessibleName         = ((string)(resources.GetObject("lblHwoodDecayMultiplier.AccessibleName")));
            this.lblHwoodDecayMultiplier.Anchor                 = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblHwoodDecayMultiplier.Anchor")));
            this.lblHwoodDecayMultiplier.AutoSize               = ((bool)(resources.GetObject("lblHwoodDecayMultiplier.AutoSize")));
            this.lblHwoodDecayMultiplier.Dock                   = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblHwoodDecayMultiplier.Dock")));
            this.lblHwoodDecayMultiplier.Enabled                = ((bool)(resources.GetObject("lblHwoodDecayMultiplier.Enabled")));
            this.lblHwoodDecayMultiplier.Font                   = ((System.Drawing.Font)(resources.GetObject("lblHwoodDecayMultiplier.Font")));
            this.lblHwoodDecayMultiplier.Image                  = ((System.Drawing.Image)(resources.GetObject("lblHwoodDecayMultiplier.Image")));
            this.lblHwoodDecayMultiplier.ImageAlign             = ((System.Drawing.ContentAlignment)(resources.GetObject("lblHwoodDecayMultiplier.ImageAlign")));
            this.lblHwoodDecayMultiplier.ImageIndex             = ((int)(resources.GetObject("lblHwoodDecayMultiplier.ImageIndex")));
            this.lblHwoodDecayMultiplier.ImeMode                = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblHwoodDecayMultiplier.ImeMode")));
            this.lblHwoodDecayMultiplier.Location               = ((System.Drawing.Point)(resources.GetObject("lblHwoodDecayMultiplier.Location")));
            this.lblHwoodDecayMultiplier.Name                   = "lblHwoodDecayMultiplier";
            this.lblHwoodDecayMultiplier.RightToLeft            = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblHwoodDecayMultiplier.RightToLeft")));
            this.lblHwoodDecayMultiplier.Size                   = ((System.Drawing.Size)(resources.GetObject("lblHwoodDecayMultiplier.Size")));
            this.lblHwoodDecayMultiplier.TabIndex               = ((int)(resources.GetObject("lblHwoodDecayMultiplier.TabIndex")));
            this.lblHwoodDecayMultiplier.Text                   = resources.GetString("lblHwoodDecayMultiplier.Text");
            this.lblHwoodDecayMultiplier.TextAlign              = ((System.Drawing.ContentAlignment)(resources.GetObject("lblHwoodDecayMultiplier.TextAlign")));
            this.lblHwoodDecayMultiplier.Visible                = ((bool)(resources.GetObject("lblHwoodDecayMultiplier.Visible")));
            // 
            // editBranchesToBranchSnag
            // 
            this.editBranchesToBranchSnag.AccessibleDescription = ((string)(resources.GetObject("editBranchesToBranchSnag.AccessibleDescription")));
            this.editBranchesToBranchSnag.AccessibleName        = ((string)(resources.GetObject("editBranchesToBranchSnag.AccessibleName")));
            this.editBranchesToBranchSnag.Anchor                = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("editBranchesToBranchSnag.Anchor")));
            this.editBranchesToBranchSnag.AutoSize              = ((bool)(resources.GetObject("editBranchesToBranchSnag.AutoSize")));
            this.editBranchesToBranchSnag.BackgroundImage       = ((System.Drawing.Image)(resources.GetObject("editBranchesToBranchSnag.BackgroundImage")));
            this.editBranchesToBranchSnag.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup.BranchesToBranchSnag"));
            this.editBranchesToBranchSnag.Dock                  = ((System.Windows.Forms.DockStyle)(resources.GetObject("editBranchesToBranchSnag.Dock")));
            this.editBranchesToBranchSnag.Enabled               = ((bool)(resources.GetObject("editBranchesToBranchSnag.Enabled")));
            this.editBranchesToBranchSnag.Font                  = ((System.Drawing.Font)(resources.GetObject("editBranchesToBranchSnag.Font")));
            this.editBranchesToBranchSnag.ImeMode               = ((System.Windows.Forms.ImeMode)(resources.GetObject("editBranchesToBranchSnag.ImeMode")));
            this.editBranchesToBranchSnag.Location              = ((System.Drawing.Point)(resources.GetObject("editBranchesToBranchSnag.Location")));
            this.editBranchesToBranchSnag.MaxLength             = ((int)(resources.GetObject("editBranchesToBranchSnag.MaxLength")));
            this.editBranchesToBranchSnag.Multiline             = ((bool)(resources.GetObject("editBranchesToBranchSnag.Multiline")));
            this.editBranchesToBranchSnag.Name                  = "editBranchesToBranchSnag";
            this.editBranchesToBranchSnag.PasswordChar          = ((char)(resources.GetObject("editBranchesToBranchSnag.PasswordChar")));
            this.editBranchesToBranchSnag.RightToLeft           = ((System.Windows.Forms.RightToLeft)(resources.GetObject("editBranchesToBranchSnag.RightToLeft")));
            this.editBranchesToBranchSnag.ScrollBars            = ((System.Windows.Forms.ScrollBars)(resources.GetObject("editBranchesToBranchSnag.ScrollBars")));
            this.editBranchesToBranchSnag.Size                  = ((System.Drawing.Size)(resources.GetObject("editBranchesToBranchSnag.Size")));
            this.editBranchesToBranchSnag.TabIndex              = ((int)(resources.GetObject("editBranchesToBranchSnag.TabIndex")));
            this.editBranchesToBranchSnag.Text                  = resources.GetString("editBranchesToBranchSnag.Text");
            this.editBranchesToBranchSnag.TextAlign             = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("editBranchesToBranchSnag.TextAlign")));
            this.editBranchesToBranchSnag.Visible               = ((bool)(resources.GetObject("editBranchesToBranchSnag.Visible")));
            this.editBranchesToBranchSnag.WordWrap              = ((bool)(resources.GetObject("editBranchesToBranchSnag.WordWrap")));
            // 
            // editCoarseRootTurnProp
            // 
            this.editCoarseRootTurnProp.AccessibleDescription   = ((string)(resources.GetObject("editCoarseRootTurnProp.AccessibleDescription")));
            this.editCoarseRootTurnProp.AccessibleName          = ((string)(resources.GetObject("editCoarseRootTurnProp.AccessibleName")));
            this.editCoarseRootTurnProp.Anchor                  = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("editCoarseRootTurnProp.Anchor")));
            this.editCoarseRootTurnProp.AutoSize                = ((bool)(resources.GetObject("editCoarseRootTurnProp.AutoSize")));
            this.editCoarseRootTurnProp.BackgroundImage         = ((System.Drawing.Image)(resources.GetObject("editCoarseRootTurnProp.BackgroundImage")));
            this.editCoarseRootTurnProp.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup.CoarseRootTurnProp"));
            this.editCoarseRootTurnProp.Dock                    = ((System.Windows.Forms.DockStyle)(resources.GetObject("editCoarseRootTurnProp.Dock")));
            this.editCoarseRootTurnProp.Enabled                 = ((bool)(resources.GetObject("editCoarseRootTurnProp.Enabled")));
            this.editCoarseRootTurnProp.Font                    = ((System.Drawing.Font)(resources.GetObject("editCoarseRootTurnProp.Font")));
            this.editCoarseRootTurnProp.ImeMode                 = ((System.Windows.Forms.ImeMode)(resources.GetObject("editCoarseRootTurnProp.ImeMode")));
            this.editCoarseRootTurnProp.Location                = ((System.Drawing.Point)(resources.GetObject("editCoarseRootTurnProp.Location")));
            this.editCoarseRootTurnProp.MaxLength               = ((int)(resources.GetObject("editCoarseRootTurnProp.MaxLength")));
            this.editCoarseRootTurnProp.Multiline               = ((bool)(resources.GetObject("editCoarseRootTurnProp.Multiline")));
            this.editCoarseRootTurnProp.Name                    = "editCoarseRootTurnProp";
            this.editCoarseRootTurnProp.PasswordChar            = ((char)(resources.GetObject("editCoarseRootTurnProp.PasswordChar")));
            this.editCoarseRootTurnProp.RightToLeft             = ((System.Windows.Forms.RightToLeft)(resources.GetObject("editCoarseRootTurnProp.RightToLeft")));
            this.editCoarseRootTurnProp.ScrollBars              = ((System.Windows.Forms.ScrollBars)(resources.GetObject("editCoarseRootTurnProp.ScrollBars")));
            this.editCoarseRootTurnProp.Size                    = ((System.Drawing.Size)(resources.GetObject("editCoarseRootTurnProp.Size")));
            this.editCoarseRootTurnProp.TabIndex                = ((int)(resources.GetObject("editCoarseRootTurnProp.TabIndex")));
            this.editCoarseRootTurnProp.Text                    = resources.GetString("editCoarseRootTurnProp.Text");
            this.editCoarseRootTurnProp.TextAlign               = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("editCoarseRootTurnProp.TextAlign")));
            this.editCoarseRootTurnProp.Visible                 = ((bool)(resources.GetObject("editCoarseRootTurnProp.Visible")));
            this.editCoarseRootTurnProp.WordWrap                = ((bool)(resources.GetObject("editCoarseRootTurnProp.WordWrap")));
            // 
            // editFineRootTurnPropIntercept
            // 
            this.editFineRootTurnPropIntercept.AccessibleDescription = ((string)(resources.GetObject("editFineRootTurnPropIntercept.AccessibleDescription")));
            this.editFineRootTurnPropIntercept.AccessibleName   = ((string)(resources.GetObject("editFineRootTurnPropIntercept.AccessibleName")));
            this.editFineRootTurnPropIntercept.Anchor           = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("editFineRootTurnPropIntercept.Anchor")));
            this.editFineRootTurnPropIntercept.AutoSize         = ((bool)(resources.GetObject("editFineRootTurnPropIntercept.AutoSize")));
            this.editFineRootTurnPropIntercept.BackgroundImage  = ((System.Drawing.Image)(resources.GetObject("editFineRootTurnPropIntercept.BackgroundImage")));
            this.editFineRootTurnPropIntercept.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup.FineRootTurnPropIntercept"));
            this.editFineRootTurnPropIntercept.Dock             = ((System.Windows.Forms.DockStyle)(resources.GetObject("editFineRootTurnPropIntercept.Dock")));
            this.editFineRootTurnPropIntercept.Enabled          = ((bool)(resources.GetObject("editFineRootTurnPropIntercept.Enabled")));
            this.editFineRootTurnPropIntercept.Font             = ((System.Drawing.Font)(resources.GetObject("editFineRootTurnPropIntercept.Font")));
            this.editFineRootTurnPropIntercept.ImeMode          = ((System.Windows.Forms.ImeMode)(resources.GetObject("editFineRootTurnPropIntercept.ImeMode")));
            this.editFineRootTurnPropIntercept.Location         = ((System.Drawing.Point)(resources.GetObject("editFineRootTurnPropIntercept.Location")));
            this.editFineRootTurnPropIntercept.MaxLength        = ((int)(resources.GetObject("editFineRootTurnPropIntercept.MaxLength")));
            this.editFineRootTurnPropIntercept.Multiline        = ((bool)(resources.GetObject("editFineRootTurnPropIntercept.Multiline")));
            this.editFineRootTurnPropIntercept.Name             = "editFineRootTurnPropIntercept";
            this.editFineRootTurnPropIntercept.PasswordChar     = ((char)(resources.GetObject("editFineRootTurnPropIntercept.PasswordChar")));
            this.editFineRootTurnPropIntercept.RightToLeft      = ((System.Windows.Forms.RightToLeft)(resources.GetObject("editFineRootTurnPropIntercept.RightToLeft")));
            this.editFineRootTurnPropIntercept.ScrollBars       = ((System.Windows.Forms.ScrollBars)(resources.GetObject("editFineRootTurnPropIntercept.ScrollBars")));
            this.editFineRootTurnPropIntercept.Size             = ((System.Drawing.Size)(resources.GetObject("editFineRootTurnPropIntercept.Size")));
            this.editFineRootTurnPropIntercept.TabIndex         = ((int)(resources.GetObject("editFineRootTurnPropIntercept.TabIndex")));
            this.editFineRootTurnPropIntercept.Text             = resources.GetString("editFineRootTurnPropIntercept.Text");
            this.editFineRootTurnPropIntercept.TextAlign        = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("editFineRootTurnPropIntercept.TextAlign")));
            this.editFineRootTurnPropIntercept.Visible          = ((bool)(resources.GetObject("editFineRootTurnPropIntercept.Visible")));
            this.editFineRootTurnPropIntercept.WordWrap         = ((bool)(resources.GetObject("editFineRootTurnPropIntercept.WordWrap")));
            // 
            // editFineRootTurnPropSlope
            // 
            this.editFineRootTurnPropSlope.AccessibleDescription = ((string)(resources.GetObject("editFineRootTurnPropSlope.AccessibleDescription")));
            this.editFineRootTurnPropSlope.AccessibleName       = ((string)(resources.GetObject("editFineRootTurnPropSlope.AccessibleName")));
            this.editFineRootTurnPropSlope.Anchor               = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("editFineRootTurnPropSlope.Anchor")));
            this.editFineRootTurnPropSlope.AutoSize             = ((bool)(resources.GetObject("editFineRootTurnPropSlope.AutoSize")));
            this.editFineRootTurnPropSlope.BackgroundImage      = ((System.Drawing.Image)(resources.GetObject("editFineRootTurnPropSlope.BackgroundImage")));
            this.editFineRootTurnPropSlope.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup.FineRootTurnPropSlope"));
            this.editFineRootTurnPropSlope.Dock                 = ((System.Windows.Forms.DockStyle)(resources.GetObject("editFineRootTurnPropSlope.Dock")));
            this.editFineRootTurnPropSlope.Enabled              = ((bool)(resources.GetObject("editFineRootTurnPropSlope.Enabled")));
            this.editFineRootTurnPropSlope.Font                 = ((System.Drawing.Font)(resources.GetObject("editFineRootTurnPropSlope.Font")));
            this.editFineRootTurnPropSlope.ImeMode              = ((System.Windows.Forms.ImeMode)(resources.GetObject("editFineRootTurnPropSlope.ImeMode")));
            this.editFineRootTurnPropSlope.Location             = ((System.Drawing.Point)(resources.GetObject("editFineRootTurnPropSlope.Location")));
            this.editFineRootTurnPropSlope.MaxLength            = ((int)(resources.GetObject("editFineRootTurnPropSlope.MaxLength")));
            this.editFineRootTurnPropSlope.Multiline            = ((bool)(resources.GetObject("editFineRootTurnPropSlope.Multiline")));
            this.editFineRootTurnPropSlope.Name                 = "editFineRootTurnPropSlope";
            this.editFineRootTurnPropSlope.PasswordChar         = ((char)(resources.GetObject("editFineRootTurnPropSlope.PasswordChar")));
            this.editFineRootTurnPropSlope.RightToLeft          = ((System.Windows.Forms.RightToLeft)(resources.GetObject("editFineRootTurnPropSlope.RightToLeft")));
            this.editFineRootTurnPropSlope.ScrollBars           = ((System.Windows.Forms.ScrollBars)(resources.GetObject("editFineRootTurnPropSlope.ScrollBars")));
            this.editFineRootTurnPropSlope.Size                 = ((System.Drawing.Size)(resources.GetObject("editFineRootTurnPropSlope.Size")));
            this.editFineRootTurnPropSlope.TabIndex             = ((int)(resources.GetObject("editFineRootTurnPropSlope.TabIndex")));
            this.editFineRootTurnPropSlope.Text                 = resources.GetString("editFineRootTurnPropSlope.Text");
            this.editFineRootTurnPropSlope.TextAlign            = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("editFineRootTurnPropSlope.TextAlign")));
            this.editFineRootTurnPropSlope.Visible              = ((bool)(resources.GetObject("editFineRootTurnPropSlope.Visible")));
            this.editFineRootTurnPropSlope.WordWrap             = ((bool)(resources.GetObject("editFineRootTurnPropSlope.WordWrap")));
            // 
            // editHwoodDecayMultiplier
            // 
            this.editHwoodDecayMultiplier.AccessibleDescription = ((string)(resources.GetObject("editHwoodDecayMultiplier.AccessibleDescription")));
            this.editHwoodDecayMultiplier.AccessibleName        = ((string)(resources.GetObject("editHwoodDecayMultiplier.AccessibleName")));
            this.editHwoodDecayMultiplier.Anchor                = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("editHwoodDecayMultiplier.Anchor")));
            this.editHwoodDecayMultiplier.AutoSize              = ((bool)(resources.GetObject("editHwoodDecayMultiplier.AutoSize")));
            this.editHwoodDecayMultiplier.BackgroundImage       = ((System.Drawing.Image)(resources.GetObject("editHwoodDecayMultiplier.BackgroundImage")));
            this.editHwoodDecayMultiplier.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup.HwoodDecayMultiplier"));
            this.editHwoodDecayMultiplier.Dock                  = ((System.Windows.Forms.DockStyle)(resources.GetObject("editHwoodDecayMultiplier.Dock")));
            this.editHwoodDecayMultiplier.Enabled               = ((bool)(resources.GetObject("editHwoodDecayMultiplier.Enabled")));
            this.editHwoodDecayMultiplier.Font                  = ((System.Drawing.Font)(resources.GetObject("editHwoodDecayMultiplier.Font")));
            this.editHwoodDecayMultiplier.ImeMode               = ((System.Windows.Forms.ImeMode)(resources.GetObject("editHwoodDecayMultiplier.ImeMode")));
            this.editHwoodDecayMultiplier.Location              = ((System.Drawing.Point)(resources.GetObject("editHwoodDecayMultiplier.Location")));
            this.editHwoodDecayMultiplier.MaxLength             = ((int)(resources.GetObject("editHwoodDecayMultiplier.MaxLength")));
            this.editHwoodDecayMultiplier.Multiline             = ((bool)(resources.GetObject("editHwoodDecayMultiplier.Multiline")));
            this.editHwoodDecayMultiplier.Name                  = "editHwoodDecayMultiplier";
            this.editHwoodDecayMultiplier.PasswordChar          = ((char)(resources.GetObject("editHwoodDecayMultiplier.PasswordChar")));
            this.editHwoodDecayMultiplier.RightToLeft           = ((System.Windows.Forms.RightToLeft)(resources.GetObject("editHwoodDecayMultiplier.RightToLeft")));
            this.editHwoodDecayMultiplier.ScrollBars            = ((System.Windows.Forms.ScrollBars)(resources.GetObject("editHwoodDecayMultiplier.ScrollBars")));
            this.editHwoodDecayMultiplier.Size                  = ((System.Drawing.Size)(resources.GetObject("editHwoodDecayMultiplier.Size")));
            this.editHwoodDecayMultiplier.TabIndex              = ((int)(resources.GetObject("editHwoodDecayMultiplier.TabIndex")));
            this.editHwoodDecayMultiplier.Text                  = resources.GetString("editHwoodDecayMultiplier.Text");
            this.editHwoodDecayMultiplier.TextAlign             = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("editHwoodDecayMultiplier.TextAlign")));
            this.editHwoodDecayMultiplier.Visible               = ((bool)(resources.GetObject("editHwoodDecayMultiplier.Visible")));
            this.editHwoodDecayMultiplier.WordWrap              = ((bool)(resources.GetObject("editHwoodDecayMultiplier.WordWrap")));
            // 
            // lblInterceptRootToTotal
            // 
            this.lblInterceptRootToTotal.AccessibleDescription  = ((string)(resources.GetObject("lblInterceptRootToTotal.AccessibleDescription")));
            this.lblInterceptRootToTotal.AccessibleName         = ((string)(resources.GetObject("lblInterceptRootToTotal.AccessibleName")));
            this.lblInterceptRootToTotal.Anchor                 = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblInterceptRootToTotal.Anchor")));
            this.lblInterceptRootToTotal.AutoSize               = ((bool)(resources.GetObject("lblInterceptRootToTotal.AutoSize")));
            this.lblInterceptRootToTotal.Dock                   = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblInterceptRootToTotal.Dock")));
            this.lblInterceptRootToTotal.Enabled                = ((bool)(resources.GetObject("lblInterceptRootToTotal.Enabled")));
            this.lblInterceptRootToTotal.Font                   = ((System.Drawing.Font)(resources.GetObject("lblInterceptRootToTotal.Font")));
            this.lblInterceptRootToTotal.Image                  = ((System.Drawing.Image)(resources.GetObject("lblInterceptRootToTotal.Image")));
            this.lblInterceptRootToTotal.ImageAlign             = ((System.Drawing.ContentAlignment)(resources.GetObject("lblInterceptRootToTotal.ImageAlign")));
            this.lblInterceptRootToTotal.ImageIndex             = ((int)(resources.GetObject("lblInterceptRootToTotal.ImageIndex")));
            this.lblInterceptRootToTotal.ImeMode                = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblInterceptRootToTotal.ImeMode")));
            this.lblInterceptRootToTotal.Location               = ((System.Drawing.Point)(resources.GetObject("lblInterceptRootToTotal.Location")));
            this.lblInterceptRootToTotal.Name                   = "lblInterceptRootToTotal";
            this.lblInterceptRootToTotal.RightToLeft            = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblInterceptRootToTotal.RightToLeft")));
            this.lblInterceptRootToTotal.Size                   = ((System.Drawing.Size)(resources.GetObject("lblInterceptRootToTotal.Size")));
            this.lblInterceptRootToTotal.TabIndex               = ((int)(resources.GetObject("lblInterceptRootToTotal.TabIndex")));
            this.lblInterceptRootToTotal.Text                   = resources.GetString("lblInterceptRootToTotal.Text");
            this.lblInterceptRootToTotal.TextAlign              = ((System.Drawing.ContentAlignment)(resources.GetObject("lblInterceptRootToTotal.TextAlign")));
            this.lblInterceptRootToTotal.Visible                = ((bool)(resources.GetObject("lblInterceptRootToTotal.Visible")));
            // 
            // lblRunBiomassTurnoverScenarioID
            // 
            this.lblRunBiomassTurnoverScenarioID.AccessibleDescription = ((string)(resources.GetObject("lblRunBiomassTurnoverScenarioID.AccessibleDescription")));
            this.lblRunBiomassTurnoverScenarioID.AccessibleName = ((string)(resources.GetObject("lblRunBiomassTurnoverScenarioID.AccessibleName")));
            this.lblRunBiomassTurnoverScenarioID.Anchor     = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblRunBiomassTurnoverScenarioID.Anchor")));
            this.lblRunBiomassTurnoverScenarioID.AutoSize   = ((bool)(resources.GetObject("lblRunBiomassTurnoverScenarioID.AutoSize")));
            this.lblRunBiomassTurnoverScenarioID.Dock       = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblRunBiomassTurnoverScenarioID.Dock")));
            this.lblRunBiomassTurnoverScenarioID.Enabled    = ((bool)(resources.GetObject("lblRunBiomassTurnoverScenarioID.Enabled")));
            this.lblRunBiomassTurnoverScenarioID.Font       = ((System.Drawing.Font)(resources.GetObject("lblRunBiomassTurnoverScenarioID.Font")));
            this.lblRunBiomassTurnoverScenarioID.Image      = ((System.Drawing.Image)(resources.GetObject("lblRunBiomassTurnoverScenarioID.Image")));
            this.lblRunBiomassTurnoverScenarioID.ImageAlign = ((System.Drawing.ContentAlignment)(resources.GetObject("lblRunBiomassTurnoverScenarioID.ImageAlign")));
            this.lblRunBiomassTurnoverScenarioID.ImageIndex = ((int)(resources.GetObject("lblRunBiomassTurnoverScenarioID.ImageIndex")));
            this.lblRunBiomassTurnoverScenarioID.ImeMode    = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblRunBiomassTurnoverScenarioID.ImeMode")));
            this.lblRunBiomassTurnoverScenarioID.Location   = ((System.Drawing.Point)(resources.GetObject("lblRunBiomassTurnoverScenarioID.Location")));
            this.lblRunBiomassTurnoverScenarioID.Name       = "lblRunBiomassTurnoverScenarioID";
            this.lblRunBiomassTurnoverScenarioID.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblRunBiomassTurnoverScenarioID.RightToLeft")));
            this.lblRunBiomassTurnoverScenarioID.Size       = ((System.Drawing.Size)(resources.GetObject("lblRunBiomassTurnoverScenarioID.Size")));
            this.lblRunBiomassTurnoverScenarioID.TabIndex   = ((int)(resources.GetObject("lblRunBiomassTurnoverScenarioID.TabIndex")));
            this.lblRunBiomassTurnoverScenarioID.Text       = resources.GetString("lblRunBiomassTurnoverScenarioID.Text");
            this.lblRunBiomassTurnoverScenarioID.TextAlign  = ((System.Drawing.ContentAlignment)(resources.GetObject("lblRunBiomassTurnoverScenarioID.TextAlign")));
            this.lblRunBiomassTurnoverScenarioID.Visible    = ((bool)(resources.GetObject("lblRunBiomassTurnoverScenarioID.Visible")));
            // 
            // lblSlopeRootToTotal
            // 
            this.lblSlopeRootToTotal.AccessibleDescription      = ((string)(resources.GetObject("lblSlopeRootToTotal.AccessibleDescription")));
            this.lblSlopeRootToTotal.AccessibleName             = ((string)(resources.GetObject("lblSlopeRootToTotal.AccessibleName")));
            this.lblSlopeRootToTotal.Anchor                     = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblSlopeRootToTotal.Anchor")));
            this.lblSlopeRootToTotal.AutoSize                   = ((bool)(resources.GetObject("lblSlopeRootToTotal.AutoSize")));
            this.lblSlopeRootToTotal.Dock                       = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblSlopeRootToTotal.Dock")));
            this.lblSlopeRootToTotal.Enabled                    = ((bool)(resources.GetObject("lblSlopeRootToTotal.Enabled")));
            this.lblSlopeRootToTotal.Font                       = ((System.Drawing.Font)(resources.GetObject("lblSlopeRootToTotal.Font")));
            this.lblSlopeRootToTotal.Image                      = ((System.Drawing.Image)(resources.GetObject("lblSlopeRootToTotal.Image")));
            this.lblSlopeRootToTotal.ImageAlign                 = ((System.Drawing.ContentAlignment)(resources.GetObject("lblSlopeRootToTotal.ImageAlign")));
            this.lblSlopeRootToTotal.ImageIndex                 = ((int)(resources.GetObject("lblSlopeRootToTotal.ImageIndex")));
            this.lblSlopeRootToTotal.ImeMode                    = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblSlopeRootToTotal.ImeMode")));
            this.lblSlopeRootToTotal.Location                   = ((System.Drawing.Point)(resources.GetObject("lblSlopeRootToTotal.Location")));
            this.lblSlopeRootToTotal.Name                       = "lblSlopeRootToTotal";
            this.lblSlopeRootToTotal.RightToLeft                = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblSlopeRootToTotal.RightToLeft")));
            this.lblSlopeRootToTotal.Size                       = ((System.Drawing.Size)(resources.GetObject("lblSlopeRootToTotal.Size")));
            this.lblSlopeRootToTotal.TabIndex                   = ((int)(resources.GetObject("lblSlopeRootToTotal.TabIndex")));
            this.lblSlopeRootToTotal.Text                       = resources.GetString("lblSlopeRootToTotal.Text");
            this.lblSlopeRootToTotal.TextAlign                  = ((System.Drawing.ContentAlignment)(resources.GetObject("lblSlopeRootToTotal.TextAlign")));
            this.lblSlopeRootToTotal.Visible                    = ((bool)(resources.GetObject("lblSlopeRootToTotal.Visible")));
            // 
            // lblSpeciesID
            // 
            this.lblSpeciesID.AccessibleDescription             = ((string)(resources.GetObject("lblSpeciesID.AccessibleDescription")));
            this.lblSpeciesID.AccessibleName                    = ((string)(resources.GetObject("lblSpeciesID.AccessibleName")));
            this.lblSpeciesID.Anchor                            = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblSpeciesID.Anchor")));
            this.lblSpeciesID.AutoSize                          = ((bool)(resources.GetObject("lblSpeciesID.AutoSize")));
            this.lblSpeciesID.Dock                              = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblSpeciesID.Dock")));
            this.lblSpeciesID.Enabled                           = ((bool)(resources.GetObject("lblSpeciesID.Enabled")));
            this.lblSpeciesID.Font                              = ((System.Drawing.Font)(resources.GetObject("lblSpeciesID.Font")));
            this.lblSpeciesID.Image                             = ((System.Drawing.Image)(resources.GetObject("lblSpeciesID.Image")));
            this.lblSpeciesID.ImageAlign                        = ((System.Drawing.ContentAlignment)(resources.GetObject("lblSpeciesID.ImageAlign")));
            this.lblSpeciesID.ImageIndex                        = ((int)(resources.GetObject("lblSpeciesID.ImageIndex")));
            this.lblSpeciesID.ImeMode                           = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblSpeciesID.ImeMode")));
            this.lblSpeciesID.Location                          = ((System.Drawing.Point)(resources.GetObject("lblSpeciesID.Location")));
            this.lblSpeciesID.Name                              = "lblSpeciesID";
            this.lblSpeciesID.RightToLeft                       = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblSpeciesID.RightToLeft")));
            this.lblSpeciesID.Size                              = ((System.Drawing.Size)(resources.GetObject("lblSpeciesID.Size")));
            this.lblSpeciesID.TabIndex                          = ((int)(resources.GetObject("lblSpeciesID.TabIndex")));
            this.lblSpeciesID.Text                              = resources.GetString("lblSpeciesID.Text");
            this.lblSpeciesID.TextAlign                         = ((System.Drawing.ContentAlignment)(resources.GetObject("lblSpeciesID.TextAlign")));
            this.lblSpeciesID.Visible                           = ((bool)(resources.GetObject("lblSpeciesID.Visible")));
            // 
            // editInterceptRootToTotal
            // 
            this.editInterceptRootToTotal.AccessibleDescription = ((string)(resources.GetObject("editInterceptRootToTotal.AccessibleDescription")));
            this.editInterceptRootToTotal.AccessibleName        = ((string)(resources.GetObject("editInterceptRootToTotal.AccessibleName")));
            this.editInterceptRootToTotal.Anchor                = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("editInterceptRootToTotal.Anchor")));
            this.editInterceptRootToTotal.AutoSize              = ((bool)(resources.GetObject("editInterceptRootToTotal.AutoSize")));
            this.editInterceptRootToTotal.BackgroundImage       = ((System.Drawing.Image)(resources.GetObject("editInterceptRootToTotal.BackgroundImage")));
            this.editInterceptRootToTotal.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup.InterceptRootToTotal"));
            this.editInterceptRootToTotal.Dock                  = ((System.Windows.Forms.DockStyle)(resources.GetObject("editInterceptRootToTotal.Dock")));
            this.editInterceptRootToTotal.Enabled               = ((bool)(resources.GetObject("editInterceptRootToTotal.Enabled")));
            this.editInterceptRootToTotal.Font                  = ((System.Drawing.Font)(resources.GetObject("editInterceptRootToTotal.Font")));
            this.editInterceptRootToTotal.ImeMode               = ((System.Windows.Forms.ImeMode)(resources.GetObject("editInterceptRootToTotal.ImeMode")));
            this.editInterceptRootToTotal.Location              = ((System.Drawing.Point)(resources.GetObject("editInterceptRootToTotal.Location")));
            this.editInterceptRootToTotal.MaxLength             = ((int)(resources.GetObject("editInterceptRootToTotal.MaxLength")));
            this.editInterceptRootToTotal.Multiline             = ((bool)(resources.GetObject("editInterceptRootToTotal.Multiline")));
            this.editInterceptRootToTotal.Name                  = "editInterceptRootToTotal";
            this.editInterceptRootToTotal.PasswordChar          = ((char)(resources.GetObject("editInterceptRootToTotal.PasswordChar")));
            this.editInterceptRootToTotal.RightToLeft           = ((System.Windows.Forms.RightToLeft)(resources.GetObject("editInterceptRootToTotal.RightToLeft")));
            this.editInterceptRootToTotal.ScrollBars            = ((System.Windows.Forms.ScrollBars)(resources.GetObject("editInterceptRootToTotal.ScrollBars")));
            this.editInterceptRootToTotal.Size                  = ((System.Drawing.Size)(resources.GetObject("editInterceptRootToTotal.Size")));
            this.editInterceptRootToTotal.TabIndex              = ((int)(resources.GetObject("editInterceptRootToTotal.TabIndex")));
            this.editInterceptRootToTotal.Text                  = resources.GetString("editInterceptRootToTotal.Text");
            this.editInterceptRootToTotal.TextAlign             = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("editInterceptRootToTotal.TextAlign")));
            this.editInterceptRootToTotal.Visible               = ((bool)(resources.GetObject("editInterceptRootToTotal.Visible")));
            this.editInterceptRootToTotal.WordWrap              = ((bool)(resources.GetObject("editInterceptRootToTotal.WordWrap")));
            // 
            // editRunBiomassTurnoverScenarioID
            // 
            this.editRunBiomassTurnoverScenarioID.AccessibleDescription = ((string)(resources.GetObject("editRunBiomassTurnoverScenarioID.AccessibleDescription")));
            this.editRunBiomassTurnoverScenarioID.AccessibleName = ((string)(resources.GetObject("editRunBiomassTurnoverScenarioID.AccessibleName")));
            this.editRunBiomassTurnoverScenarioID.Anchor    = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("editRunBiomassTurnoverScenarioID.Anchor")));
            this.editRunBiomassTurnoverScenarioID.AutoSize  = ((bool)(resources.GetObject("editRunBiomassTurnoverScenarioID.AutoSize")));
            this.editRunBiomassTurnoverScenarioID.BackgroundImage = ((System.Drawing.Image)(resources.GetObject("editRunBiomassTurnoverScenarioID.BackgroundImage")));
            this.editRunBiomassTurnoverScenarioID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup.RunBiomassTurnoverScenarioID"));
            this.editRunBiomassTurnoverScenarioID.Dock      = ((System.Windows.Forms.DockStyle)(resources.GetObject("editRunBiomassTurnoverScenarioID.Dock")));
            this.editRunBiomassTurnoverScenarioID.Enabled   = ((bool)(resources.GetObject("editRunBiomassTurnoverScenarioID.Enabled")));
            this.editRunBiomassTurnoverScenarioID.Font      = ((System.Drawing.Font)(resources.GetObject("editRunBiomassTurnoverScenarioID.Font")));
            this.editRunBiomassTurnoverScenarioID.ImeMode   = ((System.Windows.Forms.ImeMode)(resources.GetObject("editRunBiomassTurnoverScenarioID.ImeMode")));
            this.editRunBiomassTurnoverScenarioID.Location  = ((System.Drawing.Point)(resources.GetObject("editRunBiomassTurnoverScenarioID.Location")));
            this.editRunBiomassTurnoverScenarioID.MaxLength = ((int)(resources.GetObject("editRunBiomassTurnoverScenarioID.MaxLength")));
            this.editRunBiomassTurnoverScenarioID.Multiline = ((bool)(resources.GetObject("editRunBiomassTurnoverScenarioID.Multiline")));
            this.editRunBiomassTurnoverScenarioID.Name      = "editRunBiomassTurnoverScenarioID";
            this.editRunBiomassTurnoverScenarioID.PasswordChar = ((char)(resources.GetObject("editRunBiomassTurnoverScenarioID.PasswordChar")));
            this.editRunBiomassTurnoverScenarioID.RightToLeft = ((System.Windows.Forms.RightToLeft)(resources.GetObject("editRunBiomassTurnoverScenarioID.RightToLeft")));
            this.editRunBiomassTurnoverScenarioID.ScrollBars = ((System.Windows.Forms.ScrollBars)(resources.GetObject("editRunBiomassTurnoverScenarioID.ScrollBars")));
            this.editRunBiomassTurnoverScenarioID.Size      = ((System.Drawing.Size)(resources.GetObject("editRunBiomassTurnoverScenarioID.Size")));
            this.editRunBiomassTurnoverScenarioID.TabIndex  = ((int)(resources.GetObject("editRunBiomassTurnoverScenarioID.TabIndex")));
            this.editRunBiomassTurnoverScenarioID.Text      = resources.GetString("editRunBiomassTurnoverScenarioID.Text");
            this.editRunBiomassTurnoverScenarioID.TextAlign = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("editRunBiomassTurnoverScenarioID.TextAlign")));
            this.editRunBiomassTurnoverScenarioID.Visible   = ((bool)(resources.GetObject("editRunBiomassTurnoverScenarioID.Visible")));
            this.editRunBiomassTurnoverScenarioID.WordWrap  = ((bool)(resources.GetObject("editRunBiomassTurnoverScenarioID.WordWrap")));
            // 
            // editSlopeRootToTotal
            // 
            this.editSlopeRootToTotal.AccessibleDescription     = ((string)(resources.GetObject("editSlopeRootToTotal.AccessibleDescription")));
            this.editSlopeRootToTotal.AccessibleName            = ((string)(resources.GetObject("editSlopeRootToTotal.AccessibleName")));
            this.editSlopeRootToTotal.Anchor                    = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("editSlopeRootToTotal.Anchor")));
            this.editSlopeRootToTotal.AutoSize                  = ((bool)(resources.GetObject("editSlopeRootToTotal.AutoSize")));
            this.editSlopeRootToTotal.BackgroundImage           = ((System.Drawing.Image)(resources.GetObject("editSlopeRootToTotal.BackgroundImage")));
            this.editSlopeRootToTotal.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup.SlopeRootToTotal"));
            this.editSlopeRootToTotal.Dock                      = ((System.Windows.Forms.DockStyle)(resources.GetObject("editSlopeRootToTotal.Dock")));
            this.editSlopeRootToTotal.Enabled                   = ((bool)(resources.GetObject("editSlopeRootToTotal.Enabled")));
            this.editSlopeRootToTotal.Font                      = ((System.Drawing.Font)(resources.GetObject("editSlopeRootToTotal.Font")));
            this.editSlopeRootToTotal.ImeMode                   = ((System.Windows.Forms.ImeMode)(resources.GetObject("editSlopeRootToTotal.ImeMode")));
            this.editSlopeRootToTotal.Location                  = ((System.Drawing.Point)(resources.GetObject("editSlopeRootToTotal.Location")));
            this.editSlopeRootToTotal.MaxLength                 = ((int)(resources.GetObject("editSlopeRootToTotal.MaxLength")));
            this.editSlopeRootToTotal.Multiline                 = ((bool)(resources.GetObject("editSlopeRootToTotal.Multiline")));
            this.editSlopeRootToTotal.Name                      = "editSlopeRootToTotal";
            this.editSlopeRootToTotal.PasswordChar              = ((char)(resources.GetObject("editSlopeRootToTotal.PasswordChar")));
            this.editSlopeRootToTotal.RightToLeft               = ((System.Windows.Forms.RightToLeft)(resources.GetObject("editSlopeRootToTotal.RightToLeft")));
            this.editSlopeRootToTotal.ScrollBars                = ((System.Windows.Forms.ScrollBars)(resources.GetObject("editSlopeRootToTotal.ScrollBars")));
            this.editSlopeRootToTotal.Size                      = ((System.Drawing.Size)(resources.GetObject("editSlopeRootToTotal.Size")));
            this.editSlopeRootToTotal.TabIndex                  = ((int)(resources.GetObject("editSlopeRootToTotal.TabIndex")));
            this.editSlopeRootToTotal.Text                      = resources.GetString("editSlopeRootToTotal.Text");
            this.editSlopeRootToTotal.TextAlign                 = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("editSlopeRootToTotal.TextAlign")));
            this.editSlopeRootToTotal.Visible                   = ((bool)(resources.GetObject("editSlopeRootToTotal.Visible")));
            this.editSlopeRootToTotal.WordWrap                  = ((bool)(resources.GetObject("editSlopeRootToTotal.WordWrap")));
            // 
            // editSpeciesID
            // 
            this.editSpeciesID.AccessibleDescription            = ((string)(resources.GetObject("editSpeciesID.AccessibleDescription")));
            this.editSpeciesID.AccessibleName                   = ((string)(resources.GetObject("editSpeciesID.AccessibleName")));
            this.editSpeciesID.Anchor                           = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("editSpeciesID.Anchor")));
            this.editSpeciesID.AutoSize                         = ((bool)(resources.GetObject("editSpeciesID.AutoSize")));
            this.editSpeciesID.BackgroundImage                  = ((System.Drawing.Image)(resources.GetObject("editSpeciesID.BackgroundImage")));
            this.editSpeciesID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup.SpeciesID"));
            this.editSpeciesID.Dock                             = ((System.Windows.Forms.DockStyle)(resources.GetObject("editSpeciesID.Dock")));
            this.editSpeciesID.Enabled                          = ((bool)(resources.GetObject("editSpeciesID.Enabled")));
            this.editSpeciesID.Font                             = ((System.Drawing.Font)(resources.GetObject("editSpeciesID.Font")));
            this.editSpeciesID.ImeMode                          = ((System.Windows.Forms.ImeMode)(resources.GetObject("editSpeciesID.ImeMode")));
            this.editSpeciesID.Location                         = ((System.Drawing.Point)(resources.GetObject("editSpeciesID.Location")));
            this.editSpeciesID.MaxLength                        = ((int)(resources.GetObject("editSpeciesID.MaxLength")));
            this.editSpeciesID.Multiline                        = ((bool)(resources.GetObject("editSpeciesID.Multiline")));
            this.editSpeciesID.Name                             = "editSpeciesID";
            this.editSpeciesID.PasswordChar                     = ((char)(resources.GetObject("editSpeciesID.PasswordChar")));
            this.editSpeciesID.RightToLeft                      = ((System.Windows.Forms.RightToLeft)(resources.GetObject("editSpeciesID.RightToLeft")));
            this.editSpeciesID.ScrollBars                       = ((System.Windows.Forms.ScrollBars)(resources.GetObject("editSpeciesID.ScrollBars")));
            this.editSpeciesID.Size                             = ((System.Drawing.Size)(resources.GetObject("editSpeciesID.Size")));
            this.editSpeciesID.TabIndex                         = ((int)(resources.GetObject("editSpeciesID.TabIndex")));
            this.editSpeciesID.Text                             = resources.GetString("editSpeciesID.Text");
            this.editSpeciesID.TextAlign                        = ((System.Windows.Forms.HorizontalAlignment)(resources.GetObject("editSpeciesID.TextAlign")));
            this.editSpeciesID.Visible                          = ((bool)(resources.GetObject("editSpeciesID.Visible")));
            this.editSpeciesID.WordWrap                         = ((bool)(resources.GetObject("editSpeciesID.WordWrap")));
            // 
            // btnNavFirst
            // 
            this.btnNavFirst.AccessibleDescription              = ((string)(resources.GetObject("btnNavFirst.AccessibleDescription")));
            this.btnNavFirst.AccessibleName                     = ((string)(resources.GetObject("btnNavFirst.AccessibleName")));
            this.btnNavFirst.Anchor                             = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnNavFirst.Anchor")));
            this.btnNavFirst.BackgroundImage                    = ((System.Drawing.Image)(resources.GetObject("btnNavFirst.BackgroundImage")));
            this.btnNavFirst.Dock                               = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnNavFirst.Dock")));
            this.btnNavFirst.Enabled                            = ((bool)(resources.GetObject("btnNavFirst.Enabled")));
            this.btnNavFirst.FlatStyle                          = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnNavFirst.FlatStyle")));
            this.btnNavFirst.Font                               = ((System.Drawing.Font)(resources.GetObject("btnNavFirst.Font")));
            this.btnNavFirst.Image                              = ((System.Drawing.Image)(resources.GetObject("btnNavFirst.Image")));
            this.btnNavFirst.ImageAlign                         = ((System.Drawing.ContentAlignment)(resources.GetObject("btnNavFirst.ImageAlign")));
            this.btnNavFirst.ImageIndex                         = ((int)(resources.GetObject("btnNavFirst.ImageIndex")));
            this.btnNavFirst.ImeMode                            = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnNavFirst.ImeMode")));
            this.btnNavFirst.Location                           = ((System.Drawing.Point)(resources.GetObject("btnNavFirst.Location")));
            this.btnNavFirst.Name                               = "btnNavFirst";
            this.btnNavFirst.RightToLeft                        = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnNavFirst.RightToLeft")));
            this.btnNavFirst.Size                               = ((System.Drawing.Size)(resources.GetObject("btnNavFirst.Size")));
            this.btnNavFirst.TabIndex                           = ((int)(resources.GetObject("btnNavFirst.TabIndex")));
            this.btnNavFirst.Text                               = resources.GetString("btnNavFirst.Text");
            this.btnNavFirst.TextAlign                          = ((System.Drawing.ContentAlignment)(resources.GetObject("btnNavFirst.TextAlign")));
            this.btnNavFirst.Visible                            = ((bool)(resources.GetObject("btnNavFirst.Visible")));
            this.btnNavFirst.Click += new System.EventHandler(this.btnNavFirst_Click);
            // 
            // btnNavPrev
            // 
            this.btnNavPrev.AccessibleDescription               = ((string)(resources.GetObject("btnNavPrev.AccessibleDescription")));
            this.btnNavPrev.AccessibleName                      = ((string)(resources.GetObject("btnNavPrev.AccessibleName")));
            this.btnNavPrev.Anchor                              = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnNavPrev.Anchor")));
            this.btnNavPrev.BackgroundImage                     = ((System.Drawing.Image)(resources.GetObject("btnNavPrev.BackgroundImage")));
            this.btnNavPrev.Dock                                = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnNavPrev.Dock")));
            this.btnNavPrev.Enabled                             = ((bool)(resources.GetObject("btnNavPrev.Enabled")));
            this.btnNavPrev.FlatStyle                           = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnNavPrev.FlatStyle")));
            this.btnNavPrev.Font                                = ((System.Drawing.Font)(resources.GetObject("btnNavPrev.Font")));
            this.btnNavPrev.Image                               = ((System.Drawing.Image)(resources.GetObject("btnNavPrev.Image")));
            this.btnNavPrev.ImageAlign                          = ((System.Drawing.ContentAlignment)(resources.GetObject("btnNavPrev.ImageAlign")));
            this.btnNavPrev.ImageIndex                          = ((int)(resources.GetObject("btnNavPrev.ImageIndex")));
            this.btnNavPrev.ImeMode                             = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnNavPrev.ImeMode")));
            this.btnNavPrev.Location                            = ((System.Drawing.Point)(resources.GetObject("btnNavPrev.Location")));
            this.btnNavPrev.Name                                = "btnNavPrev";
            this.btnNavPrev.RightToLeft                         = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnNavPrev.RightToLeft")));
            this.btnNavPrev.Size                                = ((System.Drawing.Size)(resources.GetObject("btnNavPrev.Size")));
            this.btnNavPrev.TabIndex                            = ((int)(resources.GetObject("btnNavPrev.TabIndex")));
            this.btnNavPrev.Text                                = resources.GetString("btnNavPrev.Text");
            this.btnNavPrev.TextAlign                           = ((System.Drawing.ContentAlignment)(resources.GetObject("btnNavPrev.TextAlign")));
            this.btnNavPrev.Visible                             = ((bool)(resources.GetObject("btnNavPrev.Visible")));
            this.btnNavPrev.Click += new System.EventHandler(this.btnNavPrev_Click);
            // 
            // lblNavLocation
            // 
            this.lblNavLocation.AccessibleDescription           = ((string)(resources.GetObject("lblNavLocation.AccessibleDescription")));
            this.lblNavLocation.AccessibleName                  = ((string)(resources.GetObject("lblNavLocation.AccessibleName")));
            this.lblNavLocation.Anchor                          = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("lblNavLocation.Anchor")));
            this.lblNavLocation.AutoSize                        = ((bool)(resources.GetObject("lblNavLocation.AutoSize")));
            this.lblNavLocation.BackColor                       = System.Drawing.Color.White;
            this.lblNavLocation.Dock                            = ((System.Windows.Forms.DockStyle)(resources.GetObject("lblNavLocation.Dock")));
            this.lblNavLocation.Enabled                         = ((bool)(resources.GetObject("lblNavLocation.Enabled")));
            this.lblNavLocation.Font                            = ((System.Drawing.Font)(resources.GetObject("lblNavLocation.Font")));
            this.lblNavLocation.Image                           = ((System.Drawing.Image)(resources.GetObject("lblNavLocation.Image")));
            this.lblNavLocation.ImageAlign                      = ((System.Drawing.ContentAlignment)(resources.GetObject("lblNavLocation.ImageAlign")));
            this.lblNavLocation.ImageIndex                      = ((int)(resources.GetObject("lblNavLocation.ImageIndex")));
            this.lblNavLocation.ImeMode                         = ((System.Windows.Forms.ImeMode)(resources.GetObject("lblNavLocation.ImeMode")));
            this.lblNavLocation.Location                        = ((System.Drawing.Point)(resources.GetObject("lblNavLocation.Location")));
            this.lblNavLocation.Name                            = "lblNavLocation";
            this.lblNavLocation.RightToLeft                     = ((System.Windows.Forms.RightToLeft)(resources.GetObject("lblNavLocation.RightToLeft")));
            this.lblNavLocation.Size                            = ((System.Drawing.Size)(resources.GetObject("lblNavLocation.Size")));
            this.lblNavLocation.TabIndex                        = ((int)(resources.GetObject("lblNavLocation.TabIndex")));
            this.lblNavLocation.Text                            = resources.GetString("lblNavLocation.Text");
            this.lblNavLocation.TextAlign                       = ((System.Drawing.ContentAlignment)(resources.GetObject("lblNavLocation.TextAlign")));
            this.lblNavLocation.Visible                         = ((bool)(resources.GetObject("lblNavLocation.Visible")));
            // 
            // btnNavNext
            // 
            this.btnNavNext.AccessibleDescription               = ((string)(resources.GetObject("btnNavNext.AccessibleDescription")));
            this.btnNavNext.AccessibleName                      = ((string)(resources.GetObject("btnNavNext.AccessibleName")));
            this.btnNavNext.Anchor                              = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnNavNext.Anchor")));
            this.btnNavNext.BackgroundImage                     = ((System.Drawing.Image)(resources.GetObject("btnNavNext.BackgroundImage")));
            this.btnNavNext.Dock                                = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnNavNext.Dock")));
            this.btnNavNext.Enabled                             = ((bool)(resources.GetObject("btnNavNext.Enabled")));
            this.btnNavNext.FlatStyle                           = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnNavNext.FlatStyle")));
            this.btnNavNext.Font                                = ((System.Drawing.Font)(resources.GetObject("btnNavNext.Font")));
            this.btnNavNext.Image                               = ((System.Drawing.Image)(resources.GetObject("btnNavNext.Image")));
            this.btnNavNext.ImageAlign                          = ((System.Drawing.ContentAlignment)(resources.GetObject("btnNavNext.ImageAlign")));
            this.btnNavNext.ImageIndex                          = ((int)(resources.GetObject("btnNavNext.ImageIndex")));
            this.btnNavNext.ImeMode                             = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnNavNext.ImeMode")));
            this.btnNavNext.Location                            = ((System.Drawing.Point)(resources.GetObject("btnNavNext.Location")));
            this.btnNavNext.Name                                = "btnNavNext";
            this.btnNavNext.RightToLeft                         = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnNavNext.RightToLeft")));
            this.btnNavNext.Size                                = ((System.Drawing.Size)(resources.GetObject("btnNavNext.Size")));
            this.btnNavNext.TabIndex                            = ((int)(resources.GetObject("btnNavNext.TabIndex")));
            this.btnNavNext.Text                                = resources.GetString("btnNavNext.Text");
            this.btnNavNext.TextAlign                           = ((System.Drawing.ContentAlignment)(resources.GetObject("btnNavNext.TextAlign")));
            this.btnNavNext.Visible                             = ((bool)(resources.GetObject("btnNavNext.Visible")));
            this.btnNavNext.Click += new System.EventHandler(this.btnNavNext_Click);
            // 
            // btnLast
            // 
            this.btnLast.AccessibleDescription                  = ((string)(resources.GetObject("btnLast.AccessibleDescription")));
            this.btnLast.AccessibleName                         = ((string)(resources.GetObject("btnLast.AccessibleName")));
            this.btnLast.Anchor                                 = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnLast.Anchor")));
            this.btnLast.BackgroundImage                        = ((System.Drawing.Image)(resources.GetObject("btnLast.BackgroundImage")));
            this.btnLast.Dock                                   = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnLast.Dock")));
            this.btnLast.Enabled                                = ((bool)(resources.GetObject("btnLast.Enabled")));
            this.btnLast.FlatStyle                              = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnLast.FlatStyle")));
            this.btnLast.Font                                   = ((System.Drawing.Font)(resources.GetObject("btnLast.Font")));
            this.btnLast.Image                                  = ((System.Drawing.Image)(resources.GetObject("btnLast.Image")));
            this.btnLast.ImageAlign                             = ((System.Drawing.ContentAlignment)(resources.GetObject("btnLast.ImageAlign")));
            this.btnLast.ImageIndex                             = ((int)(resources.GetObject("btnLast.ImageIndex")));
            this.btnLast.ImeMode                                = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnLast.ImeMode")));
            this.btnLast.Location                               = ((System.Drawing.Point)(resources.GetObject("btnLast.Location")));
            this.btnLast.Name                                   = "btnLast";
            this.btnLast.RightToLeft                            = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnLast.RightToLeft")));
            this.btnLast.Size                                   = ((System.Drawing.Size)(resources.GetObject("btnLast.Size")));
            this.btnLast.TabIndex                               = ((int)(resources.GetObject("btnLast.TabIndex")));
            this.btnLast.Text                                   = resources.GetString("btnLast.Text");
            this.btnLast.TextAlign                              = ((System.Drawing.ContentAlignment)(resources.GetObject("btnLast.TextAlign")));
            this.btnLast.Visible                                = ((bool)(resources.GetObject("btnLast.Visible")));
            this.btnLast.Click += new System.EventHandler(this.btnLast_Click);
            // 
            // btnAdd
            // 
            this.btnAdd.AccessibleDescription                   = ((string)(resources.GetObject("btnAdd.AccessibleDescription")));
            this.btnAdd.AccessibleName                          = ((string)(resources.GetObject("btnAdd.AccessibleName")));
            this.btnAdd.Anchor                                  = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnAdd.Anchor")));
            this.btnAdd.BackgroundImage                         = ((System.Drawing.Image)(resources.GetObject("btnAdd.BackgroundImage")));
            this.btnAdd.Dock                                    = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnAdd.Dock")));
            this.btnAdd.Enabled                                 = ((bool)(resources.GetObject("btnAdd.Enabled")));
            this.btnAdd.FlatStyle                               = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnAdd.FlatStyle")));
            this.btnAdd.Font                                    = ((System.Drawing.Font)(resources.GetObject("btnAdd.Font")));
            this.btnAdd.Image                                   = ((System.Drawing.Image)(resources.GetObject("btnAdd.Image")));
            this.btnAdd.ImageAlign                              = ((System.Drawing.ContentAlignment)(resources.GetObject("btnAdd.ImageAlign")));
            this.btnAdd.ImageIndex                              = ((int)(resources.GetObject("btnAdd.ImageIndex")));
            this.btnAdd.ImeMode                                 = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnAdd.ImeMode")));
            this.btnAdd.Location                                = ((System.Drawing.Point)(resources.GetObject("btnAdd.Location")));
            this.btnAdd.Name                                    = "btnAdd";
            this.btnAdd.RightToLeft                             = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnAdd.RightToLeft")));
            this.btnAdd.Size                                    = ((System.Drawing.Size)(resources.GetObject("btnAdd.Size")));
            this.btnAdd.TabIndex                                = ((int)(resources.GetObject("btnAdd.TabIndex")));
            this.btnAdd.Text                                    = resources.GetString("btnAdd.Text");
            this.btnAdd.TextAlign                               = ((System.Drawing.ContentAlignment)(resources.GetObject("btnAdd.TextAlign")));
            this.btnAdd.Visible                                 = ((bool)(resources.GetObject("btnAdd.Visible")));
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.AccessibleDescription                = ((string)(resources.GetObject("btnDelete.AccessibleDescription")));
            this.btnDelete.AccessibleName                       = ((string)(resources.GetObject("btnDelete.AccessibleName")));
            this.btnDelete.Anchor                               = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnDelete.Anchor")));
            this.btnDelete.BackgroundImage                      = ((System.Drawing.Image)(resources.GetObject("btnDelete.BackgroundImage")));
            this.btnDelete.Dock                                 = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnDelete.Dock")));
            this.btnDelete.Enabled                              = ((bool)(resources.GetObject("btnDelete.Enabled")));
            this.btnDelete.FlatStyle                            = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnDelete.FlatStyle")));
            this.btnDelete.Font                                 = ((System.Drawing.Font)(resources.GetObject("btnDelete.Font")));
            this.btnDelete.Image                                = ((System.Drawing.Image)(resources.GetObject("btnDelete.Image")));
            this.btnDelete.ImageAlign                           = ((System.Drawing.ContentAlignment)(resources.GetObject("btnDelete.ImageAlign")));
            this.btnDelete.ImageIndex                           = ((int)(resources.GetObject("btnDelete.ImageIndex")));
            this.btnDelete.ImeMode                              = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnDelete.ImeMode")));
            this.btnDelete.Location                             = ((System.Drawing.Point)(resources.GetObject("btnDelete.Location")));
            this.btnDelete.Name                                 = "btnDelete";
            this.btnDelete.RightToLeft                          = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnDelete.RightToLeft")));
            this.btnDelete.Size                                 = ((System.Drawing.Size)(resources.GetObject("btnDelete.Size")));
            this.btnDelete.TabIndex                             = ((int)(resources.GetObject("btnDelete.TabIndex")));
            this.btnDelete.Text                                 = resources.GetString("btnDelete.Text");
            this.btnDelete.TextAlign                            = ((System.Drawing.ContentAlignment)(resources.GetObject("btnDelete.TextAlign")));
            this.btnDelete.Visible                              = ((bool)(resources.GetObject("btnDelete.Visible")));
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.AccessibleDescription                = ((string)(resources.GetObject("btnCancel.AccessibleDescription")));
            this.btnCancel.AccessibleName                       = ((string)(resources.GetObject("btnCancel.AccessibleName")));
            this.btnCancel.Anchor                               = ((System.Windows.Forms.AnchorStyles)(resources.GetObject("btnCancel.Anchor")));
            this.btnCancel.BackgroundImage                      = ((System.Drawing.Image)(resources.GetObject("btnCancel.BackgroundImage")));
            this.btnCancel.Dock                                 = ((System.Windows.Forms.DockStyle)(resources.GetObject("btnCancel.Dock")));
            this.btnCancel.Enabled                              = ((bool)(resources.GetObject("btnCancel.Enabled")));
            this.btnCancel.FlatStyle                            = ((System.Windows.Forms.FlatStyle)(resources.GetObject("btnCancel.FlatStyle")));
            this.btnCancel.Font                                 = ((System.Drawing.Font)(resources.GetObject("btnCancel.Font")));
            this.btnCancel.Image                                = ((System.Drawing.Image)(resources.GetObject("btnCancel.Image")));
            this.btnCancel.ImageAlign                           = ((System.Drawing.ContentAlignment)(resources.GetObject("btnCancel.ImageAlign")));
            this.btnCancel.ImageIndex                           = ((int)(resources.GetObject("btnCancel.ImageIndex")));
            this.btnCancel.ImeMode                              = ((System.Windows.Forms.ImeMode)(resources.GetObject("btnCancel.ImeMode")));
            this.btnCancel.Location                             = ((System.Drawing.Point)(resources.GetObject("btnCancel.Location")));
            this.btnCancel.Name                                 = "btnCancel";
            this.btnCancel.RightToLeft                          = ((System.Windows.Forms.RightToLeft)(resources.GetObject("btnCancel.RightToLeft")));
            this.btnCancel.Size                                 = ((System.Drawing.Size)(resources.GetObject("btnCancel.Size")));
            this.btnCancel.TabIndex                             = ((int)(resources.GetObject("btnCancel.TabIndex")));
            this.btnCancel.Text                                 = resources.GetString("btnCancel.Text");
            this.btnCancel.TextAlign                            = ((System.Drawing.ContentAlignment)(resources.GetObject("btnCancel.TextAlign")));
            this.btnCancel.Visible                              = ((bool)(resources.GetObject("btnCancel.Visible")));
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // RunBiomassTurnoverScenarioLookupForm
            // 
            this.AccessibleDescription      = ((string)(resources.GetObject("$this.AccessibleDescription")));
            this.AccessibleName             = ((string)(resources.GetObject("$this.AccessibleName")));
            this.AutoScaleBaseSize          = ((System.Drawing.Size)(resources.GetObject("$this.AutoScaleBaseSize")));
            this.AutoScroll                 = ((bool)(resources.GetObject("$this.AutoScroll")));
            this.AutoScrollMargin           = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMargin")));
            this.AutoScrollMinSize          = ((System.Drawing.Size)(resources.GetObject("$this.AutoScrollMinSize")));
            this.BackgroundImage            = ((System.Drawing.Image)(resources.GetObject("$this.BackgroundImage")));
            this.ClientSize                 = ((System.Drawing.Size)(resources.GetObject("$this.ClientSize")));
            this.Controls.Add(this.btnLoad);
            this.Controls.Add(this.btnUpdate);
            this.Controls.Add(this.btnCancelAll);
            this.Controls.Add(this.lblBranchesToBranchSnag);
            this.Controls.Add(this.lblCoarseRootTurnProp);
            this.Controls.Add(this.lblFineRootTurnPropIntercept);
            this.Controls.Add(this.lblFineRootTurnPropSlope);
            this.Controls.Add(this.lblHwoodDecayMultiplier);
            this.Controls.Add(this.editBranchesToBranchSnag);
            this.Controls.Add(this.editCoarseRootTurnProp);
            this.Controls.Add(this.editFineRootTurnPropIntercept);
            this.Controls.Add(this.editFineRootTurnPropSlope);
            this.Controls.Add(this.editHwoodDecayMultiplier);
            this.Controls.Add(this.editInterceptRootToTotal);
            this.Controls.Add(this.editRunBiomassTurnoverScenarioID);
            this.Controls.Add(this.editSlopeRootToTotal);
            this.Controls.Add(this.editSpeciesID);
            this.Controls.Add(this.lblInterceptRootToTotal);
            this.Controls.Add(this.lblRunBiomassTurnoverScenarioID);
            this.Controls.Add(this.lblSlopeRootToTotal);
            this.Controls.Add(this.lblSpeciesID);
            this.Controls.Add(this.btnNavFirst);
            this.Controls.Add(this.btnNavPrev);
            this.Controls.Add(this.lblNavLocation);
            this.Controls.Add(this.btnNavNext);
            this.Controls.Add(this.btnLast);
            this.Controls.Add(this.btnAdd);
            this.Controls.Add(this.btnDelete);
            this.Controls.Add(this.btnCancel);
            this.Enabled                    = ((bool)(resources.GetObject("$this.Enabled")));
            this.Font                       = ((System.Drawing.Font)(resources.GetObject("$this.Font")));
            this.Icon                       = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.ImeMode                    = ((System.Windows.Forms.ImeMode)(resources.GetObject("$this.ImeMode")));
            this.Location                   = ((System.Drawing.Point)(resources.GetObject("$this.Location")));
            this.MaximumSize                = ((System.Drawing.Size)(resources.GetObject("$this.MaximumSize")));
            this.MinimumSize                = ((System.Drawing.Size)(resources.GetObject("$this.MinimumSize")));
            this.Name                       = "RunBiomassTurnoverScenarioLookupForm";
            this.RightToLeft                = ((System.Windows.Forms.RightToLeft)(resources.GetObject("$this.RightToLeft")));
            this.StartPosition              = ((System.Windows.Forms.FormStartPosition)(resources.GetObject("$this.StartPosition")));
            this.Text                       = resources.GetString("$this.Text");
            ((System.ComponentModel.ISupportInitialize)(this.objRunBiomassTurnoverScenarioLookupData)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion
        
        public void FillDataSet(RunBiomassTurnoverScenarioLookupData dataSet) {
            // Constraints stay off only while the adapter loads rows; the finally block turns them
            // back on whether or not the fill succeeded.
            dataSet.EnforceConstraints = false;
            try {
                // 1. open the connection
                oleDbConnection1.Open();

                // 2. load data into the data set
                oleDbDataAdapter1.Fill(dataSet);
            }
            catch ( Exception e ) {
                Utilities.ReportError(e);
                throw e;
            }
            finally {
                // Turning constraints back on checks every loaded row against the dataset's
                // constraints.
                dataSet.EnforceConstraints = true;

                // 3. close the connection
                oleDbConnection1.Close();
            }
        }

        //---- UpdateDataSource --------------------------------------------
        //
        // Writes the changed rows to tblRunBiomassTurnoverScenarioLookup.
        //------------------------------------------------------------------
        public void UpdateDataSource(RunBiomassTurnoverScenarioLookupData ChangedRows) {
            try {
                // A null argument means there is nothing to write, but the finally block still
                // closes the connection; closing a connection that is already closed is harmless.
                if (ChangedRows != null)  {
                    // 1. open the connection

                    oleDbConnection1.Open();

                    // 2. update tblRunBiomassTurnoverScenarioLookup
                    oleDbDataAdapter1.Update(ChangedRows);
                }
            }
            catch ( Exception e ) {
                Utilities.ReportError(e);
                throw e;
            }
            finally {
                // 3. close the connection
                oleDbConnection1.Close();
            }
        }

        /// <summary>
        /// Fills a separate dataset first, so a failed read leaves the rows on screen untouched.
        /// </summary>
        public void LoadDataSet() {
            RunBiomassTurnoverScenarioLookupData ds = new RunBiomassTurnoverScenarioLookupData();
            
            // fill the dataset
            try {                   
                FillDataSet(ds);
            }
            catch ( Exception e ) {
                Utilities.ReportError(e);
                throw e;
            }
            
            // merge with the dataset that is bound to the UI controls
            try {
                // Clearing before the merge drops rows that are no longer in the table; Merge
                // alone would keep them and only overwrite rows with matching keys.
                objRunBiomassTurnoverScenarioLookupData.Clear();
                objRunBiomassTurnoverScenarioLookupData.Merge(ds);
            }
            catch ( Exception e ) {
                Utilities.ReportError(e);
                throw e;
            }
        }

        /// <summary>
        /// Without pending changes, GetChanges returns null and nothing is sent. If writing throws,
        /// AcceptChanges is skipped and the edits stay pending for another try.
        /// </summary>
        public void UpdateDataSet() {
            RunBiomassTurnoverScenarioLookupData ds = new RunBiomassTurnoverScenarioLookupData();

            //	The EndCurrentEdit below commits a pending edit, so that a
            //	newly added row receives all of its column values before the
            //  changes are collected.
            this.BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].EndCurrentEdit();                   

            // if the dataset has changes get them ...
            ds = (RunBiomassTurnoverScenarioLookupData)objRunBiomassTurnoverScenarioLookupData.GetChanges();

            // ... and they should be written to the database.
            if (ds != null) {
                try {
                    UpdateDataSource(ds);
                    // Merging the written change set back brings in any values the adapter set on
                    // those rows during the update.
                    objRunBiomassTurnoverScenarioLookupData.Merge(ds);
                    // Marks every row unchanged and removes deleted rows, so the same changes are
                    // not sent again by the next update.
                    objRunBiomassTurnoverScenarioLookupData.AcceptChanges();
                }
                catch ( Exception e ) {
                    Utilities.ReportError(e);
                    throw e;
                }
            }
        }

        private void btnCancelAll_Click(object sender, System.EventArgs e) {
            // Restores every row to its last accepted state: added rows disappear, deleted rows
            // come back and edited values revert.
            objRunBiomassTurnoverScenarioLookupData.RejectChanges();
        }

        /// <summary>
        /// Example: with position 2 of 5 rows the label reads "3 of  5". With no rows the binding
        /// manager's position is -1, giving "0 of  0".
        /// </summary>
        private void objRunBiomassTurnoverScenarioLookupData_PositionChanged() {
            lblNavLocation.Text = (BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].Position + 1).ToString() + " of  "
                + BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].Count.ToString();
        }

        private void btnNavNext_Click(object sender, System.EventArgs e) {
            // The binding manager keeps the position inside the row range, so Next on the last row
            // stays on it. Each move handler refreshes the label by hand afterwards.
            BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].Position = BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].Position + 1;
            objRunBiomassTurnoverScenarioLookupData_PositionChanged();
        }

        private void btnNavPrev_Click(object sender, System.EventArgs e) {
            BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].Position = BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].Position - 1;
            objRunBiomassTurnoverScenarioLookupData_PositionChanged();
        }

        private void btnLast_Click(object sender, System.EventArgs e) {
            // The last index comes from the table's row count, not from the binding manager's
            // count.
            BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].Position = objRunBiomassTurnoverScenarioLookupData.Tables["tblRunBiomassTurnoverScenarioLookup"].Rows.Count-1;
            objRunBiomassTurnoverScenarioLookupData_PositionChanged();
        }

        private void btnNavFirst_Click(object sender, System.EventArgs e) {
            BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].Position = 0;
            objRunBiomassTurnoverScenarioLookupData_PositionChanged();
        }

        /// <summary>
        /// Errors from loading are shown in a message box instead of propagating, and the label is
        /// refreshed either way.
        /// </summary>
        private void btnLoad_Click(object sender, System.EventArgs e) {
            try {
                LoadDataSet();
            }
            catch (Exception ex) {
                Utilities.ReportError(ex);
                MessageBox.Show(ex.Message);
            }

            objRunBiomassTurnoverScenarioLookupData_PositionChanged();
        }

        private void btnUpdate_Click(object sender, System.EventArgs e) {
            try {
                // Any failure leaves the changes pending in the bound dataset, so the user can
                // correct them and press Update again.
                UpdateDataSet();
            }
            catch (Exception ex) {
                Utilities.ReportError(ex);
                MessageBox.Show(ex.Message);
            }

            objRunBiomassTurnoverScenarioLookupData_PositionChanged();
        }

        private void btnAdd_Click(object sender, System.EventArgs e) {
            try {             
                //	The EndCurrentEdit below commits a pending edit, so that a
                //	newly added row receives all of its column values before
                //  another row is added.
                this.BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].EndCurrentEdit();

                // AddNew appends a blank row and moves to it. Its values reach the table only when
                // the edit ends, for example at the next Add or at Update.
                BindingContext[objRunBiomassTurnoverScenarioLookupData,"tblRunBiomassTurnoverScenarioLookup"].AddNew();
            }
            catch (Exception ex) {
                Utilities.ReportError(ex);
                MessageBox.Show(ex.Message);
            }
            
            objRunBiomassTurnoverScenarioLookupData_PositionChanged();
        }

        private void btnDelete_Click(object sender, System.EventArgs e) {
            // Guards against removing from an empty list, where the position would be -1.
            if (BindingContext[objRunBiomassTurnoverScenarioLookupData,"tblRunBiomassTurnoverScenarioLookup"].Count > 0) {
                // RemoveAt only marks the current row deleted in the dataset, and a row that was
                // never saved is dropped outright. The database row is removed only when Update
                // runs.
                BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].RemoveAt(BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].Position);
                objRunBiomassTurnoverScenarioLookupData_PositionChanged();
            }
        }

        private void btnCancel_Click(object sender, System.EventArgs e) {
            // Discards uncommitted field edits on the current row; for a row just created by
            // AddNew, it drops that row.
            this.BindingContext[objRunBiomassTurnoverScenarioLookupData, "tblRunBiomassTurnoverScenarioLookup"].CancelCurrentEdit();
            objRunBiomassTurnoverScenarioLookupData_PositionChanged();
        }

        #region Custom Methods

        protected RunBiomassTurnoverScenarioLookupForm() {
            // Set before InitializeComponent because the resource manager reads the localized
            // text, sizes and positions against the current UI culture.
            System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;
            // Replaces the connection settings built by InitializeComponent, so the database
            // actually used comes from the global input connection.
            InitializeComponent();

            // load this form's connection properties from the global connection 
            Utilities.ConnectToGlobalInputDb(oleDbConnection1);
        }

        public RunBiomassTurnoverScenarioLookupData DataSet {
            get { return objRunBiomassTurnoverScenarioLookupData; }
        }

        /// <summary>
        /// Goes through GetInstance, so reading this property can create the form and query the
        /// database.
        /// </summary>
        public static OleDbConnection Connection {
            // use this property to pass a connection to other classes
            get { return GetInstance.oleDbConnection1; }
        }

        /// <summary>
        /// Also reached through GetInstance, so every AddRow, UpdateRow and DeleteRow call works on
        /// the single shared dataset.
        /// </summary>
        public static RunBiomassTurnoverScenarioLookupData.tblRunBiomassTurnoverScenarioLookupDataTable Table {
            // use this property for convenient access to the data table
            get { return GetInstance.DataSet.tblRunBiomassTurnoverScenarioLookup; }
        }

        /// <summary>
        /// On first access, builds the form and loads the table. On later accesses it reloads only
        /// when the connection utility returns true, so any access may run a query.
        /// </summary>
        public static RunBiomassTurnoverScenarioLookupForm GetInstance {
            // use this static property to auto load the data into the lookup table
            get 
            {
                if (theForm == null)
                {
                    theForm = new RunBiomassTurnoverScenarioLookupForm();
                    theForm.LoadDataSet();
                }
                else if (Utilities.ConnectionChangedRequiresReload(theForm.oleDbConnection1, theForm.oleDbDataAdapter1, null))
                {
                    theForm.LoadDataSet();
                }

                return theForm;

            }
        }

        // This function releases the only instance of this form (Singleton)		
        public static void DisposeFrm()
        {
            // Only drops the static reference; nothing here calls Dispose on the form. The next
            // GetInstance call builds a new one and loads again.
            if (theForm != null)
            {
                theForm = null;
            }

        }

        /// <summary>
        /// Returns false without adding anything when the key pair already exists. For example, IDs
        /// 3 and 12 give the filter "RunBiomassTurnoverScenarioID = 3 and SpeciesID = 12". With
        /// doUpdate false, the new row waits in the shared dataset until some later UpdateDataSet.
        /// </summary>
        public static bool AddRow(
                       short RunBiomassTurnoverScenarioID  // Primary Key
                      ,short SpeciesID   // Primary Key
                      ,float BranchesToBranchSnag
                      ,float CoarseRootTurnProp
                      ,float FineRootTurnPropIntercept
                      ,float FineRootTurnPropSlope
                      ,float HwoodDecayMultiplier
                      ,float InterceptRootToTotal
                      ,float SlopeRootToTotal
                      , bool doUpdate          // Should this function update the adaptor (e.g. do you want to commit any other changes you have made to this data set) 
                      )
        {
            bool returnValue = false;

            try 
            {
                // Assure that the primary key does not already exist.
                if (Table.Select("RunBiomassTurnoverScenarioID = " + RunBiomassTurnoverScenarioID.ToString() + " and SpeciesID = " + SpeciesID.ToString() ).Length > 0)
                {
                    // PrimaryKey Exists
                    return false;
                }
                   
                // Arguments follow the table's column order, not this method's parameter order:
                // RunBiomassTurnoverScenarioID is seventh and SpeciesID is last.
                Table.AddtblRunBiomassTurnoverScenarioLookupRow(
                    BranchesToBranchSnag 
                ,CoarseRootTurnProp 
                ,FineRootTurnPropIntercept 
                ,FineRootTurnPropSlope 
                ,HwoodDecayMultiplier 
                ,InterceptRootToTotal 
                ,RunBiomassTurnoverScenarioID      
                ,SlopeRootToTotal 
                ,SpeciesID     
     
                ); 
     
                if (doUpdate) 
                {
                    // UpdateDataSet writes every pending change in the shared dataset, not only
                    // this row.
                    GetInstance.UpdateDataSet();
                } 

                returnValue = true;
            }
            catch ( Exception e ) 
            {						
                 Utilities.ReportError(e);
				// RejectChanges undoes every pending change in the shared dataset, including edits
				// made earlier through the form or other calls, and the method then returns false.
				GetInstance.DataSet.RejectChanges();
                 System.Diagnostics.Trace.WriteLine(e.ToString());
            }
            return returnValue;
        }

        /// <summary>
        /// Returns false without touching the database when no row has this key pair. The two key
        /// columns themselves are never changed, only the seven value columns.
        /// </summary>
        public static bool UpdateRow(
           short RunBiomassTurnoverScenarioID  // Primary Key
          ,short SpeciesID   // Primary Key
          ,float BranchesToBranchSnag
          ,float CoarseRootTurnProp
          ,float FineRootTurnPropIntercept
          ,float FineRootTurnPropSlope
          ,float HwoodDecayMultiplier
          ,float InterceptRootToTotal
          ,float SlopeRootToTotal
            )
        {
            bool returnValue = false;

            try 
            {
                // Find the desired row.
                RunBiomassTurnoverScenarioLookupData.tblRunBiomassTurnoverScenarioLookupRow r = Table.FindByRunBiomassTurnoverScenarioIDSpeciesID(RunBiomassTurnoverScenarioID, SpeciesID);
                if (r != null) 
				{
                    r.BranchesToBranchSnag = BranchesToBranchSnag;
                    r.CoarseRootTurnProp = CoarseRootTurnProp;
                    r.FineRootTurnPropIntercept = FineRootTurnPropIntercept;
                    r.FineRootTurnPropSlope = FineRootTurnPropSlope;
                    r.HwoodDecayMultiplier = HwoodDecayMultiplier;
                    r.InterceptRootToTotal = InterceptRootToTotal;
                    r.SlopeRootToTotal = SlopeRootToTotal;

                    // Commits immediately. The update command matches on the row's original
                    // values, so the row must still hold the values read from the database.
                    GetInstance.UpdateDataSet();
                    returnValue = true;
                }
                
            }
            catch ( Exception e ) 
            {						
                Utilities.ReportError(e);
				// Like AddRow, a failure discards all pending changes in the shared dataset, not
				// just this row's.
				GetInstance.DataSet.RejectChanges();
                 System.Diagnostics.Trace.WriteLine(e.ToString());
            }

            return returnValue;
        }


        // You must pass a primary key to this function
        // or it will fail
        public static bool DeleteRow(
            System.Int16 RunBiomassTurnoverScenarioID  // Primary Key
            ,System.Int16 SpeciesID   // Primary Key

        )
        {
            // Returns true only when a row with this key pair was found and the delete was written
            // without an exception.
            bool returnValue = false;
            
            try  
            {
                // If the row exists, delete it
                RunBiomassTurnoverScenarioLookupData.tblRunBiomassTurnoverScenarioLookupRow r = Table.FindByRunBiomassTurnoverScenarioIDSpeciesID(RunBiomassTurnoverScenarioID,SpeciesID);
                if (r != null) 
                {
                    // Delete only marks the row; the following UpdateDataSet sends the DELETE,
                    // which matches all nine original values.
                    r.Delete();
                    GetInstance.UpdateDataSet();
                    returnValue = true;
                }
            }
            catch ( Exception e ) 
            {						
                Utilities.ReportError(e);
				// On failure the deleted row is restored along with every other pending change.
				GetInstance.DataSet.RejectChanges();
                 System.Diagnostics.Trace.WriteLine(e.ToString());
            }
            return returnValue;
        }

        #endregion 

    }
}
