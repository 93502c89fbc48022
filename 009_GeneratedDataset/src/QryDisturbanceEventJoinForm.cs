/*
 * Shows the rows of the qryDisturbanceEventJoin query one at a time on a Windows form, with text
 * boxes and a check box bound to a typed dataset, and writes changes back through an OLE DB data
 * adapter. Loading fills a fresh dataset and merges it into the bound one. Saving collects the
 * changes, sends them through the adapter, merges them back and accepts them. Every navigation and
 * edit button works on the same binding manager, keyed by the dataset and the table name, and then
 * refreshes the position label. GetInstance creates one shared form on demand, loads its data the
 * first time, and reloads it when Utilities reports that the connection changed.
 */
namespace GeneratedDataset {
    using System;
    using System.Drawing;
    using System.ComponentModel;
    using System.Windows.Forms;
    using System.Data;
    
    
    /// <summary>
    /// Summary description for QryDisturbanceEventJoinForm.
    /// </summary>
    public class QryDisturbanceEventJoinForm : System.Windows.Forms.Form {
        
        private System.Data.OleDb.OleDbCommand oleDbSelectCommand1;
        
        private System.Data.OleDb.OleDbCommand oleDbInsertCommand1;
        
        /// <summary>
        /// Connection shared by the select and insert commands; FillDataSet and UpdateDataSource
        /// open it for each call and close it in finally, so it stays closed between calls.
        /// </summary>
        private System.Data.OleDb.OleDbConnection oleDbConnection1;
        
        /// <summary>
        /// Adapter joining the select and insert commands; its table mapping sends the result set
        /// "Table" to the dataset table qryDisturbanceEventJoin, mapping each column to the same
        /// name.
        /// </summary>
        private System.Data.OleDb.OleDbDataAdapter oleDbDataAdapter1;
        
        /// <summary>
        /// Typed dataset that every bound control reads and writes; the handlers reach its table
        /// through BindingContext with the key (this dataset, "qryDisturbanceEventJoin"), so that
        /// key must match the binding paths.
        /// </summary>
        private QryDisturbanceEventJoinData objQryDisturbanceEventJoinData;
        
        private System.Windows.Forms.Button btnLoad;
        
        private System.Windows.Forms.Button btnUpdate;
        
        private System.Windows.Forms.Button btnCancelAll;
        
        private System.Windows.Forms.Label lblClassiferSetName;
        
        private System.Windows.Forms.Label lblClassifierSetID;
        
        private System.Windows.Forms.Label lblCriteriaID;
        
        private System.Windows.Forms.Label lblDistArea;
        
        private System.Windows.Forms.Label lblDistFormat;
        
        private System.Windows.Forms.Label lblDistTypeID;
        
        private System.Windows.Forms.Label lblDistTypeName;
        
        private System.Windows.Forms.Label lblDisturbanceEventID;
        
        private System.Windows.Forms.Label lblDisturbanceGroupScenarioID;
        
        private System.Windows.Forms.Label lblEfficiency;
        
        private System.Windows.Forms.TextBox editClassiferSetName;
        
        private System.Windows.Forms.TextBox editClassifierSetID;
        
        private System.Windows.Forms.TextBox editCriteriaID;
        
        private System.Windows.Forms.TextBox editDistArea;
        
        private System.Windows.Forms.TextBox editDistFormat;
        
        private System.Windows.Forms.TextBox editDistTypeID;
        
        private System.Windows.Forms.TextBox editDistTypeName;
        
        private System.Windows.Forms.TextBox editDisturbanceEventID;
        
        private System.Windows.Forms.TextBox editDisturbanceGroupScenarioID;
        
        private System.Windows.Forms.TextBox editEfficiency;
        
        private System.Windows.Forms.Label lblMerchCarbonToDisturb;
        
        private System.Windows.Forms.Label lblOptionID;
        
        private System.Windows.Forms.Label lblOverrideStaticTR;
        
        private System.Windows.Forms.Label lblPropOfRecordToDisturb;
        
        private System.Windows.Forms.Label lblSortingCondition;
        
        private System.Windows.Forms.Label lblSPUGroupDescription;
        
        private System.Windows.Forms.Label lblSPUGroupID;
        
        private System.Windows.Forms.Label lblSVOID;
        
        private System.Windows.Forms.Label lblTimeStepFinish;
        
        private System.Windows.Forms.Label lblTimeStepStart;
        
        private System.Windows.Forms.TextBox editMerchCarbonToDisturb;
        
        private System.Windows.Forms.TextBox editOptionID;
        
        private System.Windows.Forms.CheckBox editOverrideStaticTR;
        
        private System.Windows.Forms.TextBox editPropOfRecordToDisturb;
        
        private System.Windows.Forms.TextBox editSortingCondition;
        
        private System.Windows.Forms.TextBox editSPUGroupDescription;
        
        private System.Windows.Forms.TextBox editSPUGroupID;
        
        private System.Windows.Forms.TextBox editSVOID;
        
        private System.Windows.Forms.TextBox editTimeStepFinish;
        
        private System.Windows.Forms.TextBox editTimeStepStart;
        
        private System.Windows.Forms.Button btnNavFirst;
        
        private System.Windows.Forms.Button btnNavPrev;
        
        private System.Windows.Forms.Label lblNavLocation;
        
        private System.Windows.Forms.Button btnNavNext;
        
        private System.Windows.Forms.Button btnLast;
        
        private System.Windows.Forms.Button btnAdd;
        
        private System.Windows.Forms.Button btnDelete;
        
        private System.Windows.Forms.Button btnCancel;
        
        #region Windows Form Designer generated code

        private System.ComponentModel.Container components;
        
