/*
 * Loads the rows of qryDisturbanceEventsEditorSummary from an OLE DB source into a typed dataset,
 * binds ten text boxes to its columns, and lets the user page through, add, delete and cancel rows
 * and then write the changes back. Load fills a fresh dataset, then clears the bound one and
 * merges the new rows in. Update commits the pending edit, takes the changed rows, sends them
 * through the data adapter, merges them back and accepts them. One shared form is created lazily
 * through GetInstance, and the static Connection and Table properties both go through it. Every
 * handler that moves or changes rows refreshes the "n of m" label itself.
 */
namespace GeneratedDataset {
    using System;
    using System.Drawing;
    using System.ComponentModel;
    using System.Windows.Forms;
    using System.Data;
    using System.Data.OleDb;
    
    
    /// <summary>
    ///Summary description for qryDisturbanceEventsEditorSummaryForm.
    ///</summary>
    public class QryDisturbanceEventsEditorSummaryForm : Form {
        
        /// <summary>
        /// The select and insert commands share oleDbConnection1. The insert's ten '?' placeholders
        /// are positional, so the order of its Parameters must match its column list.
        /// </summary>
        private OleDbCommand oleDbSelectCommand1;
        private OleDbCommand oleDbInsertCommand1;
        private OleDbConnection oleDbConnection1;
        /// <summary>
        /// The adapter maps the source "Table" to "qryDisturbanceEventsEditorSummary", so Fill puts
        /// rows into the typed table that the text boxes bind to.
        /// </summary>
        private OleDbDataAdapter oleDbDataAdapter1;
        /// <summary>
        /// This is the instance every binding uses. Every BindingContext lookup here keys on this
        /// object plus the table name "qryDisturbanceEventsEditorSummary".
        /// </summary>
        private QryDisturbanceEventsEditorSummaryData objQryDisturbanceEventsEditorSummaryData;
        private Button btnLoad;
        private Button btnUpdate;
        private Button btnCancelAll;
        private Label lblArea_to_Disturb;
        private Label lblCriteriaID;
        private Label lblDisturbance_Group_Assumption;
        private Label lblDisturbance_Type_Name;
        private Label lblDisturbanceEventID;
        private TextBox editArea_to_Disturb;
        private TextBox editCriteriaID;
        private TextBox editDisturbance_Group_Assumption;
        private TextBox editDisturbance_Type_Name;
        private TextBox editDisturbanceEventID;
        private Label lblDisturbanceGroupScenarioID;
        private Label lblForest_Type;
        private Label lblLocation;
        private Label lblOptionID;
        private Label lblTime_Step;
        private TextBox editDisturbanceGroupScenarioID;
        private TextBox editForest_Type;
        private TextBox editLocation;
        private TextBox editOptionID;
        private TextBox editTime_Step;
        private Button btnNavFirst;
        private Button btnNavPrev;
        /// <summary>
        /// This label reads "No Records" until a handler calls
        /// objQryDisturbanceEventsEditorSummaryData_PositionChanged.
        /// </summary>
        private Label lblNavLocation;
        private Button btnNavNext;
        private Button btnLast;
        private Button btnAdd;
        private Button btnDelete;
        private Button btnCancel;
        private System.ComponentModel.Container components;

