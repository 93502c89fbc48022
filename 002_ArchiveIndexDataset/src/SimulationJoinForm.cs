/*
 * Shows the rows of the qrySimulationJoin query one record at a time in a form and lets the user
 * page through, add, delete and save them. Every edit control is bound to the qrySimulationJoin
 * table of objSimulationJoinData, and one data adapter moves rows between that data set and the
 * database. Load fills a fresh data set and merges it into the bound one. Update saves only the
 * changed rows and then accepts them locally. Each navigation or edit handler ends by refreshing
 * the "n of m" position label.
 */
namespace ArchiveIndexDataset {
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using System.Data.OleDb;
using System.Xml.Xsl;
using System.Xml.XPath;
using System.Globalization;
using System.Threading;
using Logger;
using Global;
using DbXmlUtilities;

public class SimulationJoinForm : System.Windows.Forms.Form {
	public System.Data.OleDb.OleDbConnection oleDbConnection1;
	private System.Data.OleDb.OleDbDataAdapter oleDbDataAdapter1;
	/// <summary>
	/// All bound controls hold this instance, so reloading clears and merges into it rather than
	/// replacing it.
	/// </summary>
	public SimulationJoinData objSimulationJoinData;
	private Button btnLoad;
	private Button btnUpdate;
	private Button btnCancelAll;
	private Label lblAllSPUsProcessed;
	private Label lblAuthor;
	private Label lblCBMInputFilesPath;
	private Label lblCBMOutputFilesPath;
	private Label lblCbmRunID;
	private Label lblCbmRunName;
	private Label lblCompletedAt;
	private Label lblDescription;
	private Label lblInputDB;
	private Label lblInputSimulationID;
	private CheckBox editAllSPUsProcessed;
	private TextBox editAuthor;
	private TextBox editCBMInputFilesPath;
	private TextBox editCBMOutputFilesPath;
	private TextBox editCbmRunID;
	private TextBox editCbmRunName;
	private TextBox editCompletedAt;
	private TextBox editDescription;
	private TextBox editInputDB;
	private TextBox editInputSimulationID;
	private Label lblIsArchived;
	private Label lblIsInCombinedArchive;
	private Label lblName;
	private Label lblResultsDB;
	private Label lblSimulationID;
	private Label lblStandInitializationID;
	private Label lblStandInitializationName;
	private Label lblStartedAt;
	private Label lblStatus;
	private CheckBox editIsArchived;
	private CheckBox editIsInCombinedArchive;
	private TextBox editName;
	private TextBox editResultsDB;
	private TextBox editSimulationID;
	private TextBox editStandInitializationID;
	private TextBox editStandInitializationName;
	private TextBox editStartedAt;
	private TextBox editStatus;
	private Button btnNavFirst;
	private Button btnNavPrev;
	private Label lblNavLocation;
	private Button btnNavNext;
	private Button btnLast;
	private Button btnAdd;
	private Button btnDelete;
	private Button btnCancel;
	private System.Data.OleDb.OleDbCommand oleDbSelectCommand1;
	private System.Data.OleDb.OleDbCommand oleDbInsertCommand1;

	private System.ComponentModel.Container components = null;