        protected override void Dispose(bool disposing) {
            if (disposing && components != null) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The insert command's twenty ? placeholders are filled in the order its parameters are
        /// added, each taking the row value of the column with the same name. Each edit box binds
        /// its Text, and the check box its Checked, to "qryDisturbanceEventJoin.&lt;column&gt;".
        /// </summary>
        private void InitializeComponent() {
            this.oleDbSelectCommand1 = new System.Data.OleDb.OleDbCommand();
            this.oleDbConnection1 = new System.Data.OleDb.OleDbConnection();
            this.oleDbInsertCommand1 = new System.Data.OleDb.OleDbCommand();
            this.oleDbDataAdapter1 = new System.Data.OleDb.OleDbDataAdapter();
            this.objQryDisturbanceEventJoinData = new GeneratedDataset.QryDisturbanceEventJoinData();
            this.btnLoad = new System.Windows.Forms.Button();
            this.btnUpdate = new System.Windows.Forms.Button();
            this.btnCancelAll = new System.Windows.Forms.Button();
            this.lblClassiferSetName = new System.Windows.Forms.Label();
            this.lblClassifierSetID = new System.Windows.Forms.Label();
            this.lblCriteriaID = new System.Windows.Forms.Label();
            this.lblDistArea = new System.Windows.Forms.Label();
            this.lblDistFormat = new System.Windows.Forms.Label();
            this.lblDistTypeID = new System.Windows.Forms.Label();
            this.lblDistTypeName = new System.Windows.Forms.Label();
            this.lblDisturbanceEventID = new System.Windows.Forms.Label();
            this.lblDisturbanceGroupScenarioID = new System.Windows.Forms.Label();
            this.lblEfficiency = new System.Windows.Forms.Label();
            this.editClassiferSetName = new System.Windows.Forms.TextBox();
            this.editClassifierSetID = new System.Windows.Forms.TextBox();
            this.editCriteriaID = new System.Windows.Forms.TextBox();
            this.editDistArea = new System.Windows.Forms.TextBox();
            this.editDistFormat = new System.Windows.Forms.TextBox();
            this.editDistTypeID = new System.Windows.Forms.TextBox();
            this.editDistTypeName = new System.Windows.Forms.TextBox();
            this.editDisturbanceEventID = new System.Windows.Forms.TextBox();
            this.editDisturbanceGroupScenarioID = new System.Windows.Forms.TextBox();
            this.editEfficiency = new System.Windows.Forms.TextBox();
            this.lblMerchCarbonToDisturb = new System.Windows.Forms.Label();
            this.lblOptionID = new System.Windows.Forms.Label();
            this.lblOverrideStaticTR = new System.Windows.Forms.Label();
            this.lblPropOfRecordToDisturb = new System.Windows.Forms.Label();
            this.lblSortingCondition = new System.Windows.Forms.Label();
            this.lblSPUGroupDescription = new System.Windows.Forms.Label();
            this.lblSPUGroupID = new System.Windows.Forms.Label();
            this.lblSVOID = new System.Windows.Forms.Label();
            this.lblTimeStepFinish = new System.Windows.Forms.Label();
            this.lblTimeStepStart = new System.Windows.Forms.Label();
            this.editMerchCarbonToDisturb = new System.Windows.Forms.TextBox();
            this.editOptionID = new System.Windows.Forms.TextBox();
            this.editOverrideStaticTR = new System.Windows.Forms.CheckBox();
            this.editPropOfRecordToDisturb = new System.Windows.Forms.TextBox();
            this.editSortingCondition = new System.Windows.Forms.TextBox();
            this.editSPUGroupDescription = new System.Windows.Forms.TextBox();
            this.editSPUGroupID = new System.Windows.Forms.TextBox();
            this.editSVOID = new System.Windows.Forms.TextBox();
            this.editTimeStepFinish = new System.Windows.Forms.TextBox();
            this.editTimeStepStart = new System.Windows.Forms.TextBox();
            this.btnNavFirst = new System.Windows.Forms.Button();
            this.btnNavPrev = new System.Windows.Forms.Button();
            this.lblNavLocation = new System.Windows.Forms.Label();
            this.btnNavNext = new System.Windows.Forms.Button();
            this.btnLast = new System.Windows.Forms.Button();
            this.btnAdd = new System.Windows.Forms.Button();
            this.btnDelete = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.objQryDisturbanceEventJoinData)).BeginInit();
            this.SuspendLayout();
            // 
            // oleDbSelectCommand1
            // 
            this.oleDbSelectCommand1.CommandText = "SELECT ClassiferSetName, ClassifierSetID, CriteriaID, DistArea, DistFormat, DistT" +
                "ypeID, DistTypeName, DisturbanceEventID, DisturbanceGroupScenarioID, Effic" +
                "iency, MerchCarbonToDisturb, OptionID, OverrideStaticTR, PropOfRecordToDisturb, " +
                "SortingCondition, SPUGroupDescription, SPUGroupID, SVOID, TimeStepFinish, TimeSt" +
                "epStart FROM qryDisturbanceEventJoin";
            this.oleDbSelectCommand1.Connection = this.oleDbConnection1;
            // 
            // oleDbConnection1
            // 
            this.oleDbConnection1.ConnectionString = @"Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=0;Data Source=""C:\CVS\dev\Unified\DB\Templates\InputDB_Template.mdb"";Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet" +
                ".OLEDB.4.0\";Jet OLEDB:System database=;Jet OLEDB:SFP=False;persist security info" +
                "=False;Extended Properties=;Mode=ReadWrite;Jet OLEDB:Create System Database=Fals" +
                "e;Jet OLEDB:Don\'t Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica" +
                " Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False";
            // 
            // oleDbInsertCommand1
            // 
            this.oleDbInsertCommand1.CommandText = "INSERT INTO qryDisturbanceEventJoin(ClassiferSetName, ClassifierSetID, CriteriaID" +
                ", DistArea, DistFormat, DistTypeID, DistTypeName, DisturbanceEventID, Disturbanc" +
                "eGroupScenarioID, Efficiency, MerchCarbonToDisturb, OptionID, OverrideStaticTR, " +
                "PropOfRecordToDisturb, SortingCondition, SPUGroupDescription, SPUGroupID, SVOID," +
                " TimeStepFinish, TimeStepStart) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?" +
                ", ?, ?, ?, ?, ?, ?)";
            this.oleDbInsertCommand1.Connection = this.oleDbConnection1;
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("ClassiferSetName", System.Data.OleDb.OleDbType.VarWChar, 0, "ClassiferSetName"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("ClassifierSetID", System.Data.OleDb.OleDbType.Integer, 0, "ClassifierSetID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CriteriaID", System.Data.OleDb.OleDbType.Integer, 0, "CriteriaID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DistArea", System.Data.OleDb.OleDbType.Double, 0, "DistArea"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DistFormat", System.Data.OleDb.OleDbType.SmallInt, 0, "DistFormat"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DistTypeID", System.Data.OleDb.OleDbType.SmallInt, 0, "DistTypeID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DistTypeName", System.Data.OleDb.OleDbType.VarWChar, 50, "DistTypeName"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DisturbanceEventID", System.Data.OleDb.OleDbType.Integer, 0, "DisturbanceEventID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DisturbanceGroupScenarioID", System.Data.OleDb.OleDbType.SmallInt, 0, "DisturbanceGroupScenarioID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Efficiency", System.Data.OleDb.OleDbType.Single, 0, "Efficiency"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("MerchCarbonToDisturb", System.Data.OleDb.OleDbType.Single, 0, "MerchCarbonToDisturb"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("OptionID", System.Data.OleDb.OleDbType.Integer, 0, "OptionID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("OverrideStaticTR", System.Data.OleDb.OleDbType.Boolean, 2, "OverrideStaticTR"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("PropOfRecordToDisturb", System.Data.OleDb.OleDbType.Single, 0, "PropOfRecordToDisturb"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SortingCondition", System.Data.OleDb.OleDbType.SmallInt, 0, "SortingCondition"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SPUGroupDescription", System.Data.OleDb.OleDbType.VarWChar, 150, "SPUGroupDescription"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SPUGroupID", System.Data.OleDb.OleDbType.SmallInt, 0, "SPUGroupID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SVOID", System.Data.OleDb.OleDbType.Integer, 0, "SVOID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("TimeStepFinish", System.Data.OleDb.OleDbType.SmallInt, 0, "TimeStepFinish"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("TimeStepStart", System.Data.OleDb.OleDbType.SmallInt, 0, "TimeStepStart"));
            // 
            // oleDbDataAdapter1
            // 
            this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
            this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
            this.oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
                        new System.Data.Common.DataTableMapping("Table", "qryDisturbanceEventJoin", new System.Data.Common.DataColumnMapping[] {
                                new System.Data.Common.DataColumnMapping("ClassiferSetName", "ClassiferSetName"),
                                new System.Data.Common.DataColumnMapping("ClassifierSetID", "ClassifierSetID"),
                                new System.Data.Common.DataColumnMapping("CriteriaID", "CriteriaID"),
                                new System.Data.Common.DataColumnMapping("DistArea", "DistArea"),
                                new System.Data.Common.DataColumnMapping("DistFormat", "DistFormat"),
                                new System.Data.Common.DataColumnMapping("DistTypeID", "DistTypeID"),
                                new System.Data.Common.DataColumnMapping("DistTypeName", "DistTypeName"),
                                new System.Data.Common.DataColumnMapping("DisturbanceEventID", "DisturbanceEventID"),
                                new System.Data.Common.DataColumnMapping("DisturbanceGroupScenarioID", "DisturbanceGroupScenarioID"),
                                new System.Data.Common.DataColumnMapping("Efficiency", "Efficiency"),
                                new System.Data.Common.DataColumnMapping("MerchCarbonToDisturb", "MerchCarbonToDisturb"),
                                new System.Data.Common.DataColumnMapping("OptionID", "OptionID"),
                                new System.Data.Common.DataColumnMapping("OverrideStaticTR", "OverrideStaticTR"),
                                new System.Data.Common.DataColumnMapping("PropOfRecordToDisturb", "PropOfRecordToDisturb"),
                                new System.Data.Common.DataColumnMapping("SortingCondition", "SortingCondition"),
                                new System.Data.Common.DataColumnMapping("SPUGroupDescription", "SPUGroupDescription"),
                                new System.Data.Common.DataColumnMapping("SPUGroupID", "SPUGroupID"),
                                new System.Data.Common.DataColumnMapping("SVOID", "SVOID"),
                                new System.Data.Common.DataColumnMapping("TimeStepFinish", "TimeStepFinish"),
                                new System.Data.Common.DataColumnMapping("TimeStepStart", "TimeStepStart")})});
            // 
            // objQryDisturbanceEventJoinData
            // 
            this.objQryDisturbanceEventJoinData.DataSetName = "QryDisturbanceEventJoinData";
            this.objQryDisturbanceEventJoinData.Locale = new System.Globalization.CultureInfo("en-US");
            // 
            // btnLoad
            // 
            this.btnLoad.Location = new System.Drawing.Point(10, 10);
            this.btnLoad.Name = "btnLoad";
            this.btnLoad.TabIndex = 0;
            this.btnLoad.Text = "&Load";
            this.btnLoad.Click += new System.EventHandler(this.btnLoad_Click);
            // 
            // btnUpdate
            // 
            this.btnUpdate.Location = new System.Drawing.Point(365, 10);
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.TabIndex = 1;
            this.btnUpdate.Text = "&Update";
            this.btnUpdate.Click += new System.EventHandler(this.btnUpdate_Click);
            // 
            // btnCancelAll
            // 
            this.btnCancelAll.Location = new System.Drawing.Point(365, 43);
            this.btnCancelAll.Name = "btnCancelAll";
            this.btnCancelAll.TabIndex = 2;
            this.btnCancelAll.Text = "Ca&ncel All";
            this.btnCancelAll.Click += new System.EventHandler(this.btnCancelAll_Click);
            // 
            // lblClassiferSetName
            // 
            this.lblClassiferSetName.Location = new System.Drawing.Point(10, 76);
            this.lblClassiferSetName.Name = "lblClassiferSetName";
            this.lblClassiferSetName.TabIndex = 3;
            this.lblClassiferSetName.Text = "ClassiferSetName";
            // 
            // lblClassifierSetID
            // 
            this.lblClassifierSetID.Location = new System.Drawing.Point(10, 109);
            this.lblClassifierSetID.Name = "lblClassifierSetID";
            this.lblClassifierSetID.TabIndex = 4;
            this.lblClassifierSetID.Text = "ClassifierSetID";
            // 
            // lblCriteriaID
            // 
            this.lblCriteriaID.Location = new System.Drawing.Point(10, 142);
            this.lblCriteriaID.Name = "lblCriteriaID";
            this.lblCriteriaID.TabIndex = 5;
            this.lblCriteriaID.Text = "CriteriaID";
            // 
            // lblDistArea
            // 
            this.lblDistArea.Location = new System.Drawing.Point(10, 175);
            this.lblDistArea.Name = "lblDistArea";
            this.lblDistArea.TabIndex = 6;
            this.lblDistArea.Text = "DistArea";
            // 
            // lblDistFormat
            // 
            this.lblDistFormat.Location = new System.Drawing.Point(10, 208);
            this.lblDistFormat.Name = "lblDistFormat";
            this.lblDistFormat.TabIndex = 7;
            this.lblDistFormat.Text = "DistFormat";
            // 
            // lblDistTypeID
            // 
            this.lblDistTypeID.Location = new System.Drawing.Point(10, 241);
            this.lblDistTypeID.Name = "lblDistTypeID";
            this.lblDistTypeID.TabIndex = 8;
            this.lblDistTypeID.Text = "DistTypeID";
            // 
            // lblDistTypeName
            // 
            this.lblDistTypeName.Location = new System.Drawing.Point(10, 274);
            this.lblDistTypeName.Name = "lblDistTypeName";
            this.lblDistTypeName.TabIndex = 9;
            this.lblDistTypeName.Text = "DistTypeName";
            // 
            // lblDisturbanceEventID
            // 
            this.lblDisturbanceEventID.Location = new System.Drawing.Point(10, 307);
            this.lblDisturbanceEventID.Name = "lblDisturbanceEventID";
            this.lblDisturbanceEventID.TabIndex = 10;
            this.lblDisturbanceEventID.Text = "DisturbanceEventID";
            // 
            // lblDisturbanceGroupScenarioID
            // 
            this.lblDisturbanceGroupScenarioID.Location = new System.Drawing.Point(10, 340);
            this.lblDisturbanceGroupScenarioID.Name = "lblDisturbanceGroupScenarioID";
            this.lblDisturbanceGroupScenarioID.TabIndex = 11;
            this.lblDisturbanceGroupScenarioID.Text = "DisturbanceGroupScenarioID";
            // 
            // lblEfficiency
            // 
            this.lblEfficiency.Location = new System.Drawing.Point(10, 373);
            this.lblEfficiency.Name = "lblEfficiency";
            this.lblEfficiency.TabIndex = 12;
            this.lblEfficiency.Text = "Efficiency";
            // 
            // editClassiferSetName
            // 
            this.editClassiferSetName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.ClassiferSetName"));
            this.editClassiferSetName.Location = new System.Drawing.Point(120, 76);
            this.editClassiferSetName.Name = "editClassiferSetName";
            this.editClassiferSetName.TabIndex = 13;
            this.editClassiferSetName.Text = "";
            // 
            // editClassifierSetID
            // 
            this.editClassifierSetID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.ClassifierSetID"));
            this.editClassifierSetID.Location = new System.Drawing.Point(120, 109);
            this.editClassifierSetID.Name = "editClassifierSetID";
            this.editClassifierSetID.TabIndex = 14;
            this.editClassifierSetID.Text = "";
            // 
            // editCriteriaID
            // 
            this.editCriteriaID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.CriteriaID"));
            this.editCriteriaID.Location = new System.Drawing.Point(120, 142);
            this.editCriteriaID.Name = "editCriteriaID";
            this.editCriteriaID.TabIndex = 15;
            this.editCriteriaID.Text = "";
            // 
            // editDistArea
            // 
            this.editDistArea.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.DistArea"));
            this.editDistArea.Location = new System.Drawing.Point(120, 175);
            this.editDistArea.Name = "editDistArea";
            this.editDistArea.TabIndex = 16;
            this.editDistArea.Text = "";
            // 
            // editDistFormat
            // 
            this.editDistFormat.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.DistFormat"));
            this.editDistFormat.Location = new System.Drawing.Point(120, 208);
            this.editDistFormat.Name = "editDistFormat";
            this.editDistFormat.TabIndex = 17;
            this.editDistFormat.Text = "";
            // 
            // editDistTypeID
            // 
            this.editDistTypeID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.DistTypeID"));
            this.editDistTypeID.Location = new System.Drawing.Point(120, 241);
            this.editDistTypeID.Name = "editDistTypeID";
            this.editDistTypeID.TabIndex = 18;
            this.editDistTypeID.Text = "";
            // 
            // editDistTypeName
            // 
            this.editDistTypeName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.DistTypeName"));
            this.editDistTypeName.Location = new System.Drawing.Point(120, 274);
            this.editDistTypeName.Name = "editDistTypeName";
            this.editDistTypeName.TabIndex = 19;
            this.editDistTypeName.Text = "";
            // 
            // editDisturbanceEventID
            // 
            this.editDisturbanceEventID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.DisturbanceEventID"));
            this.editDisturbanceEventID.Location = new System.Drawing.Point(120, 307);
            this.editDisturbanceEventID.Name = "editDisturbanceEventID";
            this.editDisturbanceEventID.TabIndex = 20;
            this.editDisturbanceEventID.Text = "";
            // 
            // editDisturbanceGroupScenarioID
            // 
            this.editDisturbanceGroupScenarioID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.DisturbanceGroupScenarioID"));
            this.editDisturbanceGroupScenarioID.Location = new System.Drawing.Point(120, 340);
            this.editDisturbanceGroupScenarioID.Name = "editDisturbanceGroupScenarioID";
            this.editDisturbanceGroupScenarioID.TabIndex = 21;
            this.editDisturbanceGroupScenarioID.Text = "";
            // 
            // editEfficiency
            // 
            this.editEfficiency.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.Efficiency"));
            this.editEfficiency.Location = new System.Drawing.Point(120, 373);
            this.editEfficiency.Name = "editEfficiency";
            this.editEfficiency.TabIndex = 22;
            this.editEfficiency.Text = "";
            // 
            // lblMerchCarbonToDisturb
            // 
            this.lblMerchCarbonToDisturb.Location = new System.Drawing.Point(230, 76);
            this.lblMerchCarbonToDisturb.Name = "lblMerchCarbonToDisturb";
            this.lblMerchCarbonToDisturb.TabIndex = 23;
            this.lblMerchCarbonToDisturb.Text = "MerchCarbonToDisturb";
            // 
            // lblOptionID
            // 
            this.lblOptionID.Location = new System.Drawing.Point(230, 109);
            this.lblOptionID.Name = "lblOptionID";
            this.lblOptionID.TabIndex = 24;
            this.lblOptionID.Text = "OptionID";
            // 
            // lblOverrideStaticTR
            // 
            this.lblOverrideStaticTR.Location = new System.Drawing.Point(230, 142);
            this.lblOverrideStaticTR.Name = "lblOverrideStaticTR";
            this.lblOverrideStaticTR.TabIndex = 25;
            this.lblOverrideStaticTR.Text = "OverrideStaticTR";
            // 
            // lblPropOfRecordToDisturb
            // 
            this.lblPropOfRecordToDisturb.Location = new System.Drawing.Point(230, 175);
            this.lblPropOfRecordToDisturb.Name = "lblPropOfRecordToDisturb";
            this.lblPropOfRecordToDisturb.TabIndex = 26;
            this.lblPropOfRecordToDisturb.Text = "PropOfRecordToDisturb";
            // 
            // lblSortingCondition
            // 
            this.lblSortingCondition.Location = new System.Drawing.Point(230, 208);
            this.lblSortingCondition.Name = "lblSortingCondition";
            this.lblSortingCondition.TabIndex = 27;
            this.lblSortingCondition.Text = "SortingCondition";
            // 
            // lblSPUGroupDescription
            // 
            this.lblSPUGroupDescription.Location = new System.Drawing.Point(230, 241);
            this.lblSPUGroupDescription.Name = "lblSPUGroupDescription";
            this.lblSPUGroupDescription.TabIndex = 28;
            this.lblSPUGroupDescription.Text = "SPUGroupDescription";
            // 
            // lblSPUGroupID
            // 
            this.lblSPUGroupID.Location = new System.Drawing.Point(230, 274);
            this.lblSPUGroupID.Name = "lblSPUGroupID";
            this.lblSPUGroupID.TabIndex = 29;
            this.lblSPUGroupID.Text = "SPUGroupID";
            // 
            // lblSVOID
            // 
            this.lblSVOID.Location = new System.Drawing.Point(230, 307);
            this.lblSVOID.Name = "lblSVOID";
            this.lblSVOID.TabIndex = 30;
            this.lblSVOID.Text = "SVOID";
            // 
            // lblTimeStepFinish
            // 
            this.lblTimeStepFinish.Location = new System.Drawing.Point(230, 340);
            this.lblTimeStepFinish.Name = "lblTimeStepFinish";
            this.lblTimeStepFinish.TabIndex = 31;
            this.lblTimeStepFinish.Text = "TimeStepFinish";
            // 
            // lblTimeStepStart
            // 
            this.lblTimeStepStart.Location = new System.Drawing.Point(230, 373);
            this.lblTimeStepStart.Name = "lblTimeStepStart";
            this.lblTimeStepStart.TabIndex = 32;
            this.lblTimeStepStart.Text = "TimeStepStart";
            // 
            // editMerchCarbonToDisturb
            // 
            this.editMerchCarbonToDisturb.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.MerchCarbonToDisturb"));
            this.editMerchCarbonToDisturb.Location = new System.Drawing.Point(340, 76);
            this.editMerchCarbonToDisturb.Name = "editMerchCarbonToDisturb";
            this.editMerchCarbonToDisturb.TabIndex = 33;
            this.editMerchCarbonToDisturb.Text = "";
            // 
            // editOptionID
            // 
            this.editOptionID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.OptionID"));
            this.editOptionID.Location = new System.Drawing.Point(340, 109);
            this.editOptionID.Name = "editOptionID";
            this.editOptionID.TabIndex = 34;
            this.editOptionID.Text = "";
            // 
            // editOverrideStaticTR
            // 
            this.editOverrideStaticTR.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.OverrideStaticTR"));
            this.editOverrideStaticTR.Location = new System.Drawing.Point(340, 142);
            this.editOverrideStaticTR.Name = "editOverrideStaticTR";
            this.editOverrideStaticTR.Size = new System.Drawing.Size(100, 24);
            this.editOverrideStaticTR.TabIndex = 35;
            // 
            // editPropOfRecordToDisturb
            // 
            this.editPropOfRecordToDisturb.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.PropOfRecordToDisturb"));
            this.editPropOfRecordToDisturb.Location = new System.Drawing.Point(340, 175);
            this.editPropOfRecordToDisturb.Name = "editPropOfRecordToDisturb";
            this.editPropOfRecordToDisturb.TabIndex = 36;
            this.editPropOfRecordToDisturb.Text = "";
            // 
            // editSortingCondition
            // 
            this.editSortingCondition.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.SortingCondition"));
            this.editSortingCondition.Location = new System.Drawing.Point(340, 208);
            this.editSortingCondition.Name = "editSortingCondition";
            this.editSortingCondition.TabIndex = 37;
            this.editSortingCondition.Text = "";
            // 
            // editSPUGroupDescription
            // 
            this.editSPUGroupDescription.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.SPUGroupDescription"));
            this.editSPUGroupDescription.Location = new System.Drawing.Point(340, 241);
            this.editSPUGroupDescription.Name = "editSPUGroupDescription";
            this.editSPUGroupDescription.TabIndex = 38;
            this.editSPUGroupDescription.Text = "";
            // 
            // editSPUGroupID
            // 
            this.editSPUGroupID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.SPUGroupID"));
            this.editSPUGroupID.Location = new System.Drawing.Point(340, 274);
            this.editSPUGroupID.Name = "editSPUGroupID";
            this.editSPUGroupID.TabIndex = 39;
            this.editSPUGroupID.Text = "";
            // 
            // editSVOID
            // 
            this.editSVOID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.SVOID"));
            this.editSVOID.Location = new System.Drawing.Point(340, 307);
            this.editSVOID.Name = "editSVOID";
            this.editSVOID.TabIndex = 40;
            this.editSVOID.Text = "";
            // 
            // editTimeStepFinish
            // 
            this.editTimeStepFinish.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.TimeStepFinish"));
            this.editTimeStepFinish.Location = new System.Drawing.Point(340, 340);
            this.editTimeStepFinish.Name = "editTimeStepFinish";
            this.editTimeStepFinish.TabIndex = 41;
            this.editTimeStepFinish.Text = "";
            // 
            // editTimeStepStart
            // 
            this.editTimeStepStart.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin.TimeStepStart"));
            this.editTimeStepStart.Location = new System.Drawing.Point(340, 373);
            this.editTimeStepStart.Name = "editTimeStepStart";
            this.editTimeStepStart.TabIndex = 42;
            this.editTimeStepStart.Text = "";
            // 
            // btnNavFirst
            // 
            this.btnNavFirst.Location = new System.Drawing.Point(195, 406);
            this.btnNavFirst.Name = "btnNavFirst";
            this.btnNavFirst.Size = new System.Drawing.Size(40, 23);
            this.btnNavFirst.TabIndex = 43;
            this.btnNavFirst.Text = "<<";
            this.btnNavFirst.Click += new System.EventHandler(this.btnNavFirst_Click);
            // 
            // btnNavPrev
            // 
            this.btnNavPrev.Location = new System.Drawing.Point(235, 406);
            this.btnNavPrev.Name = "btnNavPrev";
            this.btnNavPrev.Size = new System.Drawing.Size(35, 23);
            this.btnNavPrev.TabIndex = 44;
            this.btnNavPrev.Text = "<";
            this.btnNavPrev.Click += new System.EventHandler(this.btnNavPrev_Click);
            // 
            // lblNavLocation
            // 
            this.lblNavLocation.BackColor = System.Drawing.Color.White;
            this.lblNavLocation.Location = new System.Drawing.Point(270, 406);
            this.lblNavLocation.Name = "lblNavLocation";
            this.lblNavLocation.Size = new System.Drawing.Size(95, 23);
            this.lblNavLocation.TabIndex = 45;
            this.lblNavLocation.Text = "No Records";
            this.lblNavLocation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnNavNext
            // 
            this.btnNavNext.Location = new System.Drawing.Point(365, 406);
            this.btnNavNext.Name = "btnNavNext";
            this.btnNavNext.Size = new System.Drawing.Size(35, 23);
            this.btnNavNext.TabIndex = 46;
            this.btnNavNext.Text = ">";
            this.btnNavNext.Click += new System.EventHandler(this.btnNavNext_Click);
            // 
            // btnLast
            // 
            this.btnLast.Location = new System.Drawing.Point(400, 406);
            this.btnLast.Name = "btnLast";
            this.btnLast.Size = new System.Drawing.Size(40, 23);
            this.btnLast.TabIndex = 47;
            this.btnLast.Text = ">>";
            this.btnLast.Click += new System.EventHandler(this.btnLast_Click);
            // 
            // btnAdd
            // 
            this.btnAdd.Location = new System.Drawing.Point(195, 439);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.TabIndex = 48;
            this.btnAdd.Text = "&Add";
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.Location = new System.Drawing.Point(280, 439);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.TabIndex = 49;
            this.btnDelete.Text = "&Delete";
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(365, 439);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.TabIndex = 50;
            this.btnCancel.Text = "&Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // QryDisturbanceEventJoinForm
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(456, 487);
            this.Controls.Add(this.btnLoad);
            this.Controls.Add(this.btnUpdate);
            this.Controls.Add(this.btnCancelAll);
            this.Controls.Add(this.lblClassiferSetName);
            this.Controls.Add(this.lblClassifierSetID);
            this.Controls.Add(this.lblCriteriaID);
            this.Controls.Add(this.lblDistArea);
            this.Controls.Add(this.lblDistFormat);
            this.Controls.Add(this.lblDistTypeID);
            this.Controls.Add(this.lblDistTypeName);
            this.Controls.Add(this.lblDisturbanceEventID);
            this.Controls.Add(this.lblDisturbanceGroupScenarioID);
            this.Controls.Add(this.lblEfficiency);
            this.Controls.Add(this.editClassiferSetName);
            this.Controls.Add(this.editClassifierSetID);
            this.Controls.Add(this.editCriteriaID);
            this.Controls.Add(this.editDistArea);
            this.Controls.Add(this.editDistFormat);
            this.Controls.Add(this.editDistTypeID);
            this.Controls.Add(this.editDistTypeName);
            this.Controls.Add(this.editDisturbanceEventID);
            this.Controls.Add(this.editDisturbanceGroupScenarioID);
            this.Controls.Add(this.editEfficiency);
            this.Controls.Add(this.lblMerchCarbonToDisturb);
            this.Controls.Add(this.lblOptionID);
            this.Controls.Add(this.lblOverrideStaticTR);
            this.Controls.Add(this.lblPropOfRecordToDisturb);
            this.Controls.Add(this.lblSortingCondition);
            this.Controls.Add(this.lblSPUGroupDescription);
            this.Controls.Add(this.lblSPUGroupID);
            this.Controls.Add(this.lblSVOID);
            this.Controls.Add(this.lblTimeStepFinish);
            this.Controls.Add(this.lblTimeStepStart);
            this.Controls.Add(this.editMerchCarbonToDisturb);
            this.Controls.Add(this.editOptionID);
            this.Controls.Add(this.editOverrideStaticTR);
            this.Controls.Add(this.editPropOfRecordToDisturb);
            this.Controls.Add(this.editSortingCondition);
            this.Controls.Add(this.editSPUGroupDescription);
            this.Controls.Add(this.editSPUGroupID);
            this.Controls.Add(this.editSVOID);
            this.Controls.Add(this.editTimeStepFinish);
            this.Controls.Add(this.editTimeStepStart);
            this.Controls.Add(this.btnNavFirst);
            this.Controls.Add(this.btnNavPrev);
            this.Controls.Add(this.lblNavLocation);
            this.Controls.Add(this.btnNavNext);
            this.Controls.Add(this.btnLast);
            this.Controls.Add(this.btnAdd);
            this.Controls.Add(this.btnDelete);
            this.Controls.Add(this.btnCancel);
            this.Name = "QryDisturbanceEventJoinForm";
            this.Text = "QryDisturbanceEventJoinForm";
            ((System.ComponentModel.ISupportInitialize)(this.objQryDisturbanceEventJoinData)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion
        
        /// <summary>
        /// Constraints are off while rows arrive and are switched back on in finally, which throws
        /// if the loaded rows break a constraint. Errors are reported through Utilities and
        /// rethrown, and the connection is closed either way.
        /// </summary>
        public void FillDataSet(QryDisturbanceEventJoinData dataSet) {try {dataSet.EnforceConstraints = false;
            oleDbConnection1.Open();
            this.oleDbDataAdapter1.Fill(dataSet);}
        		catch (System.Exception exc) {Utilities.ReportError(exc); throw exc;}
        		finally {dataSet.EnforceConstraints = true;
            oleDbConnection1.Close();}}
        
        /// <summary>
        /// A null argument means there is nothing to send; the connection is still closed in
        /// finally.
        /// </summary>
        public void UpdateDataSource(QryDisturbanceEventJoinData ChangedRows) {try {if (ChangedRows != null) {oleDbConnection1.Open();
                this.oleDbDataAdapter1.Update(ChangedRows);}}
        		catch (System.Exception exc) {Utilities.ReportError(exc); throw exc;}
        		finally {oleDbConnection1.Close();}}
        
        /// <summary>
        /// Filling a temporary dataset first means a failed fill leaves the bound data untouched;
        /// only after a successful fill is the bound dataset cleared and the new rows merged in, so
        /// the bindings keep the same dataset object.
        /// </summary>
        public void LoadDataSet() {QryDisturbanceEventJoinData objDataSetTemp = new QryDisturbanceEventJoinData();
        		try {this.FillDataSet(objDataSetTemp);}
        		catch (System.Exception exc) {Utilities.ReportError(exc); throw exc;}
        		try {objQryDisturbanceEventJoinData.Clear();
            objQryDisturbanceEventJoinData.Merge(objDataSetTemp);}
        		catch (System.Exception exc) {Utilities.ReportError(exc); throw exc;}}
        
        public void UpdateDataSet() {QryDisturbanceEventJoinData objDataSetChanges = new QryDisturbanceEventJoinData();
            // Pushes an edit still open in the controls into the row; without this, GetChanges
            // would miss it.
            this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].EndCurrentEdit();
            // GetChanges returns null when no row is added, changed or deleted, and that case
            // skips the save.
            objDataSetChanges = (QryDisturbanceEventJoinData)objQryDisturbanceEventJoinData.GetChanges();
            if (objDataSetChanges != null) {try {this.UpdateDataSource(objDataSetChanges);
                // Merging the sent rows back brings in values the adapter set during Update, and
                // AcceptChanges then marks all rows unchanged so the next save does not send them
                // again.
                objQryDisturbanceEventJoinData.Merge(objDataSetChanges);
                objQryDisturbanceEventJoinData.AcceptChanges();}
        		catch (System.Exception exc) {Utilities.ReportError(exc); throw exc;}}}
        /// <summary>
        /// Reverts every row to its state at the last load or accepted save: added rows are dropped
        /// and deleted rows come back.
        /// </summary>
        private void btnCancelAll_Click(object sender, System.EventArgs e) { objQryDisturbanceEventJoinData.RejectChanges();}
        
        /// <summary>
        /// Position is zero-based, so with 5 rows and the third shown the label reads "3 of  5";
        /// with no rows Position is -1 and the label reads "0 of  0".
        /// </summary>
        private void objQryDisturbanceEventJoinData_PositionChanged() {lblNavLocation.Text = (this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].Position + 1).ToString() + " of  " + this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].Count.ToString();}
        