        /// <summary>
        /// The shared instance behind GetInstance. It is null until the first access and again
        /// after DisposeFrm.
        /// </summary>
        private static QryDisturbanceEventsEditorSummaryForm theForm;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing) {
            // Components are released only when disposing is true, meaning a Dispose call rather
            // than finalization.
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent() {
            this.oleDbSelectCommand1 = new OleDbCommand();
            this.oleDbInsertCommand1 = new OleDbCommand();
            this.oleDbConnection1 = new OleDbConnection();
            this.oleDbDataAdapter1 = new OleDbDataAdapter();
            this.objQryDisturbanceEventsEditorSummaryData = new QryDisturbanceEventsEditorSummaryData();
            this.btnLoad = new Button();
            this.btnUpdate = new Button();
            this.btnCancelAll = new Button();
            this.lblArea_to_Disturb = new Label();
            this.lblCriteriaID = new Label();
            this.lblDisturbance_Group_Assumption = new Label();
            this.lblDisturbance_Type_Name = new Label();
            this.lblDisturbanceEventID = new Label();
            this.editArea_to_Disturb = new TextBox();
            this.editCriteriaID = new TextBox();
            this.editDisturbance_Group_Assumption = new TextBox();
            this.editDisturbance_Type_Name = new TextBox();
            this.editDisturbanceEventID = new TextBox();
            this.lblDisturbanceGroupScenarioID = new Label();
            this.lblForest_Type = new Label();
            this.lblLocation = new Label();
            this.lblOptionID = new Label();
            this.lblTime_Step = new Label();
            this.editDisturbanceGroupScenarioID = new TextBox();
            this.editForest_Type = new TextBox();
            this.editLocation = new TextBox();
            this.editOptionID = new TextBox();
            this.editTime_Step = new TextBox();
            this.btnNavFirst = new Button();
            this.btnNavPrev = new Button();
            this.lblNavLocation = new Label();
            this.btnNavNext = new Button();
            this.btnLast = new Button();
            this.btnAdd = new Button();
            this.btnDelete = new Button();
            this.btnCancel = new Button();
            ((System.ComponentModel.ISupportInitialize)(this.objQryDisturbanceEventsEditorSummaryData)).BeginInit();
            this.SuspendLayout();
            // 
            // oleDbSelectCommand1
            // 
            this.oleDbSelectCommand1.CommandText = "SELECT [Area to Disturb], CriteriaID, [Disturbance Group Assumption], [Disturbance" +
                " Type Name], DisturbanceEventID, DisturbanceGroupScenarioID, [Forest Type], Loca" +
                "tion, OptionID, [Time Step] FROM qryDisturbanceEventsEditorSummary";
            this.oleDbSelectCommand1.Connection = this.oleDbConnection1;
            // 
            // oleDbInsertCommand1
            // 
            this.oleDbInsertCommand1.CommandText = "INSERT INTO qryDisturbanceEventsEditorSummary([Area to Disturb], CriteriaID, [Dis" +
                "turbance Group Assumption], [Disturbance Type Name], DisturbanceEventID, Disturb" +
                "anceGroupScenarioID, [Forest Type], Location, OptionID, [Time Step]) VALUES (?, " +
                "?, ?, ?, ?, ?, ?, ?, ?, ?)";
            this.oleDbInsertCommand1.Connection = this.oleDbConnection1;
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("Area_to_Disturb", OleDbType.Double, 0, "Area to Disturb"));
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("CriteriaID", OleDbType.Integer, 0, "CriteriaID"));
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("Disturbance_Group_Assumption", OleDbType.VarWChar, 255, "Disturbance Group Assumption"));
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("Disturbance_Type_Name", OleDbType.VarWChar, 50, "Disturbance Type Name"));
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("DisturbanceEventID", OleDbType.Integer, 0, "DisturbanceEventID"));
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("DisturbanceGroupScenarioID", OleDbType.SmallInt, 0, "DisturbanceGroupScenarioID"));
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("Forest_Type", OleDbType.VarWChar, 0, "Forest Type"));
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("Location", OleDbType.VarWChar, 150, "Location"));
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("OptionID", OleDbType.Integer, 0, "OptionID"));
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("Time_Step", OleDbType.SmallInt, 0, "Time Step"));
            // 
            // oleDbConnection1
            // 
            this.oleDbConnection1.ConnectionString = @"Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=0;Data Source=""C:\CVS\dev\Unified\DB\Templates\InputDB_Template.mdb"";Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet.OLEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;persist security info=False;Extended Properties=;Mode=ReadWrite;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False";
            // 
            // oleDbDataAdapter1
            // 
            this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
            this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
            this.oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
            new System.Data.Common.DataTableMapping("Table", "qryDisturbanceEventsEditorSummary", new System.Data.Common.DataColumnMapping[] {
            new System.Data.Common.DataColumnMapping("Area to Disturb", "Area to Disturb"),
            new System.Data.Common.DataColumnMapping("CriteriaID", "CriteriaID"),
            new System.Data.Common.DataColumnMapping("Disturbance Group Assumption", "Disturbance Group Assumption"),
            new System.Data.Common.DataColumnMapping("Disturbance Type Name", "Disturbance Type Name"),
            new System.Data.Common.DataColumnMapping("DisturbanceEventID", "DisturbanceEventID"),
            new System.Data.Common.DataColumnMapping("DisturbanceGroupScenarioID", "DisturbanceGroupScenarioID"),
            new System.Data.Common.DataColumnMapping("Forest Type", "Forest Type"),
            new System.Data.Common.DataColumnMapping("Location", "Location"),
            new System.Data.Common.DataColumnMapping("OptionID", "OptionID"),
            new System.Data.Common.DataColumnMapping("Time Step", "Time Step")})});
            // 
            // objQryDisturbanceEventsEditorSummaryData
            // 
            this.objQryDisturbanceEventsEditorSummaryData.DataSetName = "QryDisturbanceEventsEditorSummaryData";
            this.objQryDisturbanceEventsEditorSummaryData.Locale = new System.Globalization.CultureInfo("en-US");
            // 
            // btnLoad
            // 
            this.btnLoad.Location = new System.Drawing.Point(10, 10);
            this.btnLoad.Name = "btnLoad";
            this.btnLoad.TabIndex = 0;
            this.btnLoad.Text = "&Load";
            this.btnLoad.Click += new EventHandler(this.btnLoad_Click);
            // 
            // btnUpdate
            // 
            this.btnUpdate.Location = new System.Drawing.Point(365, 10);
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.TabIndex = 1;
            this.btnUpdate.Text = "&Update";
            this.btnUpdate.Click += new EventHandler(this.btnUpdate_Click);
            // 
            // btnCancelAll
            // 
            this.btnCancelAll.Location = new System.Drawing.Point(365, 43);
            this.btnCancelAll.Name = "btnCancelAll";
            this.btnCancelAll.TabIndex = 2;
            this.btnCancelAll.Text = "Ca&ncel All";
            this.btnCancelAll.Click += new EventHandler(this.btnCancelAll_Click);
            // 
            // lblArea_to_Disturb
            // 
            this.lblArea_to_Disturb.Location = new System.Drawing.Point(10, 76);
            this.lblArea_to_Disturb.Name = "lblArea_to_Disturb";
            this.lblArea_to_Disturb.TabIndex = 3;
            this.lblArea_to_Disturb.Text = "Area to Disturb";
            // 
            // lblCriteriaID
            // 
            this.lblCriteriaID.Location = new System.Drawing.Point(10, 109);
            this.lblCriteriaID.Name = "lblCriteriaID";
            this.lblCriteriaID.TabIndex = 4;
            this.lblCriteriaID.Text = "CriteriaID";
            // 
            // lblDisturbance_Group_Assumption
            // 
            this.lblDisturbance_Group_Assumption.Location = new System.Drawing.Point(10, 142);
            this.lblDisturbance_Group_Assumption.Name = "lblDisturbance_Group_Assumption";
            this.lblDisturbance_Group_Assumption.TabIndex = 5;
            this.lblDisturbance_Group_Assumption.Text = "Disturbance Group Assumption";
            // 
            // lblDisturbance_Type_Name
            // 
            this.lblDisturbance_Type_Name.Location = new System.Drawing.Point(10, 175);
            this.lblDisturbance_Type_Name.Name = "lblDisturbance_Type_Name";
            this.lblDisturbance_Type_Name.TabIndex = 6;
            this.lblDisturbance_Type_Name.Text = "Disturbance Type Name";
            // 
            // lblDisturbanceEventID
            // 
            this.lblDisturbanceEventID.Location = new System.Drawing.Point(10, 208);
            this.lblDisturbanceEventID.Name = "lblDisturbanceEventID";
            this.lblDisturbanceEventID.TabIndex = 7;
            this.lblDisturbanceEventID.Text = "DisturbanceEventID";
            // 
            // editArea_to_Disturb
            // 
            this.editArea_to_Disturb.DataBindings.Add(new Binding("Text", this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary.Area to Disturb"));
            this.editArea_to_Disturb.Location = new System.Drawing.Point(120, 76);
            this.editArea_to_Disturb.Name = "editArea_to_Disturb";
            this.editArea_to_Disturb.TabIndex = 8;
            this.editArea_to_Disturb.Text = "";
            // 
            // editCriteriaID
            // 
            this.editCriteriaID.DataBindings.Add(new Binding("Text", this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary.CriteriaID"));
            this.editCriteriaID.Location = new System.Drawing.Point(120, 109);
            this.editCriteriaID.Name = "editCriteriaID";
            this.editCriteriaID.TabIndex = 9;
            this.editCriteriaID.Text = "";
            // 
            // editDisturbance_Group_Assumption
            // 
            this.editDisturbance_Group_Assumption.DataBindings.Add(new Binding("Text", this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary.Disturbance Group Assumption"));
            this.editDisturbance_Group_Assumption.Location = new System.Drawing.Point(120, 142);
            this.editDisturbance_Group_Assumption.Name = "editDisturbance_Group_Assumption";
            this.editDisturbance_Group_Assumption.TabIndex = 10;
            this.editDisturbance_Group_Assumption.Text = "";
            // 
            // editDisturbance_Type_Name
            // 
            this.editDisturbance_Type_Name.DataBindings.Add(new Binding("Text", this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary.Disturbance Type Name"));
            this.editDisturbance_Type_Name.Location = new System.Drawing.Point(120, 175);
            this.editDisturbance_Type_Name.Name = "editDisturbance_Type_Name";
            this.editDisturbance_Type_Name.TabIndex = 11;
            this.editDisturbance_Type_Name.Text = "";
            // 
            // editDisturbanceEventID
            // 
            this.editDisturbanceEventID.DataBindings.Add(new Binding("Text", this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary.DisturbanceEventID"));
            this.editDisturbanceEventID.Location = new System.Drawing.Point(120, 208);
            this.editDisturbanceEventID.Name = "editDisturbanceEventID";
            this.editDisturbanceEventID.TabIndex = 12;
            this.editDisturbanceEventID.Text = "";
            // 
            // lblDisturbanceGroupScenarioID
            // 
            this.lblDisturbanceGroupScenarioID.Location = new System.Drawing.Point(230, 76);
            this.lblDisturbanceGroupScenarioID.Name = "lblDisturbanceGroupScenarioID";
            this.lblDisturbanceGroupScenarioID.TabIndex = 13;
            this.lblDisturbanceGroupScenarioID.Text = "DisturbanceGroupScenarioID";
            // 
            // lblForest_Type
            // 
            this.lblForest_Type.Location = new System.Drawing.Point(230, 109);
            this.lblForest_Type.Name = "lblForest_Type";
            this.lblForest_Type.TabIndex = 14;
            this.lblForest_Type.Text = "Forest Type";
            // 
            // lblLocation
            // 
            this.lblLocation.Location = new System.Drawing.Point(230, 142);
            this.lblLocation.Name = "lblLocation";
            this.lblLocation.TabIndex = 15;
            this.lblLocation.Text = "Location";
            // 
            // lblOptionID
            // 
            this.lblOptionID.Location = new System.Drawing.Point(230, 175);
            this.lblOptionID.Name = "lblOptionID";
            this.lblOptionID.TabIndex = 16;
            this.lblOptionID.Text = "OptionID";
            // 
            // lblTime_Step
            // 
            this.lblTime_Step.Location = new System.Drawing.Point(230, 208);
            this.lblTime_Step.Name = "lblTime_Step";
            this.lblTime_Step.TabIndex = 17;
            this.lblTime_Step.Text = "Time Step";
            // 
            // editDisturbanceGroupScenarioID
            // 
            this.editDisturbanceGroupScenarioID.DataBindings.Add(new Binding("Text", this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary.DisturbanceGroupScenarioID"));
            this.editDisturbanceGroupScenarioID.Location = new System.Drawing.Point(340, 76);
            this.editDisturbanceGroupScenarioID.Name = "editDisturbanceGroupScenarioID";
            this.editDisturbanceGroupScenarioID.TabIndex = 18;
            this.editDisturbanceGroupScenarioID.Text = "";
            // 
            // editForest_Type
            // 
            this.editForest_Type.DataBindings.Add(new Binding("Text", this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary.Forest Type"));
            this.editForest_Type.Location = new System.Drawing.Point(340, 109);
            this.editForest_Type.Name = "editForest_Type";
            this.editForest_Type.TabIndex = 19;
            this.editForest_Type.Text = "";
            // 
            // editLocation
            // 
            this.editLocation.DataBindings.Add(new Binding("Text", this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary.Location"));
            this.editLocation.Location = new System.Drawing.Point(340, 142);
            this.editLocation.Name = "editLocation";
            this.editLocation.TabIndex = 20;
            this.editLocation.Text = "";
            // 
            // editOptionID
            // 
            this.editOptionID.DataBindings.Add(new Binding("Text", this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary.OptionID"));
            this.editOptionID.Location = new System.Drawing.Point(340, 175);
            this.editOptionID.Name = "editOptionID";
            this.editOptionID.TabIndex = 21;
            this.editOptionID.Text = "";
            // 
            // editTime_Step
            // 
            this.editTime_Step.DataBindings.Add(new Binding("Text", this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary.Time Step"));
            this.editTime_Step.Location = new System.Drawing.Point(340, 208);
            this.editTime_Step.Name = "editTime_Step";
            this.editTime_Step.TabIndex = 22;
            this.editTime_Step.Text = "";
            // 
            // btnNavFirst
            // 
            this.btnNavFirst.Location = new System.Drawing.Point(195, 241);
            this.btnNavFirst.Name = "btnNavFirst";
            this.btnNavFirst.Size = new System.Drawing.Size(40, 23);
            this.btnNavFirst.TabIndex = 23;
            this.btnNavFirst.Text = "<<";
            this.btnNavFirst.Click += new EventHandler(this.btnNavFirst_Click);
            // 
            // btnNavPrev
            // 
            this.btnNavPrev.Location = new System.Drawing.Point(235, 241);
            this.btnNavPrev.Name = "btnNavPrev";
            this.btnNavPrev.Size = new System.Drawing.Size(35, 23);
            this.btnNavPrev.TabIndex = 24;
            this.btnNavPrev.Text = "<";
            this.btnNavPrev.Click += new EventHandler(this.btnNavPrev_Click);
            // 
            // lblNavLocation
            // 
            this.lblNavLocation.BackColor = System.Drawing.Color.White;
            this.lblNavLocation.Location = new System.Drawing.Point(270, 241);
            this.lblNavLocation.Name = "lblNavLocation";
            this.lblNavLocation.Size = new System.Drawing.Size(95, 23);
            this.lblNavLocation.TabIndex = 25;
            this.lblNavLocation.Text = "No Records";
            this.lblNavLocation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnNavNext
            // 
            this.btnNavNext.Location = new System.Drawing.Point(365, 241);
            this.btnNavNext.Name = "btnNavNext";
            this.btnNavNext.Size = new System.Drawing.Size(35, 23);
            this.btnNavNext.TabIndex = 26;
            this.btnNavNext.Text = ">";
            this.btnNavNext.Click += new EventHandler(this.btnNavNext_Click);
            // 
            // btnLast
            // 
            this.btnLast.Location = new System.Drawing.Point(400, 241);
            this.btnLast.Name = "btnLast";
            this.btnLast.Size = new System.Drawing.Size(40, 23);
            this.btnLast.TabIndex = 27;
            this.btnLast.Text = ">>";
            this.btnLast.Click += new EventHandler(this.btnLast_Click);
            // 
            // btnAdd
            // 
            this.btnAdd.Location = new System.Drawing.Point(195, 274);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.TabIndex = 28;
            this.btnAdd.Text = "&Add";
            this.btnAdd.Click += new EventHandler(this.btnAdd_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.Location = new System.Drawing.Point(280, 274);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.TabIndex = 29;
            this.btnDelete.Text = "&Delete";
            this.btnDelete.Click += new EventHandler(this.btnDelete_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(365, 274);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.TabIndex = 30;
            this.btnCancel.Text = "&Cancel";
            this.btnCancel.Click += new EventHandler(this.btnCancel_Click);
            // 
            // QryDisturbanceEventsEditorSummaryForm
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(442, 322);
            this.Controls.Add(this.btnLoad);
            this.Controls.Add(this.btnUpdate);
            this.Controls.Add(this.btnCancelAll);
            this.Controls.Add(this.lblArea_to_Disturb);
            this.Controls.Add(this.lblCriteriaID);
            this.Controls.Add(this.lblDisturbance_Group_Assumption);
            this.Controls.Add(this.lblDisturbance_Type_Name);
            this.Controls.Add(this.lblDisturbanceEventID);
            this.Controls.Add(this.editArea_to_Disturb);
            this.Controls.Add(this.editCriteriaID);
            this.Controls.Add(this.editDisturbance_Group_Assumption);
            this.Controls.Add(this.editDisturbance_Type_Name);
            this.Controls.Add(this.editDisturbanceEventID);
            this.Controls.Add(this.lblDisturbanceGroupScenarioID);
            this.Controls.Add(this.lblForest_Type);
            this.Controls.Add(this.lblLocation);
            this.Controls.Add(this.lblOptionID);
            this.Controls.Add(this.lblTime_Step);
            this.Controls.Add(this.editDisturbanceGroupScenarioID);
            this.Controls.Add(this.editForest_Type);
            this.Controls.Add(this.editLocation);
            this.Controls.Add(this.editOptionID);
            this.Controls.Add(this.editTime_Step);
            this.Controls.Add(this.btnNavFirst);
            this.Controls.Add(this.btnNavPrev);
            this.Controls.Add(this.lblNavLocation);
            this.Controls.Add(this.btnNavNext);
            this.Controls.Add(this.btnLast);
            this.Controls.Add(this.btnAdd);
            this.Controls.Add(this.btnDelete);
            this.Controls.Add(this.btnCancel);
            this.Name = "QryDisturbanceEventsEditorSummaryForm";
            this.Text = "QryDisturbanceEventsEditorSummaryForm";
            ((System.ComponentModel.ISupportInitialize)(this.objQryDisturbanceEventsEditorSummaryData)).EndInit();
            this.ResumeLayout(false);

        }
        /// <summary>
        /// Fills a QryDisturbanceEventsEditorSummaryData with values from the data source.
        ///</summary>
        public void FillDataSet(QryDisturbanceEventsEditorSummaryData dataSet) {
            // Constraints are off during Fill so rows can arrive in any order. Turning them back
            // on in the finally validates the whole set, and that step can throw
            // ConstraintException even after a successful Fill.
            dataSet.EnforceConstraints = false;
            try {
                // The connection is opened explicitly, and the adapter leaves an open connection
                // as it found it, so the Close in the finally is what releases it.
                this.oleDbConnection1.Open();
                this.oleDbDataAdapter1.Fill(dataSet);

            }
            catch (Exception e) {
                // After being reported here, the same exception is rethrown to the caller.
                Utilities.ReportError(e);
                throw e;
            }
            finally {
                dataSet.EnforceConstraints=true;
                this.oleDbConnection1.Close();
            }
        }

        /// <summary>
        /// Update all changes to the dataset.
        ///</summary>
        public void UpdateDataSource(QryDisturbanceEventsEditorSummaryData ChangedRows) {
            try {
                // A null ChangedRows means there is nothing to send. The finally still calls
                // Close, which does nothing on a connection that is already closed.
                if ((ChangedRows != null)) {
                    this.oleDbConnection1.Open();
                    // Update runs the adapter command that matches each row's state. This adapter
                    // is given only a select command and an insert command.
                    this.oleDbDataAdapter1.Update(ChangedRows);
                }

            }
            catch (Exception e) {
                Utilities.ReportError(e);
                throw e;
            }
            finally {
                this.oleDbConnection1.Close();
            }
        }

        /// <summary>
        /// Fills a QryDisturbanceEventsEditorSummaryData.
        ///</summary>
        public void LoadDataSet() {
            // Filling a separate dataset first means a failed Fill leaves the bound data
            // untouched.
            QryDisturbanceEventsEditorSummaryData temp = new QryDisturbanceEventsEditorSummaryData();
            try {
                this.FillDataSet(temp);
            }
            catch (Exception e) {
                Utilities.ReportError(e);
                throw e;
            }
            try {
                // Clearing and then merging replaces the contents in place, so the text box
                // bindings stay attached to the same dataset object.
                this.objQryDisturbanceEventsEditorSummaryData.Clear();
                this.objQryDisturbanceEventsEditorSummaryData.Merge(temp);
            }
            catch (Exception e) {
                Utilities.ReportError(e);
                throw e;
            }
        }
        /// <summary>
        /// Update all changes to the dataset.
        ///</summary>
        public void UpdateDataSet() {
            QryDisturbanceEventsEditorSummaryData temp = new QryDisturbanceEventsEditorSummaryData();
            // EndCurrentEdit pushes the text boxes' pending edit into the current row. Without it,
            // the last edit would be missing from GetChanges.
            this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].EndCurrentEdit();
            // GetChanges returns a copy holding only added, modified or deleted rows, or null when
            // nothing has changed.
            temp = ((QryDisturbanceEventsEditorSummaryData)(this.objQryDisturbanceEventsEditorSummaryData.GetChanges()));
            if ((temp != null)) {
                try {
                    this.UpdateDataSource(temp);
                    // If UpdateDataSource throws, AcceptChanges is never reached and the changes
                    // stay pending. On success, AcceptChanges marks every row unchanged, so the
                    // next GetChanges starts empty.
                    this.objQryDisturbanceEventsEditorSummaryData.Merge(temp);
                    this.objQryDisturbanceEventsEditorSummaryData.AcceptChanges();
                }
                catch (Exception e) {
                    Utilities.ReportError(e);
                    throw e;
                }
            }
        }

        private void btnCancelAll_Click(object sender, System.EventArgs e)
        {
            // RejectChanges reverts every row to its state at the last AcceptChanges or load, and
            // rows added since then are dropped.
            this.objQryDisturbanceEventsEditorSummaryData.RejectChanges();
        }

        /// <summary>
        /// This method is called directly by the handlers rather than wired to an event. At
        /// Position 0 of 5 rows it shows "1 of  5", with two spaces. With no rows the Position is
        /// -1, so it shows "0 of  0".
        /// </summary>
        private void objQryDisturbanceEventsEditorSummaryData_PositionChanged() {
            lblNavLocation.Text = (this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].Position + 1) + " of  " + (this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].Count);
        }

        private void btnNavNext_Click(object sender, System.EventArgs e)
        {
            // CurrencyManager clamps out-of-range positions, so pressing Next on the last row
            // stays on that row.
            this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].Position = (this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].Position + 1);
            this.objQryDisturbanceEventsEditorSummaryData_PositionChanged();
        }

        private void btnNavPrev_Click(object sender, System.EventArgs e)
        {
            this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].Position = (this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].Position - 1);
            this.objQryDisturbanceEventsEditorSummaryData_PositionChanged();
        }

        private void btnLast_Click(object sender, System.EventArgs e)
        {
            // The target position comes from the table's row count, not the manager's Count. For
            // example, 5 rows gives position 4.
            this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].Position = (this.objQryDisturbanceEventsEditorSummaryData.Tables["qryDisturbanceEventsEditorSummary"].Rows.Count - 1);
            this.objQryDisturbanceEventsEditorSummaryData_PositionChanged();
        }

        private void btnNavFirst_Click(object sender, System.EventArgs e)
        {
            this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].Position = 0;
            this.objQryDisturbanceEventsEditorSummaryData_PositionChanged();
        }

        private void btnLoad_Click(object sender, System.EventArgs e)
        {
            try {
                // If loading fails, the message is shown and the label is still refreshed.
                this.LoadDataSet();
            }
            catch (Exception ex) {
                Utilities.ReportError(ex);
                MessageBox.Show(ex.Message);
            }
            this.objQryDisturbanceEventsEditorSummaryData_PositionChanged();
        }

        private void btnUpdate_Click(object sender, System.EventArgs e)
        {
            try {
                this.UpdateDataSet();
            }
            catch (Exception ex) {
                Utilities.ReportError(ex);
                MessageBox.Show(ex.Message);
            }
            this.objQryDisturbanceEventsEditorSummaryData_PositionChanged();
        }

        private void btnAdd_Click(object sender, System.EventArgs e)
        {
            try {
                // The current edit is committed before AddNew so it is not discarded. AddNew
                // appends a blank row and moves to it.
                this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].EndCurrentEdit();
                this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].AddNew();
            }
            catch (Exception ex) {
                Utilities.ReportError(ex);
                MessageBox.Show(ex.Message);
            }
            this.objQryDisturbanceEventsEditorSummaryData_PositionChanged();
        }

        private void btnDelete_Click(object sender, System.EventArgs e)
        {
            // The guard keeps RemoveAt from running on an empty list. A removed row is deleted
            // only in the dataset until Update runs.
            if ((this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].Count > 0)) {
                this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].RemoveAt(this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].Position);
                this.objQryDisturbanceEventsEditorSummaryData_PositionChanged();
            }
        }

        private void btnCancel_Click(object sender, System.EventArgs e)
        {
            // CancelCurrentEdit discards uncommitted edits to the current row, including a row
            // just added by AddNew that was never ended.
            this.BindingContext[this.objQryDisturbanceEventsEditorSummaryData, "qryDisturbanceEventsEditorSummary"].CancelCurrentEdit();
            this.objQryDisturbanceEventsEditorSummaryData_PositionChanged();
        }

        /// <summary>
        /// The constructor is protected, so instances come only through GetInstance. The UI culture
        /// is set before the controls are built.
        /// </summary>
        protected QryDisturbanceEventsEditorSummaryForm() {
            System.Threading.Thread.CurrentThread.CurrentUICulture =
                Global.StringUtilities.ci;
            // Required for Windows Form Designer support
            InitializeComponent();
            // This runs after InitializeComponent, so it acts on the connection after the designer
            // has set its connection string.
            Utilities.ConnectToGlobalInputDb(oleDbConnection1);
        }

        /// <summary>
        /// This returns the bound dataset itself, so changes made through it show in the text
        /// boxes.
        /// </summary>
        public QryDisturbanceEventsEditorSummaryData DataSet {
            get {
                return objQryDisturbanceEventsEditorSummaryData;
            }
        }

        /// <summary>
        /// Reading Connection or Table goes through GetInstance, which may create the form and load
        /// data.
        /// </summary>
        public static OleDbConnection Connection {
            get {
                return GetInstance.oleDbConnection1;
            }
        }

        public static QryDisturbanceEventsEditorSummaryData.qryDisturbanceEventsEditorSummaryDataTable Table {
            get {
                return GetInstance.DataSet.qryDisturbanceEventsEditorSummary;
            }
        }

        /// <summary>
        /// The first access builds the form and loads it. Later accesses reload only when
        /// Utilities.ConnectionChangedRequiresReload returns true. If the first load throws,
        /// theForm is already assigned, so later accesses do not repeat that initial load.
        /// </summary>
        public static QryDisturbanceEventsEditorSummaryForm GetInstance {
            get {
                if (theForm == null) {
                    theForm = new QryDisturbanceEventsEditorSummaryForm();
                    theForm.LoadDataSet();
                }
                else if (Utilities.ConnectionChangedRequiresReload(theForm.oleDbConnection1,
                    theForm.oleDbDataAdapter1, null)) {
                        theForm.LoadDataSet();
                }
                return theForm;
            }
        }

        /// <summary>
        /// After theForm is set to null, the next GetInstance builds and loads a new form.
        /// </summary>
        public static void DisposeFrm() {
            if (theForm != null) {
                theForm = null;
            }
        }
    }
}