	protected override void Dispose( bool disposing ) {
		if( disposing ) {
			if (components != null) {
				components.Dispose();
			}
		}
		base.Dispose( disposing );
	}
	#region Windows Form Designer generated code
	/// <summary>
	/// Required method for Designer support - do not modify
	/// the contents of this method with the code editor.
	/// </summary>
	private void InitializeComponent() {
			this.oleDbConnection1 = new System.Data.OleDb.OleDbConnection();
			this.oleDbDataAdapter1 = new System.Data.OleDb.OleDbDataAdapter();
			this.objSimulationJoinData = new SimulationJoinData();
			this.btnLoad = new System.Windows.Forms.Button();
			this.btnUpdate = new System.Windows.Forms.Button();
			this.btnCancelAll = new System.Windows.Forms.Button();
			this.lblAllSPUsProcessed = new System.Windows.Forms.Label();
			this.lblAuthor = new System.Windows.Forms.Label();
			this.lblCBMInputFilesPath = new System.Windows.Forms.Label();
			this.lblCBMOutputFilesPath = new System.Windows.Forms.Label();
			this.lblCbmRunID = new System.Windows.Forms.Label();
			this.lblCbmRunName = new System.Windows.Forms.Label();
			this.lblCompletedAt = new System.Windows.Forms.Label();
			this.lblDescription = new System.Windows.Forms.Label();
			this.lblInputDB = new System.Windows.Forms.Label();
			this.lblInputSimulationID = new System.Windows.Forms.Label();
			this.editAllSPUsProcessed = new System.Windows.Forms.CheckBox();
			this.editAuthor = new System.Windows.Forms.TextBox();
			this.editCBMInputFilesPath = new System.Windows.Forms.TextBox();
			this.editCBMOutputFilesPath = new System.Windows.Forms.TextBox();
			this.editCbmRunID = new System.Windows.Forms.TextBox();
			this.editCbmRunName = new System.Windows.Forms.TextBox();
			this.editCompletedAt = new System.Windows.Forms.TextBox();
			this.editDescription = new System.Windows.Forms.TextBox();
			this.editInputDB = new System.Windows.Forms.TextBox();
			this.editInputSimulationID = new System.Windows.Forms.TextBox();
			this.lblIsArchived = new System.Windows.Forms.Label();
			this.lblIsInCombinedArchive = new System.Windows.Forms.Label();
			this.lblName = new System.Windows.Forms.Label();
			this.lblResultsDB = new System.Windows.Forms.Label();
			this.lblSimulationID = new System.Windows.Forms.Label();
			this.lblStandInitializationID = new System.Windows.Forms.Label();
			this.lblStandInitializationName = new System.Windows.Forms.Label();
			this.lblStartedAt = new System.Windows.Forms.Label();
			this.lblStatus = new System.Windows.Forms.Label();
			this.editIsArchived = new System.Windows.Forms.CheckBox();
			this.editIsInCombinedArchive = new System.Windows.Forms.CheckBox();
			this.editName = new System.Windows.Forms.TextBox();
			this.editResultsDB = new System.Windows.Forms.TextBox();
			this.editSimulationID = new System.Windows.Forms.TextBox();
			this.editStandInitializationID = new System.Windows.Forms.TextBox();
			this.editStandInitializationName = new System.Windows.Forms.TextBox();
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
			this.oleDbSelectCommand1 = new System.Data.OleDb.OleDbCommand();
			this.oleDbInsertCommand1 = new System.Data.OleDb.OleDbCommand();
			((System.ComponentModel.ISupportInitialize)(this.objSimulationJoinData)).BeginInit();
			this.SuspendLayout();
			// 
			// oleDbConnection1
			// 
			this.oleDbConnection1.ConnectionString = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database" +
	" Locking Mode=1;Data Source=\"C:\\cvs_trunk\\dev\\Unified\\DB\\ArchiveIndex_Beta_Install.m" +
	"db\";Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=\"Micro" +
	"soft.Jet.OLEDB.4.0\";Jet OLEDB:System database=;Jet OLEDB:SFP=False;persist secu" +
	"rity info=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:Create Syst" +
	"em Database=False;Jet OLEDB:Don\'t Copy Locale on Compact=False;Jet OLEDB:Compact" +
	" Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False";
			// 
			// oleDbDataAdapter1
			// 
			this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
			this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
			this.oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
																										new System.Data.Common.DataTableMapping("Table", "qrySimulationJoin", new System.Data.Common.DataColumnMapping[] {
																																																							  new System.Data.Common.DataColumnMapping("AllSPUsProcessed", "AllSPUsProcessed"),
																																																							  new System.Data.Common.DataColumnMapping("Author", "Author"),
																																																							  new System.Data.Common.DataColumnMapping("CBMInputFilesPath", "CBMInputFilesPath"),
																																																							  new System.Data.Common.DataColumnMapping("CBMOutputFilesPath", "CBMOutputFilesPath"),
																																																							  new System.Data.Common.DataColumnMapping("CBMRunID", "CBMRunID"),
																																																							  new System.Data.Common.DataColumnMapping("CBMRunName", "CBMRunName"),
																																																							  new System.Data.Common.DataColumnMapping("CompletedAt", "CompletedAt"),
																																																							  new System.Data.Common.DataColumnMapping("Description", "Description"),
																																																							  new System.Data.Common.DataColumnMapping("InputDB", "InputDB"),
																																																							  new System.Data.Common.DataColumnMapping("InputSimulationID", "InputSimulationID"),
																																																							  new System.Data.Common.DataColumnMapping("IsArchived", "IsArchived"),
																																																							  new System.Data.Common.DataColumnMapping("IsInCombinedArchive", "IsInCombinedArchive"),
																																																							  new System.Data.Common.DataColumnMapping("Name", "Name"),
																																																							  new System.Data.Common.DataColumnMapping("ResultsDB", "ResultsDB"),
																																																							  new System.Data.Common.DataColumnMapping("SimulationID", "SimulationID"),
																																																							  new System.Data.Common.DataColumnMapping("StandInitializationID", "StandInitializationID"),
																																																							  new System.Data.Common.DataColumnMapping("StandInitializationName", "StandInitializationName"),
																																																							  new System.Data.Common.DataColumnMapping("StartedAt", "StartedAt"),
																																																							  new System.Data.Common.DataColumnMapping("Status", "Status"),
																																																							  new System.Data.Common.DataColumnMapping("ResultsPermArch", "ResultsPermArch"),
																																																							  new System.Data.Common.DataColumnMapping("RulesVersionName", "RulesVersionName")})});
			// 
			// objSimulationJoinData
			// 
			this.objSimulationJoinData.DataSetName = "SimulationJoinData";
			this.objSimulationJoinData.Locale = new System.Globalization.CultureInfo("en-US");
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
			// lblAllSPUsProcessed
			// 
			this.lblAllSPUsProcessed.Location = new System.Drawing.Point(10, 76);
			this.lblAllSPUsProcessed.Name = "lblAllSPUsProcessed";
			this.lblAllSPUsProcessed.TabIndex = 3;
			this.lblAllSPUsProcessed.Text = "AllSPUsProcessed";
			// 
			// lblAuthor
			// 
			this.lblAuthor.Location = new System.Drawing.Point(10, 109);
			this.lblAuthor.Name = "lblAuthor";
			this.lblAuthor.TabIndex = 4;
			this.lblAuthor.Text = "Author";
			// 
			// lblCBMInputFilesPath
			// 
			this.lblCBMInputFilesPath.Location = new System.Drawing.Point(10, 142);
			this.lblCBMInputFilesPath.Name = "lblCBMInputFilesPath";
			this.lblCBMInputFilesPath.TabIndex = 5;
			this.lblCBMInputFilesPath.Text = "CBMInputFilesPath";
			// 
			// lblCBMOutputFilesPath
			// 
			this.lblCBMOutputFilesPath.Location = new System.Drawing.Point(10, 175);
			this.lblCBMOutputFilesPath.Name = "lblCBMOutputFilesPath";
			this.lblCBMOutputFilesPath.TabIndex = 6;
			this.lblCBMOutputFilesPath.Text = "CBMOutputFilesPath";
			// 
			// lblCbmRunID
			// 
			this.lblCbmRunID.Location = new System.Drawing.Point(10, 208);
			this.lblCbmRunID.Name = "lblCbmRunID";
			this.lblCbmRunID.TabIndex = 7;
			this.lblCbmRunID.Text = "CBMRunID";
			// 
			// lblCbmRunName
			// 
			this.lblCbmRunName.Location = new System.Drawing.Point(10, 241);
			this.lblCbmRunName.Name = "lblCbmRunName";
			this.lblCbmRunName.TabIndex = 8;
			this.lblCbmRunName.Text = "CbmRunName";
			// 
			// lblCompletedAt
			// 
			this.lblCompletedAt.Location = new System.Drawing.Point(10, 274);
			this.lblCompletedAt.Name = "lblCompletedAt";
			this.lblCompletedAt.TabIndex = 9;
			this.lblCompletedAt.Text = "CompletedAt";
			// 
			// lblDescription
			// 
			this.lblDescription.Location = new System.Drawing.Point(10, 307);
			this.lblDescription.Name = "lblDescription";
			this.lblDescription.TabIndex = 10;
			this.lblDescription.Text = "Description";
			// 
			// lblInputDB
			// 
			this.lblInputDB.Location = new System.Drawing.Point(10, 340);
			this.lblInputDB.Name = "lblInputDB";
			this.lblInputDB.TabIndex = 11;
			this.lblInputDB.Text = "InputDB";
			// 
			// lblInputSimulationID
			// 
			this.lblInputSimulationID.Location = new System.Drawing.Point(10, 373);
			this.lblInputSimulationID.Name = "lblInputSimulationID";
			this.lblInputSimulationID.TabIndex = 12;
			this.lblInputSimulationID.Text = "InputSimulationID";
			// 
			// editAllSPUsProcessed
			// 
			this.editAllSPUsProcessed.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.objSimulationJoinData, "qrySimulationJoin.AllSPUsProcessed"));
			this.editAllSPUsProcessed.Location = new System.Drawing.Point(120, 76);
			this.editAllSPUsProcessed.Name = "editAllSPUsProcessed";
			this.editAllSPUsProcessed.Size = new System.Drawing.Size(100, 24);
			this.editAllSPUsProcessed.TabIndex = 13;
			// 
			// editAuthor
			// 
			this.editAuthor.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.Author"));
			this.editAuthor.Location = new System.Drawing.Point(120, 109);
			this.editAuthor.Name = "editAuthor";
			this.editAuthor.TabIndex = 14;
			this.editAuthor.Text = "";
			// 
			// editCBMInputFilesPath
			// 
			this.editCBMInputFilesPath.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.CBMInputFilesPath"));
			this.editCBMInputFilesPath.Location = new System.Drawing.Point(120, 142);
			this.editCBMInputFilesPath.Name = "editCBMInputFilesPath";
			this.editCBMInputFilesPath.TabIndex = 15;
			this.editCBMInputFilesPath.Text = "";
			// 
			// editCBMOutputFilesPath
			// 
			this.editCBMOutputFilesPath.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.CBMOutputFilesPath"));
			this.editCBMOutputFilesPath.Location = new System.Drawing.Point(120, 175);
			this.editCBMOutputFilesPath.Name = "editCBMOutputFilesPath";
			this.editCBMOutputFilesPath.TabIndex = 16;
			this.editCBMOutputFilesPath.Text = "";
			// 
			// editCbmRunID
			// 
			this.editCbmRunID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.CBMRunID"));
			this.editCbmRunID.Location = new System.Drawing.Point(120, 208);
			this.editCbmRunID.Name = "editCbmRunID";
			this.editCbmRunID.TabIndex = 17;
			this.editCbmRunID.Text = "";
			// 
			// editCbmRunName
			// 
			this.editCbmRunName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.CbmRunName"));
			this.editCbmRunName.Location = new System.Drawing.Point(120, 241);
			this.editCbmRunName.Name = "editCbmRunName";
			this.editCbmRunName.TabIndex = 18;
			this.editCbmRunName.Text = "";
			// 
			// editCompletedAt
			// 
			this.editCompletedAt.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.CompletedAt"));
			this.editCompletedAt.Location = new System.Drawing.Point(120, 274);
			this.editCompletedAt.Name = "editCompletedAt";
			this.editCompletedAt.TabIndex = 19;
			this.editCompletedAt.Text = "";
			// 
			// editDescription
			// 
			this.editDescription.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.Description"));
			this.editDescription.Location = new System.Drawing.Point(120, 307);
			this.editDescription.Name = "editDescription";
			this.editDescription.TabIndex = 20;
			this.editDescription.Text = "";
			// 
			// editInputDB
			// 
			this.editInputDB.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.InputDB"));
			this.editInputDB.Location = new System.Drawing.Point(120, 340);
			this.editInputDB.Name = "editInputDB";
			this.editInputDB.TabIndex = 21;
			this.editInputDB.Text = "";
			// 
			// editInputSimulationID
			// 
			this.editInputSimulationID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.InputSimulationID"));
			this.editInputSimulationID.Location = new System.Drawing.Point(120, 373);
			this.editInputSimulationID.Name = "editInputSimulationID";
			this.editInputSimulationID.TabIndex = 22;
			this.editInputSimulationID.Text = "";
			// 
			// lblIsArchived
			// 
			this.lblIsArchived.Location = new System.Drawing.Point(230, 76);
			this.lblIsArchived.Name = "lblIsArchived";
			this.lblIsArchived.TabIndex = 23;
			this.lblIsArchived.Text = "IsArchived";
			// 
			// lblIsInCombinedArchive
			// 
			this.lblIsInCombinedArchive.Location = new System.Drawing.Point(230, 109);
			this.lblIsInCombinedArchive.Name = "lblIsInCombinedArchive";
			this.lblIsInCombinedArchive.TabIndex = 24;
			this.lblIsInCombinedArchive.Text = "IsInCombinedArchive";
			// 
			// lblName
			// 
			this.lblName.Location = new System.Drawing.Point(230, 142);
			this.lblName.Name = "lblName";
			this.lblName.TabIndex = 25;
			this.lblName.Text = "Name";
			// 
			// lblResultsDB
			// 
			this.lblResultsDB.Location = new System.Drawing.Point(230, 175);
			this.lblResultsDB.Name = "lblResultsDB";
			this.lblResultsDB.TabIndex = 26;
			this.lblResultsDB.Text = "ResultsDB";
			// 
			// lblSimulationID
			// 
			this.lblSimulationID.Location = new System.Drawing.Point(230, 208);
			this.lblSimulationID.Name = "lblSimulationID";
			this.lblSimulationID.TabIndex = 27;
			this.lblSimulationID.Text = "SimulationID";
			// 
			// lblStandInitializationID
			// 
			this.lblStandInitializationID.Location = new System.Drawing.Point(230, 241);
			this.lblStandInitializationID.Name = "lblStandInitializationID";
			this.lblStandInitializationID.TabIndex = 28;
			this.lblStandInitializationID.Text = "StandInitializationID";
			// 
			// lblStandInitializationName
			// 
			this.lblStandInitializationName.Location = new System.Drawing.Point(230, 274);
			this.lblStandInitializationName.Name = "lblStandInitializationName";
			this.lblStandInitializationName.TabIndex = 29;
			this.lblStandInitializationName.Text = "StandInitializationName";
			// 
			// lblStartedAt
			// 
			this.lblStartedAt.Location = new System.Drawing.Point(230, 307);
			this.lblStartedAt.Name = "lblStartedAt";
			this.lblStartedAt.TabIndex = 30;
			this.lblStartedAt.Text = "StartedAt";
			// 
			// lblStatus
			// 
			this.lblStatus.Location = new System.Drawing.Point(230, 340);
			this.lblStatus.Name = "lblStatus";
			this.lblStatus.TabIndex = 31;
			this.lblStatus.Text = "Status";
			// 
			// editIsArchived
			// 
			this.editIsArchived.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.objSimulationJoinData, "qrySimulationJoin.IsArchived"));
			this.editIsArchived.Location = new System.Drawing.Point(340, 76);
			this.editIsArchived.Name = "editIsArchived";
			this.editIsArchived.Size = new System.Drawing.Size(100, 24);
			this.editIsArchived.TabIndex = 32;
			// 
			// editIsInCombinedArchive
			// 
			this.editIsInCombinedArchive.DataBindings.Add(new System.Windows.Forms.Binding("Checked", this.objSimulationJoinData, "qrySimulationJoin.IsInCombinedArchive"));
			this.editIsInCombinedArchive.Location = new System.Drawing.Point(340, 109);
			this.editIsInCombinedArchive.Name = "editIsInCombinedArchive";
			this.editIsInCombinedArchive.Size = new System.Drawing.Size(100, 24);
			this.editIsInCombinedArchive.TabIndex = 33;
			// 
			// editName
			// 
			this.editName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.Name"));
			this.editName.Location = new System.Drawing.Point(340, 142);
			this.editName.Name = "editName";
			this.editName.TabIndex = 34;
			this.editName.Text = "";
			// 
			// editResultsDB
			// 
			this.editResultsDB.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.ResultsDB"));
			this.editResultsDB.Location = new System.Drawing.Point(340, 175);
			this.editResultsDB.Name = "editResultsDB";
			this.editResultsDB.TabIndex = 35;
			this.editResultsDB.Text = "";
			// 
			// editSimulationID
			// 
			this.editSimulationID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.SimulationID"));
			this.editSimulationID.Location = new System.Drawing.Point(340, 208);
			this.editSimulationID.Name = "editSimulationID";
			this.editSimulationID.TabIndex = 36;
			this.editSimulationID.Text = "";
			// 
			// editStandInitializationID
			// 
			this.editStandInitializationID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.StandInitializationID"));
			this.editStandInitializationID.Location = new System.Drawing.Point(340, 241);
			this.editStandInitializationID.Name = "editStandInitializationID";
			this.editStandInitializationID.TabIndex = 37;
			this.editStandInitializationID.Text = "";
			// 
			// editStandInitializationName
			// 
			this.editStandInitializationName.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.StandInitializationName"));
			this.editStandInitializationName.Location = new System.Drawing.Point(340, 274);
			this.editStandInitializationName.Name = "editStandInitializationName";
			this.editStandInitializationName.TabIndex = 38;
			this.editStandInitializationName.Text = "";
			// 
			// editStartedAt
			// 
			this.editStartedAt.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.StartedAt"));
			this.editStartedAt.Location = new System.Drawing.Point(340, 307);
			this.editStartedAt.Name = "editStartedAt";
			this.editStartedAt.TabIndex = 39;
			this.editStartedAt.Text = "";
			// 
			// editStatus
			// 
			this.editStatus.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSimulationJoinData, "qrySimulationJoin.Status"));
			this.editStatus.Location = new System.Drawing.Point(340, 340);
			this.editStatus.Name = "editStatus";
			this.editStatus.TabIndex = 40;
			this.editStatus.Text = "";
			// 
			// btnNavFirst
			// 
			this.btnNavFirst.Location = new System.Drawing.Point(195, 406);
			this.btnNavFirst.Name = "btnNavFirst";
			this.btnNavFirst.Size = new System.Drawing.Size(40, 23);
			this.btnNavFirst.TabIndex = 41;
			this.btnNavFirst.Text = "<<";
			this.btnNavFirst.Click += new System.EventHandler(this.btnNavFirst_Click);
			// 
			// btnNavPrev
			// 
			this.btnNavPrev.Location = new System.Drawing.Point(235, 406);
			this.btnNavPrev.Name = "btnNavPrev";
			this.btnNavPrev.Size = new System.Drawing.Size(35, 23);
			this.btnNavPrev.TabIndex = 42;
			this.btnNavPrev.Text = "<";
			this.btnNavPrev.Click += new System.EventHandler(this.btnNavPrev_Click);
			// 
			// lblNavLocation
			// 
			this.lblNavLocation.BackColor = System.Drawing.Color.White;
			this.lblNavLocation.Location = new System.Drawing.Point(270, 406);
			this.lblNavLocation.Name = "lblNavLocation";
			this.lblNavLocation.Size = new System.Drawing.Size(95, 23);
			this.lblNavLocation.TabIndex = 43;
			this.lblNavLocation.Text = "No Records";
			this.lblNavLocation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// btnNavNext
			// 
			this.btnNavNext.Location = new System.Drawing.Point(365, 406);
			this.btnNavNext.Name = "btnNavNext";
			this.btnNavNext.Size = new System.Drawing.Size(35, 23);
			this.btnNavNext.TabIndex = 44;
			this.btnNavNext.Text = ">";
			this.btnNavNext.Click += new System.EventHandler(this.btnNavNext_Click);
			// 
			// btnLast
			// 
			this.btnLast.Location = new System.Drawing.Point(400, 406);
			this.btnLast.Name = "btnLast";
			this.btnLast.Size = new System.Drawing.Size(40, 23);
			this.btnLast.TabIndex = 45;
			this.btnLast.Text = ">>";
			this.btnLast.Click += new System.EventHandler(this.btnLast_Click);
			// 
			// btnAdd
			// 
			this.btnAdd.Location = new System.Drawing.Point(195, 439);
			this.btnAdd.Name = "btnAdd";
			this.btnAdd.TabIndex = 46;
			this.btnAdd.Text = "&Add";
			this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
			// 
			// btnDelete
			// 
			this.btnDelete.Location = new System.Drawing.Point(280, 439);
			this.btnDelete.Name = "btnDelete";
			this.btnDelete.TabIndex = 47;
			this.btnDelete.Text = "&Delete";
			this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.Location = new System.Drawing.Point(365, 439);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.TabIndex = 48;
			this.btnCancel.Text = "&Cancel";
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// oleDbSelectCommand1
			// 
			this.oleDbSelectCommand1.CommandText = "SELECT AllSPUsProcessed, Author, CBMInputFilesPath, CBMOutputFilesPath, CBMRunID" +
	", CBMRunName, CompletedAt, Description, InputDB, InputSimulationID, IsArchived," +
	" IsInCombinedArchive, Name, ResultsDB, SimulationID, StandInitializationID, Sta" +
	"ndInitializationName, StartedAt, Status, ResultsPermArch, RulesVersionName FROM" +
	" qrySimulationJoin";
			this.oleDbSelectCommand1.Connection = this.oleDbConnection1;
			// 
			// oleDbInsertCommand1
			// 
			this.oleDbInsertCommand1.CommandText = @"INSERT INTO qrySimulationJoin(AllSPUsProcessed, Author, CBMInputFilesPath, CBMOutputFilesPath, CBMRunID, CBMRunName, CompletedAt, Description, InputDB, InputSimulationID, IsArchived, IsInCombinedArchive, Name, ResultsDB, SimulationID, StandInitializationID, StandInitializationName, StartedAt, Status, ResultsPermArch, RulesVersionName) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)";
			this.oleDbInsertCommand1.Connection = this.oleDbConnection1;
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("AllSPUsProcessed", System.Data.OleDb.OleDbType.Boolean, 2, "AllSPUsProcessed"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Author", System.Data.OleDb.OleDbType.VarWChar, 50, "Author"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CBMInputFilesPath", System.Data.OleDb.OleDbType.VarWChar, 255, "CBMInputFilesPath"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CBMOutputFilesPath", System.Data.OleDb.OleDbType.VarWChar, 255, "CBMOutputFilesPath"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CBMRunID", System.Data.OleDb.OleDbType.Integer, 0, "CBMRunID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CBMRunName", System.Data.OleDb.OleDbType.VarWChar, 255, "CBMRunName"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CompletedAt", System.Data.OleDb.OleDbType.Date, 0, "CompletedAt"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Description", System.Data.OleDb.OleDbType.VarWChar, 0, "Description"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("InputDB", System.Data.OleDb.OleDbType.VarWChar, 255, "InputDB"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("InputSimulationID", System.Data.OleDb.OleDbType.Integer, 0, "InputSimulationID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("IsArchived", System.Data.OleDb.OleDbType.Boolean, 2, "IsArchived"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("IsInCombinedArchive", System.Data.OleDb.OleDbType.Boolean, 2, "IsInCombinedArchive"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Name", System.Data.OleDb.OleDbType.VarWChar, 255, "Name"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("ResultsDB", System.Data.OleDb.OleDbType.VarWChar, 255, "ResultsDB"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SimulationID", System.Data.OleDb.OleDbType.Integer, 0, "SimulationID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("StandInitializationID", System.Data.OleDb.OleDbType.Integer, 0, "StandInitializationID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("StandInitializationName", System.Data.OleDb.OleDbType.VarWChar, 255, "StandInitializationName"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("StartedAt", System.Data.OleDb.OleDbType.Date, 0, "StartedAt"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Status", System.Data.OleDb.OleDbType.Integer, 0, "Status"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("ResultsPermArch", System.Data.OleDb.OleDbType.VarWChar, 255, "ResultsPermArch"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("RulesVersionName", System.Data.OleDb.OleDbType.VarWChar, 255, "RulesVersionName"));
			// 
			// SimulationJoinForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(442, 486);
			this.Controls.Add(this.btnLoad);
			this.Controls.Add(this.btnUpdate);
			this.Controls.Add(this.btnCancelAll);
			this.Controls.Add(this.lblAllSPUsProcessed);
			this.Controls.Add(this.lblAuthor);
			this.Controls.Add(this.lblCBMInputFilesPath);
			this.Controls.Add(this.lblCBMOutputFilesPath);
			this.Controls.Add(this.lblCbmRunID);
			this.Controls.Add(this.lblCbmRunName);
			this.Controls.Add(this.lblCompletedAt);
			this.Controls.Add(this.lblDescription);
			this.Controls.Add(this.lblInputDB);
			this.Controls.Add(this.lblInputSimulationID);
			this.Controls.Add(this.editAllSPUsProcessed);
			this.Controls.Add(this.editAuthor);
			this.Controls.Add(this.editCBMInputFilesPath);
			this.Controls.Add(this.editCBMOutputFilesPath);
			this.Controls.Add(this.editCbmRunID);
			this.Controls.Add(this.editCbmRunName);
			this.Controls.Add(this.editCompletedAt);
			this.Controls.Add(this.editDescription);
			this.Controls.Add(this.editInputDB);
			this.Controls.Add(this.editInputSimulationID);
			this.Controls.Add(this.editName);
			this.Controls.Add(this.editResultsDB);
			this.Controls.Add(this.editSimulationID);
			this.Controls.Add(this.editStandInitializationID);
			this.Controls.Add(this.editStandInitializationName);
			this.Controls.Add(this.editStartedAt);
			this.Controls.Add(this.editStatus);
			this.Controls.Add(this.lblIsArchived);
			this.Controls.Add(this.lblIsInCombinedArchive);
			this.Controls.Add(this.lblName);
			this.Controls.Add(this.lblResultsDB);
			this.Controls.Add(this.lblSimulationID);
			this.Controls.Add(this.lblStandInitializationID);
			this.Controls.Add(this.lblStandInitializationName);
			this.Controls.Add(this.lblStartedAt);
			this.Controls.Add(this.lblStatus);
			this.Controls.Add(this.editIsArchived);
			this.Controls.Add(this.editIsInCombinedArchive);
			this.Controls.Add(this.btnNavFirst);
			this.Controls.Add(this.btnNavPrev);
			this.Controls.Add(this.lblNavLocation);
			this.Controls.Add(this.btnNavNext);
			this.Controls.Add(this.btnLast);
			this.Controls.Add(this.btnAdd);
			this.Controls.Add(this.btnDelete);
			this.Controls.Add(this.btnCancel);
			this.Name = "SimulationJoinForm";
			this.Text = "SimulationJoinForm";
			((System.ComponentModel.ISupportInitialize)(this.objSimulationJoinData)).EndInit();
			this.ResumeLayout(false);

		}
	#endregion

	public void FillDataSet(SimulationJoinData dataSet) {
		// Constraints are off while the adapter fills and are turned back on in finally, even when
		// the fill throws.
		dataSet.EnforceConstraints = false;
		try {
			oleDbDataAdapter1.Fill(dataSet);
		} catch (Exception e) {
			Utilities.ReportError(e);
			throw e;
		}
		finally {
			dataSet.EnforceConstraints = true;
		}
	}

	public void UpdateDataSource(SimulationJoinData ChangedRows) {
		try {
			// A null argument is skipped without touching the database.
			if (ChangedRows != null){
					oleDbDataAdapter1.Update(ChangedRows);
			       }
		} catch (Exception e) {
			Utilities.ReportError(e);
			throw e;
		}
	}

	public void LoadDataSet() {
		// Rows are read into a separate data set first, so a failed fill leaves the bound data
		// untouched.
		SimulationJoinData dataSet = new SimulationJoinData();
		try{
			FillDataSet(dataSet);
		}
		catch (Exception ex) {
			Utilities.ReportError(ex);
			throw ex;
		}

		try{
			objSimulationJoinData.Clear();
			objSimulationJoinData.Merge(dataSet);
		}
		catch (Exception ex) {
			Utilities.ReportError(ex);
			throw ex;
		}
	}

	public void UpdateDataSet() {
		SimulationJoinData ChangedRows = new SimulationJoinData();
		
		// Pushes edits still pending in the bound controls into the current row; without this,
		// GetChanges would miss them.
		this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].EndCurrentEdit();

		// GetChanges returns null when nothing changed, and the database is then not contacted.
		ChangedRows = (SimulationJoinData)objSimulationJoinData.GetChanges();
		if (ChangedRows != null)
		{
			try{
				UpdateDataSource(ChangedRows);
				// Merging the saved copy back and then accepting changes marks the rows unchanged,
				// so the next update does not send them again.
				objSimulationJoinData.Merge(ChangedRows);
				objSimulationJoinData.AcceptChanges();
			}
			catch (Exception ex) {
				Utilities.ReportError(ex);
				throw ex;
			}
		}
	}

	private void btnCancelAll_Click(object sender, System.EventArgs e) {
		// Reverts every unsaved add, edit and delete in the data set to its last accepted state.
		objSimulationJoinData.RejectChanges();
	}

	private void objSimulationJoinData_PositionChanged() {
		// Position is zero-based, so 1 is added: position 2 of 5 rows shows "3 of  5".
		this.lblNavLocation.Text = (this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].Position+1).ToString() + " of  " + this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].Count.ToString();
	}

	private void btnNavNext_Click(object sender, System.EventArgs e) {
		// The binding manager keeps Position within the list, so pressing this on the last row
		// leaves the position where it is.
		this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].Position += 1;
		objSimulationJoinData_PositionChanged();
	}

	private void btnNavPrev_Click(object sender, System.EventArgs e) {
		this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].Position -= 1;
		objSimulationJoinData_PositionChanged();
	}

	private void btnLast_Click(object sender, System.EventArgs e) {
		// This takes its count from the table's rows, not from the binding manager.
		this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].Position = this.objSimulationJoinData.Tables["qrySimulationJoin"].Rows.Count - 1;
		objSimulationJoinData_PositionChanged();
	}

	private void btnNavFirst_Click(object sender, System.EventArgs e) {
		this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].Position = 0;
		objSimulationJoinData_PositionChanged();
	}

	private void btnLoad_Click(object sender, System.EventArgs e) {
		try {
			LoadDataSet();
		} catch(Exception ex) {
			Utilities.ReportError(ex);
			MessageBox.Show(ex.Message);
		}
		
		// Runs after a failed load as well, so the label always matches what the data set now
		// holds.
		objSimulationJoinData_PositionChanged();
		
	}

	private void btnUpdate_Click(object sender, System.EventArgs e) {
		try {
			UpdateDataSet();
		} catch(Exception ex) {
			Utilities.ReportError(ex);
			MessageBox.Show(ex.Message);
		}
		
		objSimulationJoinData_PositionChanged();
	}

	private void btnAdd_Click(object sender, System.EventArgs e) {
		try {
			// Commits the row being edited before AddNew appends a blank row and moves the
			// position to it.
			this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].EndCurrentEdit();
			this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].AddNew();
		} catch (Exception ex) {
			Utilities.ReportError(ex);
			MessageBox.Show(ex.Message);
		}
		
		objSimulationJoinData_PositionChanged();
	}

	private void btnDelete_Click(object sender, System.EventArgs e) {
		// Only removes a row when the list is not empty, because RemoveAt needs a valid position.
		if(this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].Count > 0){
			this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].RemoveAt(this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].Position);
			objSimulationJoinData_PositionChanged();
		}
	}

	private void btnCancel_Click(object sender, System.EventArgs e) {
		// Discards the unsaved edits on the current row, including a row that was just added.
		this.BindingContext[objSimulationJoinData,"qrySimulationJoin"].CancelCurrentEdit();
		objSimulationJoinData_PositionChanged();
	}

	public SimulationJoinForm() {
		// The UI culture is set before the controls are created, so they are built under that
		// culture.
		Thread.CurrentThread.CurrentUICulture = StringUtilities.ci;
		InitializeComponent(); 
	}
}
}