        /// <summary>
        /// Each navigation button sets the manager position and then refreshes the label by calling
        /// this method directly, because no handler is attached to the manager's own position
        /// event.
        /// </summary>
        private void btnNavNext_Click(object sender, System.EventArgs e) { this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].Position = this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].Position + 1; objQryDisturbanceEventJoinData_PositionChanged();}
        private void btnNavPrev_Click(object sender, System.EventArgs e) { this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].Position = this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].Position - 1; objQryDisturbanceEventJoinData_PositionChanged();}
        /// <summary>
        /// With 5 rows this sets Position to 4, which the label shows as "5 of  5".
        /// </summary>
        private void btnLast_Click(object sender, System.EventArgs e) { this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].Position = objQryDisturbanceEventJoinData.Tables["qryDisturbanceEventJoin"].Rows.Count - 1; objQryDisturbanceEventJoinData_PositionChanged();}
        private void btnNavFirst_Click(object sender, System.EventArgs e) { this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].Position = 0; objQryDisturbanceEventJoinData_PositionChanged();}
        /// <summary>
        /// Load and Update failures are shown in a message box instead of propagating, and the
        /// label is refreshed whether or not the call succeeded.
        /// </summary>
        private void btnLoad_Click(object sender, System.EventArgs e) { try { LoadDataSet();} 
                catch (System.Exception exc) {Utilities.ReportError(exc); System.Windows.Forms.MessageBox.Show(exc.Message);} 
                objQryDisturbanceEventJoinData_PositionChanged();}
        private void btnUpdate_Click(object sender, System.EventArgs e) {try { UpdateDataSet();} 
                catch (System.Exception exc) {Utilities.ReportError(exc); System.Windows.Forms.MessageBox.Show(exc.Message);} 
                objQryDisturbanceEventJoinData_PositionChanged();}
        /// <summary>
        /// Ending the current edit first commits the shown row before AddNew starts a blank one,
        /// which becomes the current position.
        /// </summary>
        private void btnAdd_Click(object sender, System.EventArgs e) {try { this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].EndCurrentEdit();
            	this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].AddNew();}
            	catch (System.Exception exc) {Utilities.ReportError(exc); System.Windows.Forms.MessageBox.Show(exc.Message);}
            	objQryDisturbanceEventJoinData_PositionChanged();}
        private void btnDelete_Click(object sender, System.EventArgs e) { 
            // The Count check skips deletion when the list is empty; RemoveAt deletes the current
            // row from the dataset view, and the database is not touched here.
            if (this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].Count > 0) { this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].RemoveAt(this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].Position); objQryDisturbanceEventJoinData_PositionChanged();}
        }
        private void btnCancel_Click(object sender, System.EventArgs e) { 
            // Discards unsaved edits to the shown row; if that row came from AddNew and was never
            // ended, it is removed.
            this.BindingContext[objQryDisturbanceEventJoinData, "qryDisturbanceEventJoin"].CancelCurrentEdit();
            objQryDisturbanceEventJoinData_PositionChanged();
        }public QryDisturbanceEventJoinForm() {System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;			
        		//
        		// Required for Windows Form Designer support
        		//
        		InitializeComponent();		
        		// Runs after InitializeComponent because the connection object is only created
        		// there; the thread's UI culture is set from Global.StringUtilities.ci before the
        		// controls are built.
        		Utilities.ConnectToGlobalInputDb(oleDbConnection1);
        	}
        	public QryDisturbanceEventJoinData DataSet {get {return this.objQryDisturbanceEventJoinData;} }
        	/// <summary>
        	/// Both static properties go through GetInstance, so reading either one can create the
        	/// form and load or reload its data.
        	/// </summary>
        	public static System.Data.OleDb.OleDbConnection Connection { get { return GetInstance.oleDbConnection1; } }
        	public static QryDisturbanceEventJoinData.qryDisturbanceEventJoinDataTable Table { get { return GetInstance.DataSet.qryDisturbanceEventJoin; } } 
        	
        	//  Singleton support 
        	private static QryDisturbanceEventJoinForm theForm;
        	/// <summary>
        	/// On later calls, Utilities.ConnectionChangedRequiresReload decides whether the shared
        	/// form must reload its data for a changed connection.
        	/// </summary>
        	public static QryDisturbanceEventJoinForm GetInstance
        	{ get {if (theForm == null) { theForm = new QryDisturbanceEventJoinForm();
        		 	theForm.LoadDataSet();}
        		 // Need to check if input db connection changed.  
        		 // Dataset may have to be reloaded from new db.
        		 else if (Utilities.ConnectionChangedRequiresReload(theForm.oleDbConnection1, 
        		 	theForm.oleDbDataAdapter1, null)) { theForm.LoadDataSet(); }
        		return theForm; }}
			/// <summary>
			/// Only clears the static reference; the next GetInstance call builds a new form and
			/// loads its data again.
			/// </summary>
			public static void DisposeFrm() {if (theForm != null) { theForm = null; }}
    }
}
