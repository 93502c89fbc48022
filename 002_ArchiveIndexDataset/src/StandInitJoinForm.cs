/*
 * A Windows Forms editor for the rows of qryStandInitializationJoin in a Jet database, shown one
 * record at a time. The data adapter fills the typed dataset objStandInitializationJoinData, and
 * each text box is bound to one of its columns through the form's BindingContext. The navigation
 * buttons move the binding position and then refresh the "n of m" label. Edits stay in the dataset
 * until Update sends only the changed rows through the adapter and then merges and accepts them.
 * No rows appear until Load is clicked.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace ArchiveIndexDataset
{
    /// <summary>
    /// Form for stand_init_join
    /// </summary>
    public class StandInitJoinForm : System.Windows.Forms.Form
	{
	    #region Private Members
		
		private System.Data.OleDb.OleDbCommand oleDbSelectCommand1;
		private System.Data.OleDb.OleDbCommand oleDbInsertCommand1;
		/// <summary>
		/// The select and insert commands both use this connection, whose Jet file path is fixed in
		/// InitializeComponent.
		/// </summary>
		public System.Data.OleDb.OleDbConnection oleDbConnection1;
		private System.Data.OleDb.OleDbDataAdapter oleDbDataAdapter1;
		/// <summary>
		/// Every binding, navigation and update step reads this one object. LoadDataSet replaces
		/// its contents rather than the object, so the bindings stay attached.
		/// </summary>
		public StandInitJoinData objStandInitializationJoinData;

		// Toolbar
		private Button btnLoad;
		private Button btnUpdate;
		private Button btnCancelAll;

		// Labels
		private Label lblAuthor;
		private Label lblClientID;
		private Label lblClientName;
		private Label lblCompletedAt;
		private Label lblDescription;
		private Label lblInputDB;
		private Label lblInputDBID;
		private TextBox editAuthor;
		private TextBox editClientID;
		private TextBox editClientName;
		private TextBox editCompletedAt;
		private TextBox editDescription;
		private TextBox editInputDB;
		private TextBox editInputDBID;
		private Label lblInputStandInitializationID;
		private Label lblMakelistExecutable;
		private Label lblMakelistVersionID;
		private Label lblName;
		private Label lblStandInitializationID;
		private Label lblStartedAt;
		private Label lblStatus;
		private TextBox editInputStandInitializationID;
		private TextBox editMakelistExecutable;
		private TextBox editMakelistVersionID;
		private TextBox editName;
		private TextBox editStandInitializationID;
		private TextBox editStartedAt;
		private TextBox editStatus;

		// Navigation Buttons
		private Button btnNavFirst;
		private Button btnNavPrev;
		private Label lblNavLocation;
		private Button btnNavNext;
		private Button btnLast;

		// Form buttons
		private Button btnAdd;
		private Button btnDelete;
		private Button btnCancel;

		private System.ComponentModel.Container components;
		#endregion

		#region Class Constructor 

		/// <summary>
		/// Create a new StandInitJoinForm instance
		/// </summary>
		public StandInitJoinForm()
		{
			// Set Locale to avoid Turkish I bug
			System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;
			// The culture is set first so that the controls and bindings are built under it.
			InitializeComponent();
		}
		#endregion

		#region Dispose
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if( components != null )
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}
		#endregion

		#region InitializeComponent
		// NOTE: The following procedure is required by the Windows Form Designer
		// It can be modified using the Windows Form Designer.  
		// Do not modify it using the code editor.
		private void InitializeComponent()
        {
            this.oleDbSelectCommand1 = new System.Data.OleDb.OleDbCommand();
            this.oleDbInsertCommand1 = new System.Data.OleDb.OleDbCommand();
            this.oleDbConnection1 = new System.Data.OleDb.OleDbConnection();
            this.oleDbDataAdapter1 = new System.Data.OleDb.OleDbDataAdapter();
            this.objStandInitializationJoinData = new ArchiveIndexDataset.StandInitJoinData();
            this.btnLoad = new System.Windows.Forms.Button();
            this.btnUpdate = new System.Windows.Forms.Button();
            this.btnCancelAll = new System.Windows.Forms.Button();
            this.lblAuthor = new System.Windows.Forms.Label();
            this.lblClientID = new System.Windows.Forms.Label();
            this.lblClientName = new System.Windows.Forms.Label();
            this.lblCompletedAt = new System.Windows.Forms.Label();
            this.lblDescription = new System.Windows.Forms.Label();
            this.lblInputDB = new System.Windows.Forms.Label();
            this.lblInputDBID = new System.Windows.Forms.Label();
            this.editAuthor = new System.Windows.Forms.TextBox();
            this.editClientID = new System.Windows.Forms.TextBox();
            this.editClientName = new System.Windows.Forms.TextBox();
            this.editCompletedAt = new System.Windows.Forms.TextBox();
            this.editDescription = new System.Windows.Forms.TextBox();
            this.editInputDB = new System.Windows.Forms.TextBox();
            this.editInputDBID = new System.Windows.Forms.TextBox();
            this.lblInputStandInitializationID = new System.Windows.Forms.Label();
            this.lblMakelistExecutable = new System.Windows.Forms.Label();
            this.lblMakelistVersionID = new System.Windows.Forms.Label();
            this.lblName = new System.Windows.Forms.Label();
            this.lblStandInitializationID = new System.Windows.Forms.Label();
            this.lblStartedAt = new System.Windows.Forms.Label();
            this.lblStatus = new System.Windows.Forms.Label();
            this.editInputStandInitializationID = new System.Windows.Forms.TextBox();
            this.editMakelistExecutable = new System.Windows.Forms.TextBox();
            this.editMakelistVersionID = new System.Windows.Forms.TextBox();
            this.editName = new System.Windows.Forms.TextBox();
            this.editStandInitializationID = new System.Windows.Forms.TextBox();
            this.editStartedAt = new System.Windows.Forms.TextBox();
            this.editStatus = new System.Windows.Forms.TextBox();
            this.btnNavFirst = new System.Windows.Forms.Button();
            this.btnNavPrev = new System.Windows.Forms.Button();
            this.lblNavLocation = new System.Windows.Forms.Label();
            this.btnNavNext = new System.Windows.Forms.Button();
            this.btnLast = new System.Windows.Forms.Button();
            this.btnAdd = new System.Windows.Forms.Button();
            this.btnDelete = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.objStandInitializationJoinData)).BeginInit();
            this.SuspendLayout();
            // 
            // oleDbSelectCommand1
            // 
            this.oleDbSelectCommand1.CommandText = "SELECT Author, ClientID, ClientName, CompletedAt, Description, InputDB, InputDBID" +
                ", InputStandInitializationID, MakelistExecutable, MakelistVersionID, Name, StandI" +
                "nitializationID, StartedAt, Status FROM qryStandInitializationJoin";
            this.oleDbSelectCommand1.Connection = this.oleDbConnection1;
            // 
            // oleDbInsertCommand1
            // 
            this.oleDbInsertCommand1.CommandText = @"INSERT INTO qryStandInitializationJoin(Author, ClientID, ClientName, CompletedAt, Description, InputDB, InputDBID, InputStandInitializationID, MakelistExecutable, MakelistVersionID, Name, StandInitializationID, StartedAt, Status) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)";
            this.oleDbInsertCommand1.Connection = this.oleDbConnection1;
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Author", System.Data.OleDb.OleDbType.VarWChar, 50, "Author"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("ClientID", System.Data.OleDb.OleDbType.Integer, 0, "ClientID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("ClientName", System.Data.OleDb.OleDbType.VarWChar, 50, "ClientName"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CompletedAt", System.Data.OleDb.OleDbType.Date, 0, "CompletedAt"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Description", System.Data.OleDb.OleDbType.VarWChar, 0, "Description"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("InputDB", System.Data.OleDb.OleDbType.VarWChar, 255, "InputDB"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("InputDBID", System.Data.OleDb.OleDbType.Integer, 0, "InputDBID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("InputStandInitializationID", System.Data.OleDb.OleDbType.Integer, 0, "InputStandInitializationID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("MakelistExecutable", System.Data.OleDb.OleDbType.VarWChar, 255, "MakelistExecutable"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("MakelistVersionID", System.Data.OleDb.OleDbType.Integer, 0, "MakelistVersionID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Name", System.Data.OleDb.OleDbType.VarWChar, 255, "Name"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("StandInitializationID", System.Data.OleDb.OleDbType.Integer, 0, "StandInitializationID"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("StartedAt", System.Data.OleDb.OleDbType.Date, 0, "StartedAt"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Status", System.Data.OleDb.OleDbType.Integer, 0, "Status"));
            // 
            // oleDbConnection1
            // 
            this.oleDbConnection1.ConnectionString = @"Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Data Source=""C:\cvs_trunk\dev\Unified\DB\ArchiveIndex_Beta_Install.mdb"";Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet.OLEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;persist security info=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False";
            // 
            // oleDbDataAdapter1
            // 
            this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
            this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
            this.oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
                                                                                                         new System.Data.Common.DataTableMapping("Table", "qryStandInitializationJoin", new System.Data.Common.DataColumnMapping[] {
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("Author", "Author"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("ClientID", "ClientID"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("ClientName", "ClientName"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("CompletedAt", "CompletedAt"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("Description", "Description"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("InputDB", "InputDB"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("InputDBID", "InputDBID"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("InputStandInitializationID", "InputStandInitializationID"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("MakelistExecutable", "MakelistExecutable"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("MakelistVersionID", "MakelistVersionID"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("Name", "Name"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("StandInitializationID", "StandInitializationID"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("StartedAt", "StartedAt"),
                                                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("Status", "Status")})});
            // 
            // objStandInitializationJoinData
            // 
            this.objStandInitializationJoinData.DataSetName = "StandInitJoinData";
            this.objStandInitializationJoinData.Locale = new System.Globalization.CultureInfo("en-US");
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
            // lblAuthor
            // 
            this.lblAuthor.Location = new System.Drawing.Point(10, 76);
            this.lblAuthor.Name = "lblAuthor";
            this.lblAuthor.TabIndex = 3;
            this.lblAuthor.Text = "Author";
            // 
            // lblClientID
            // 
            this.lblClientID.Location = new System.Drawing.Point(10, 109);
            this.lblClientID.Name = "lblClientID";
            this.lblClientID.TabIndex = 4;
            this.lblClientID.Text = "ClientID";
            // 
            // lblClientName
            // 
            this.lblClientName.Location = new System.Drawing.Point(10, 142);
            this.lblClientName.Name = "lblClientName";
            this.lblClientName.TabIndex = 5;
            this.lblClientName.Text = "ClientName";
            // 
            // lblCompletedAt
            // 
            this.lblCompletedAt.Location = new System.Drawing.Point(10, 175);
            this.lblCompletedAt.Name = "lblCompletedAt";
            this.lblCompletedAt.TabIndex = 6;
            this.lblCompletedAt.Text = "CompletedAt";
            // 
            // lblDescription
            // 
            this.lblDescription.Location = new System.Drawing.Point(10, 208);
            this.lblDescription.Name = "lblDescription";
            this.lblDescription.TabIndex = 7;
            this.lblDescription.Text = "Description";
            // 
            // lblInputDB
            // 
            this.lblInputDB.Location = new System.Drawing.Point(10, 241);
            this.lblInputDB.Name = "lblInputDB";
            this.lblInputDB.TabIndex = 8;
            this.lblInputDB.Text = "InputDB";
            // 
            // lblInputDBID
            // 
            this.lblInputDBID.Location = new System.Drawing.Point(10, 274);
            this.lblInputDBID.Name = "lblInputDBID";
            this.lblInputDBID.TabIndex = 9;
            this.lblInputDBID.Text = "InputDBID";
            // 
            // editAuthor
            // 
            this.editAuthor.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.Author"));
            this.editAuthor.Location = new System.Drawing.Point(120, 76);
            this.editAuthor.Name = "editAuthor";
            this.editAuthor.TabIndex = 10;
            this.editAuthor.Text = "";
            // 
            // editClientID
            // 
            this.editClientID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.ClientID"));
            this.editClientID.Location = new System.Drawing.Point(120, 109);
            this.editClientID.Name = "editClientID";
            this.editClientID.TabIndex = 11;
            this.editClientID.Text = "";
            // 
            // editClientName
            // 
            this.editClientName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.ClientName"));
            this.editClientName.Location = new System.Drawing.Point(120, 142);
            this.editClientName.Name = "editClientName";
            this.editClientName.TabIndex = 12;
            this.editClientName.Text = "";
            // 
            // editCompletedAt
            // 
            this.editCompletedAt.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.CompletedAt"));
            this.editCompletedAt.Location = new System.Drawing.Point(120, 175);
            this.editCompletedAt.Name = "editCompletedAt";
            this.editCompletedAt.TabIndex = 13;
            this.editCompletedAt.Text = "";
            // 
            // editDescription
            // 
            this.editDescription.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.Description"));
            this.editDescription.Location = new System.Drawing.Point(120, 208);
            this.editDescription.Name = "editDescription";
            this.editDescription.TabIndex = 14;
            this.editDescription.Text = "";
            // 
            // editInputDB
            // 
            this.editInputDB.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.InputDB"));
            this.editInputDB.Location = new System.Drawing.Point(120, 241);
            this.editInputDB.Name = "editInputDB";
            this.editInputDB.TabIndex = 15;
            this.editInputDB.Text = "";
            // 
            // editInputDBID
            // 
            this.editInputDBID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.InputDBID"));
            this.editInputDBID.Location = new System.Drawing.Point(120, 274);
            this.editInputDBID.Name = "editInputDBID";
            this.editInputDBID.TabIndex = 16;
            this.editInputDBID.Text = "";
            // 
            // lblInputStandInitializationID
            // 
            this.lblInputStandInitializationID.Location = new System.Drawing.Point(230, 76);
            this.lblInputStandInitializationID.Name = "lblInputStandInitializationID";
            this.lblInputStandInitializationID.TabIndex = 17;
            this.lblInputStandInitializationID.Text = "InputStandInitializationID";
            // 
            // lblMakelistExecutable
            // 
            this.lblMakelistExecutable.Location = new System.Drawing.Point(230, 109);
            this.lblMakelistExecutable.Name = "lblMakelistExecutable";
            this.lblMakelistExecutable.TabIndex = 18;
            this.lblMakelistExecutable.Text = "MakelistExecutable";
            // 
            // lblMakelistVersionID
            // 
            this.lblMakelistVersionID.Location = new System.Drawing.Point(230, 142);
            this.lblMakelistVersionID.Name = "lblMakelistVersionID";
            this.lblMakelistVersionID.TabIndex = 19;
            this.lblMakelistVersionID.Text = "MakelistVersionID";
            // 
            // lblName
            // 
            this.lblName.Location = new System.Drawing.Point(230, 175);
            this.lblName.Name = "lblName";
            this.lblName.TabIndex = 20;
            this.lblName.Text = "Name";
            // 
            // lblStandInitializationID
            // 
            this.lblStandInitializationID.Location = new System.Drawing.Point(230, 208);
            this.lblStandInitializationID.Name = "lblStandInitializationID";
            this.lblStandInitializationID.TabIndex = 21;
            this.lblStandInitializationID.Text = "StandInitializationID";
            // 
            // lblStartedAt
            // 
            this.lblStartedAt.Location = new System.Drawing.Point(230, 241);
            this.lblStartedAt.Name = "lblStartedAt";
            this.lblStartedAt.TabIndex = 22;
            this.lblStartedAt.Text = "StartedAt";
            // 
            // lblStatus
            // 
            this.lblStatus.Location = new System.Drawing.Point(230, 274);
            this.lblStatus.Name = "lblStatus";
            this.lblStatus.TabIndex = 23;
            this.lblStatus.Text = "Status";
            // 
            // editInputStandInitializationID
            // 
            this.editInputStandInitializationID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.InputStandInitializationID"));
            this.editInputStandInitializationID.Location = new System.Drawing.Point(340, 76);
            this.editInputStandInitializationID.Name = "editInputStandInitializationID";
            this.editInputStandInitializationID.TabIndex = 24;
            this.editInputStandInitializationID.Text = "";
            // 
            // editMakelistExecutable
            // 
            this.editMakelistExecutable.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.MakelistExecutable"));
            this.editMakelistExecutable.Location = new System.Drawing.Point(340, 109);
            this.editMakelistExecutable.Name = "editMakelistExecutable";
            this.editMakelistExecutable.TabIndex = 25;
            this.editMakelistExecutable.Text = "";
            // 
            // editMakelistVersionID
            // 
            this.editMakelistVersionID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.MakelistVersionID"));
            this.editMakelistVersionID.Location = new System.Drawing.Point(340, 142);
            this.editMakelistVersionID.Name = "editMakelistVersionID";
            this.editMakelistVersionID.TabIndex = 26;
            this.editMakelistVersionID.Text = "";
            // 
            // editName
            // 
            this.editName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.Name"));
            this.editName.Location = new System.Drawing.Point(340, 175);
            this.editName.Name = "editName";
            this.editName.TabIndex = 27;
            this.editName.Text = "";
            // 
            // editStandInitializationID
            // 
            this.editStandInitializationID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.StandInitializationID"));
            this.editStandInitializationID.Location = new System.Drawing.Point(340, 208);
            this.editStandInitializationID.Name = "editStandInitializationID";
            this.editStandInitializationID.TabIndex = 28;
            this.editStandInitializationID.Text = "";
            // 
            // editStartedAt
            // 
            this.editStartedAt.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.StartedAt"));
            this.editStartedAt.Location = new System.Drawing.Point(340, 241);
            this.editStartedAt.Name = "editStartedAt";
            this.editStartedAt.TabIndex = 29;
            this.editStartedAt.Text = "";
            // 
            // editStatus
            // 
            this.editStatus.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objStandInitializationJoinData, "qryStandInitializationJoin.Status"));
            this.editStatus.Location = new System.Drawing.Point(340, 274);
            this.editStatus.Name = "editStatus";
            this.editStatus.TabIndex = 30;
            this.editStatus.Text = "";
            // 
            // btnNavFirst
            // 
            this.btnNavFirst.Location = new System.Drawing.Point(195, 307);
            this.btnNavFirst.Name = "btnNavFirst";
            this.btnNavFirst.Size = new System.Drawing.Size(40, 23);
            this.btnNavFirst.TabIndex = 31;
            this.btnNavFirst.Text = "<<";
            this.btnNavFirst.Click += new System.EventHandler(this.btnNavFirst_Click);
            // 
            // btnNavPrev
            // 
            this.btnNavPrev.Location = new System.Drawing.Point(235, 307);
            this.btnNavPrev.Name = "btnNavPrev";
            this.btnNavPrev.Size = new System.Drawing.Size(35, 23);
            this.btnNavPrev.TabIndex = 32;
            this.btnNavPrev.Text = "<";
            this.btnNavPrev.Click += new System.EventHandler(this.btnNavPrev_Click);
            // 
            // lblNavLocation
            // 
            this.lblNavLocation.BackColor = System.Drawing.Color.White;
            this.lblNavLocation.Location = new System.Drawing.Point(270, 307);
            this.lblNavLocation.Name = "lblNavLocation";
            this.lblNavLocation.Size = new System.Drawing.Size(95, 23);
            this.lblNavLocation.TabIndex = 33;
            this.lblNavLocation.Text = "No Records";
            this.lblNavLocation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnNavNext
            // 
            this.btnNavNext.Location = new System.Drawing.Point(365, 307);
            this.btnNavNext.Name = "btnNavNext";
            this.btnNavNext.Size = new System.Drawing.Size(35, 23);
            this.btnNavNext.TabIndex = 34;
            this.btnNavNext.Text = ">";
            this.btnNavNext.Click += new System.EventHandler(this.btnNavNext_Click);
            // 
            // btnLast
            // 
            this.btnLast.Location = new System.Drawing.Point(400, 307);
            this.btnLast.Name = "btnLast";
            this.btnLast.Size = new System.Drawing.Size(40, 23);
            this.btnLast.TabIndex = 35;
            this.btnLast.Text = ">>";
            this.btnLast.Click += new System.EventHandler(this.btnLast_Click);
            // 
            // btnAdd
            // 
            this.btnAdd.Location = new System.Drawing.Point(195, 340);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.TabIndex = 36;
            this.btnAdd.Text = "&Add";
            this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // btnDelete
            // 
            this.btnDelete.Location = new System.Drawing.Point(280, 340);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.TabIndex = 37;
            this.btnDelete.Text = "&Delete";
            this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // btnCancel
            // 
            this.btnCancel.Location = new System.Drawing.Point(365, 340);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.TabIndex = 38;
            this.btnCancel.Text = "&Cancel";
            this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // StandInitJoinForm
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(442, 387);
            this.Controls.Add(this.btnLoad);
            this.Controls.Add(this.btnUpdate);
            this.Controls.Add(this.btnCancelAll);
            this.Controls.Add(this.lblAuthor);
            this.Controls.Add(this.lblClientID);
            this.Controls.Add(this.lblClientName);
            this.Controls.Add(this.lblCompletedAt);
            this.Controls.Add(this.lblDescription);
            this.Controls.Add(this.lblInputDB);
            this.Controls.Add(this.lblInputDBID);
            this.Controls.Add(this.editAuthor);
            this.Controls.Add(this.editClientID);
            this.Controls.Add(this.editClientName);
            this.Controls.Add(this.editCompletedAt);
            this.Controls.Add(this.editDescription);
            this.Controls.Add(this.editInputDB);
            this.Controls.Add(this.editInputDBID);
            this.Controls.Add(this.lblInputStandInitializationID);
            this.Controls.Add(this.lblMakelistExecutable);
            this.Controls.Add(this.lblMakelistVersionID);
            this.Controls.Add(this.lblName);
            this.Controls.Add(this.lblStandInitializationID);
            this.Controls.Add(this.lblStartedAt);
            this.Controls.Add(this.lblStatus);
            this.Controls.Add(this.editInputStandInitializationID);
            this.Controls.Add(this.editMakelistExecutable);
            this.Controls.Add(this.editMakelistVersionID);
            this.Controls.Add(this.editName);
            this.Controls.Add(this.editStandInitializationID);
            this.Controls.Add(this.editStartedAt);
            this.Controls.Add(this.editStatus);
            this.Controls.Add(this.btnNavFirst);
            this.Controls.Add(this.btnNavPrev);
            this.Controls.Add(this.lblNavLocation);
            this.Controls.Add(this.btnNavNext);
            this.Controls.Add(this.btnLast);
            this.Controls.Add(this.btnAdd);
            this.Controls.Add(this.btnDelete);
            this.Controls.Add(this.btnCancel);
            this.Name = "StandInitJoinForm";
            this.Text = "StandInitJoinForm";
            ((System.ComponentModel.ISupportInitialize)(this.objStandInitializationJoinData)).EndInit();
            this.ResumeLayout(false);

        }
		#endregion

		#region Public Methods

		/// <summary>
		/// Public helper method.  Call this to fill the dataset
		/// </summary>
		public void FillDataSet(StandInitJoinData dataSet) 
		{
			// Constraints are off during Fill so that rows are not checked one by one. Turning
			// them back on in finally checks the whole loaded table at once, and that can throw if
			// a row breaks a constraint.
			dataSet.EnforceConstraints = false;

			try
			{
				this.oleDbDataAdapter1.Fill(dataSet);
			}
			catch (Exception exc)
			{
				// The error is reported here and then rethrown, so callers that also report it log
				// the same failure again.
				Utilities.ReportError(exc);
				throw exc;
			}
			finally 
			{
				dataSet.EnforceConstraints = true;
			}
		}

		/// <summary>
		/// Public helper method.  Call this to update the data source
		/// </summary>
		public void UpdateDataSource(StandInitJoinData ChangedRows) 
		{
			try
			{
				// A null argument is skipped quietly. Otherwise Update picks a command for each
				// row according to its RowState.
				if (null != ChangedRows) 
				{ 
					this.oleDbDataAdapter1.Update(ChangedRows);
				}
			}
			catch (Exception exc)
			{
				Utilities.ReportError(exc);
				throw exc;
			}
		}

		/// <summary>
		/// Public helper method.  Call this to re-query the data
		/// </summary>
		public void LoadDataSet()
		{
			// Filling a temporary dataset first means a failed query leaves the bound data and the
			// current view untouched.
			StandInitJoinData TempStandInitJoinData = new StandInitJoinData();
			try
			{
				FillDataSet(TempStandInitJoinData);
			}
			catch(Exception exc)
			{
				Utilities.ReportError(exc);
				throw exc;
			}
			try 
			{
				// Clear followed by Merge keeps the same dataset instance that the text boxes are
				// bound to. Clear also drops any pending edits.
				objStandInitializationJoinData.Clear();
				objStandInitializationJoinData.Merge(TempStandInitJoinData);
			}
			catch(Exception exc)
			{
				Utilities.ReportError(exc);
				throw exc;
			}
		} 
		
		/// <summary>
		/// Public helper method.  Call this to update the data set
		/// </summary>
		public void UpdateDataSet()
		{
			StandInitJoinData objLocalStandInitJoinData = new StandInitJoinData();

			// This commits the value still sitting in the focused text box into its row. Without
			// it, GetChanges would miss that last edit.
			BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].EndCurrentEdit();
			// GetChanges returns null when no row is added, modified or deleted, which skips the
			// update entirely.
			objLocalStandInitJoinData = (StandInitJoinData)objStandInitializationJoinData.GetChanges();
			if(objLocalStandInitJoinData != null)
			{
				try
				{
					UpdateDataSource(objLocalStandInitJoinData);
					// Merging the saved copy back and then calling AcceptChanges marks every row
					// unchanged, so the next Update does not resend them.
					objStandInitializationJoinData.Merge(objLocalStandInitJoinData);
					objStandInitializationJoinData.AcceptChanges();
				}
				catch(Exception exc)
				{
					Utilities.ReportError(exc);
					throw exc;
				}
			}
		}
		#endregion

		#region Public Event Methods

		/// <summary>
		/// Discards all pending changes.
		/// </summary>
		private void btnCancelAll_Click(object sender, System.EventArgs e)
		{
			// This restores every row to its state at the last load or AcceptChanges and removes
			// rows added since then.
			objStandInitializationJoinData.RejectChanges();
		}
		#endregion

		#region Navigation Methods
		private void objStandInitJoinData_PositionChanged() 
		{
			// Position is zero-based, so the first of 5 rows shows as "1 of  5". With no rows,
			// Position is -1 and the label reads "0 of  0".
			this.lblNavLocation.Text = ( ( this.BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].Position + 1).ToString() + " of  " + this.BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].Count.ToString());
		}

		private void btnNavNext_Click(object sender, System.EventArgs e)
		{
			// The currency manager clamps Position to the valid range, so clicking Next on the
			// last row leaves the position unchanged.
			this.BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].Position = this.BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].Position + 1;
			this.objStandInitJoinData_PositionChanged();
		}

		private void btnNavPrev_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].Position = this.BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].Position - 1;
			this.objStandInitJoinData_PositionChanged();
		}
		private void btnLast_Click(object sender, System.EventArgs e)
		{
			// The last index is the table's row count minus one; for 5 rows, Position becomes 4.
			this.BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].Position = this.objStandInitializationJoinData.Tables["qryStandInitializationJoin"].Rows.Count-1;
			this.objStandInitJoinData_PositionChanged();
		}
		private void btnNavFirst_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].Position = 0;
			this.objStandInitJoinData_PositionChanged();
		}

		private void btnLoad_Click(object sender, System.EventArgs e)
		{
			try
			{
				LoadDataSet();
			}
			catch(Exception exc)
			{
				Utilities.ReportError(exc);
				MessageBox.Show(exc.Message);
			}
			// The label is refreshed even when the load failed, so it reflects whatever rows
			// remain.
			this.objStandInitJoinData_PositionChanged();
		}

		private void btnUpdate_Click(object sender, System.EventArgs e)
		{
			try
			{
				UpdateDataSet();
			}
			catch(Exception exc)
			{
				Utilities.ReportError(exc);
				MessageBox.Show(exc.Message);
			}
			this.objStandInitJoinData_PositionChanged();
		}

		private void btnAdd_Click(object sender, System.EventArgs e)
		{	
			try
			{
				// Any pending edit is committed first so that AddNew does not discard it. AddNew
				// then appends a blank row and moves to it.
				BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].EndCurrentEdit();
				BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].AddNew();
			}
			catch(Exception exc)
			{
				Utilities.ReportError(exc);
				MessageBox.Show(exc.Message);
			}
			this.objStandInitJoinData_PositionChanged();
		}

		private void btnDelete_Click(object sender, System.EventArgs e)
		{
			// This guard skips RemoveAt when the list is empty. A removed row that was loaded
			// stays marked Deleted until Update or Cancel All.
			if(BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].Count > 0)
			{
				BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].RemoveAt(BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].Position);
				this.objStandInitJoinData_PositionChanged();
			}
		}

		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			// This undoes only the uncommitted edit of the current row, unlike Cancel All, which
			// reverts the whole dataset.
			BindingContext[objStandInitializationJoinData,"qryStandInitializationJoin"].CancelCurrentEdit();
			this.objStandInitJoinData_PositionChanged();
		}
		#endregion
	}
}
