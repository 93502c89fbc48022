/*
 * Presents the rows of the qryDisturbanceEventsEditorSummaryMerchC query as a single-instance
 * Windows Forms editor, backed by a typed DataSet filled through an OleDb adapter. GetInstance
 * creates the form, points its connection at the global input database and loads the data; later
 * calls reload only when Utilities.ConnectionChangedRequiresReload says so. Ten text boxes are
 * bound to the DataSet's columns, and every edit, add, delete and navigation step goes through the
 * form's BindingContext currency manager for that table. Pending changes stay in memory until
 * Update sends them through the adapter and then accepts them.
 */
namespace GeneratedDataset
{
	using System;
	using System.ComponentModel;
	using System.Drawing;
	using System.Data;
	using System.Data.OleDb;
	using System.Windows.Forms;
	

	public class QryDisturbanceEventsEditorSummaryMerchCForm : Form
	{
		#region Fields

		private OleDbCommand oleDbSelectCommand1;
		private OleDbCommand oleDbInsertCommand1;
		/// <summary>
		/// Shared by the select and insert commands; FillDataSet and UpdateDataSource open it just
		/// for their call and close it in their finally blocks.
		/// </summary>
		private OleDbConnection oleDbConnection1;
		private OleDbDataAdapter oleDbDataAdapter1;
		/// <summary>
		/// Working copy that the text boxes are bound to; it holds unsaved edits until
		/// UpdateDataSet or Cancel All.
		/// </summary>
		private QryDisturbanceEventsEditorSummaryMerchCData objQryDisturbanceEventsEditorSummaryMerchCData;
		private Button btnLoad;
		private Button btnUpdate;
		private Button btnCancelAll;
		private Label lblCriteriaID;
		private Label lblDisturbance_Group_Assumption;
		private Label lblDisturbance_Type_Name;
		private Label lblDisturbanceEventID;
		private Label lblDisturbanceGroupScenarioID;
		private TextBox editCriteriaID;
		private TextBox editDisturbance_Group_Assumption;
		private TextBox editDisturbance_Type_Name;
		private TextBox editDisturbanceEventID;
		private TextBox editDisturbanceGroupScenarioID;
		private Label lblForest_Type;
		private Label lblLocation;
		private Label lblMerch_Carbon_to_Disturb;
		private Label lblOptionID;
		private Label lblTime_Step;
		private TextBox editForest_Type;
		private TextBox editLocation;
		private TextBox editMerch_Carbon_to_Disturb;
		private TextBox editOptionID;
		private TextBox editTime_Step;
		private Button btnNavFirst;
		private Button btnNavPrev;
		private Label lblNavLocation;
		private Button btnNavNext;
		private Button btnLast;
		private Button btnAdd;
		private Button btnDelete;
		private Button btnCancel;

		/// <summary>
		///  Required by the Windows Form Designer
		/// </summary>
		private System.ComponentModel.Container components = null;

		/// <summary>
		/// Single instance handed out by GetInstance and cleared by DisposeFrm.
		/// </summary>
		private static QryDisturbanceEventsEditorSummaryMerchCForm theForm;

		protected override void Dispose(bool disposing)
		{
			if (disposing && (components != null))
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		/// <summary>
		/// The adapter is given a SELECT and an INSERT command only. OleDb '?' parameters are
		/// matched by position, so the order of the Parameters.Add calls must follow the column
		/// list in the INSERT text.
		/// </summary>
		private void InitializeComponent()
		{
			this.oleDbSelectCommand1 = new System.Data.OleDb.OleDbCommand();
			this.oleDbInsertCommand1 = new System.Data.OleDb.OleDbCommand();
			this.oleDbConnection1 = new System.Data.OleDb.OleDbConnection();
			this.oleDbDataAdapter1 = new System.Data.OleDb.OleDbDataAdapter();
			this.objQryDisturbanceEventsEditorSummaryMerchCData = new GeneratedDataset.QryDisturbanceEventsEditorSummaryMerchCData();
			this.btnLoad = new System.Windows.Forms.Button();
			this.btnUpdate = new System.Windows.Forms.Button();
			this.btnCancelAll = new System.Windows.Forms.Button();
			this.lblCriteriaID = new System.Windows.Forms.Label();
			this.lblDisturbance_Group_Assumption = new System.Windows.Forms.Label();
			this.lblDisturbance_Type_Name = new System.Windows.Forms.Label();
			this.lblDisturbanceEventID = new System.Windows.Forms.Label();
			this.lblDisturbanceGroupScenarioID = new System.Windows.Forms.Label();
			this.editCriteriaID = new System.Windows.Forms.TextBox();
			this.editDisturbance_Group_Assumption = new System.Windows.Forms.TextBox();
			this.editDisturbance_Type_Name = new System.Windows.Forms.TextBox();
			this.editDisturbanceEventID = new System.Windows.Forms.TextBox();
			this.editDisturbanceGroupScenarioID = new System.Windows.Forms.TextBox();
			this.lblForest_Type = new System.Windows.Forms.Label();
			this.lblLocation = new System.Windows.Forms.Label();
			this.lblMerch_Carbon_to_Disturb = new System.Windows.Forms.Label();
			this.lblOptionID = new System.Windows.Forms.Label();
			this.lblTime_Step = new System.Windows.Forms.Label();
			this.editForest_Type = new System.Windows.Forms.TextBox();
			this.editLocation = new System.Windows.Forms.TextBox();
			this.editMerch_Carbon_to_Disturb = new System.Windows.Forms.TextBox();
			this.editOptionID = new System.Windows.Forms.TextBox();
			this.editTime_Step = new System.Windows.Forms.TextBox();
			this.btnNavFirst = new System.Windows.Forms.Button();
			this.btnNavPrev = new System.Windows.Forms.Button();
			this.lblNavLocation = new System.Windows.Forms.Label();
			this.btnNavNext = new System.Windows.Forms.Button();
			this.btnLast = new System.Windows.Forms.Button();
			this.btnAdd = new System.Windows.Forms.Button();
			this.btnDelete = new System.Windows.Forms.Button();
			this.btnCancel = new System.Windows.Forms.Button();
			((System.ComponentModel.ISupportInitialize)(this.objQryDisturbanceEventsEditorSummaryMerchCData)).BeginInit();
			this.SuspendLayout();
			// 
			// oleDbSelectCommand1
			// 
			this.oleDbSelectCommand1.CommandText = "SELECT CriteriaID, [Disturbance Group Assumption], [Disturbance Type Name], Distu" +
				"rbanceEventID, DisturbanceGroupScenarioID, [Forest Type], Location, [Merch Carbo" +
				"n to Disturb], OptionID, [Time Step] FROM qryDisturbanceEventsEditorSummaryMerch" +
				"C";
			this.oleDbSelectCommand1.Connection = this.oleDbConnection1;
			// 
			// oleDbInsertCommand1
			// 
			this.oleDbInsertCommand1.CommandText = "INSERT INTO qryDisturbanceEventsEditorSummaryMerchC(CriteriaID, [Disturbance Grou" +
				"p Assumption], [Disturbance Type Name], DisturbanceEventID, DisturbanceGroupScen" +
				"arioID, [Forest Type], Location, [Merch Carbon to Disturb], OptionID, [Time Step" +
				"]) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)";
			this.oleDbInsertCommand1.Connection = this.oleDbConnection1;
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CriteriaID", System.Data.OleDb.OleDbType.Integer, 0, "CriteriaID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Disturbance_Group_Assumption", System.Data.OleDb.OleDbType.VarWChar, 255, "Disturbance Group Assumption"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Disturbance_Type_Name", System.Data.OleDb.OleDbType.VarWChar, 50, "Disturbance Type Name"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DisturbanceEventID", System.Data.OleDb.OleDbType.Integer, 0, "DisturbanceEventID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DisturbanceGroupScenarioID", System.Data.OleDb.OleDbType.SmallInt, 0, "DisturbanceGroupScenarioID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Forest_Type", System.Data.OleDb.OleDbType.VarWChar, 0, "Forest Type"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Location", System.Data.OleDb.OleDbType.VarWChar, 150, "Location"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Merch_Carbon_to_Disturb", System.Data.OleDb.OleDbType.Single, 0, "Merch Carbon to Disturb"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("OptionID", System.Data.OleDb.OleDbType.Integer, 0, "OptionID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Time_Step", System.Data.OleDb.OleDbType.SmallInt, 0, "Time Step"));
			// 
			// oleDbConnection1
			// 
			this.oleDbConnection1.ConnectionString = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database L" +
				"ocking Mode=1;Data Source=\"C:\\CVS\\dev\\Unified\\DB\\Templates\\InputDB_Template.mdb\";Jet" +
				" OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=\"Microsoft.J" +
				"et.OLEDB.4.0\";Jet OLEDB:System database=;Jet OLEDB:SFP=False;persist security i" +
				"nfo=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:Create System Data" +
				"base=False;Jet OLEDB:Don\'t Copy Locale on Compact=False;Jet OLEDB:Compact Withou" +
				"t Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False";
			// 
			// oleDbDataAdapter1
			// 
			this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
			this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
			this.oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
																										new System.Data.Common.DataTableMapping("Table", "qryDisturbanceEventsEditorSummaryMerchC", new System.Data.Common.DataColumnMapping[] {
                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("CriteriaID", "CriteriaID"),
                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("Disturbance Group Assumption", "Disturbance Group Assumption"),
                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("Disturbance Type Name", "Disturbance Type Name"),
                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("DisturbanceEventID", "DisturbanceEventID"),
                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("DisturbanceGroupScenarioID", "DisturbanceGroupScenarioID"),
                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("Forest Type", "Forest Type"),
                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("Location", "Location"),
                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("Merch Carbon to Disturb", "Merch Carbon to Disturb"),
                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("OptionID", "OptionID"),
                                                                                                                                                                                       new System.Data.Common.DataColumnMapping("Time Step", "Time Step")})});
			// 
			// objQryDisturbanceEventsEditorSummaryMerchCData
			// 
			this.objQryDisturbanceEventsEditorSummaryMerchCData.DataSetName = "QryDisturbanceEventsEditorSummaryMerchCData";
			this.objQryDisturbanceEventsEditorSummaryMerchCData.Locale = new System.Globalization.CultureInfo("en-US");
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
			// lblCriteriaID
			// 
			this.lblCriteriaID.Location = new System.Drawing.Point(10, 76);
			this.lblCriteriaID.Name = "lblCriteriaID";
			this.lblCriteriaID.TabIndex = 3;
			this.lblCriteriaID.Text = "CriteriaID";
			// 
			// lblDisturbance_Group_Assumption
			// 
			this.lblDisturbance_Group_Assumption.Location = new System.Drawing.Point(10, 109);
			this.lblDisturbance_Group_Assumption.Name = "lblDisturbance_Group_Assumption";
			this.lblDisturbance_Group_Assumption.TabIndex = 4;
			this.lblDisturbance_Group_Assumption.Text = "Disturbance Group Assumption";
			// 
			// lblDisturbance_Type_Name
			// 
			this.lblDisturbance_Type_Name.Location = new System.Drawing.Point(10, 142);
			this.lblDisturbance_Type_Name.Name = "lblDisturbance_Type_Name";
			this.lblDisturbance_Type_Name.TabIndex = 5;
			this.lblDisturbance_Type_Name.Text = "Disturbance Type Name";
			// 
			// lblDisturbanceEventID
			// 
			this.lblDisturbanceEventID.Location = new System.Drawing.Point(10, 175);
			this.lblDisturbanceEventID.Name = "lblDisturbanceEventID";
			this.lblDisturbanceEventID.TabIndex = 6;
			this.lblDisturbanceEventID.Text = "DisturbanceEventID";
			// 
			// lblDisturbanceGroupScenarioID
			// 
			this.lblDisturbanceGroupScenarioID.Location = new System.Drawing.Point(10, 208);
			this.lblDisturbanceGroupScenarioID.Name = "lblDisturbanceGroupScenarioID";
			this.lblDisturbanceGroupScenarioID.TabIndex = 7;
			this.lblDisturbanceGroupScenarioID.Text = "DisturbanceGroupScenarioID";
			// 
			// editCriteriaID
			// 
			this.editCriteriaID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC.CriteriaID"));
			this.editCriteriaID.Location = new System.Drawing.Point(120, 76);
			this.editCriteriaID.Name = "editCriteriaID";
			this.editCriteriaID.TabIndex = 8;
			this.editCriteriaID.Text = "";
			// 
			// editDisturbance_Group_Assumption
			// 
			this.editDisturbance_Group_Assumption.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC.Disturbance Group Assumption"));
			this.editDisturbance_Group_Assumption.Location = new System.Drawing.Point(120, 109);
			this.editDisturbance_Group_Assumption.Name = "editDisturbance_Group_Assumption";
			this.editDisturbance_Group_Assumption.TabIndex = 9;
			this.editDisturbance_Group_Assumption.Text = "";
			// 
			// editDisturbance_Type_Name
			// 
			this.editDisturbance_Type_Name.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC.Disturbance Type Name"));
			this.editDisturbance_Type_Name.Location = new System.Drawing.Point(120, 142);
			this.editDisturbance_Type_Name.Name = "editDisturbance_Type_Name";
			this.editDisturbance_Type_Name.TabIndex = 10;
			this.editDisturbance_Type_Name.Text = "";
			// 
			// editDisturbanceEventID
			// 
			this.editDisturbanceEventID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC.DisturbanceEventID"));
			this.editDisturbanceEventID.Location = new System.Drawing.Point(120, 175);
			this.editDisturbanceEventID.Name = "editDisturbanceEventID";
			this.editDisturbanceEventID.TabIndex = 11;
			this.editDisturbanceEventID.Text = "";
			// 
			// editDisturbanceGroupScenarioID
			// 
			this.editDisturbanceGroupScenarioID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC.DisturbanceGroupScenarioID"));
			this.editDisturbanceGroupScenarioID.Location = new System.Drawing.Point(120, 208);
			this.editDisturbanceGroupScenarioID.Name = "editDisturbanceGroupScenarioID";
			this.editDisturbanceGroupScenarioID.TabIndex = 12;
			this.editDisturbanceGroupScenarioID.Text = "";
			// 
			// lblForest_Type
			// 
			this.lblForest_Type.Location = new System.Drawing.Point(230, 76);
			this.lblForest_Type.Name = "lblForest_Type";
			this.lblForest_Type.TabIndex = 13;
			this.lblForest_Type.Text = "Forest Type";
			// 
			// lblLocation
			// 
			this.lblLocation.Location = new System.Drawing.Point(230, 109);
			this.lblLocation.Name = "lblLocation";
			this.lblLocation.TabIndex = 14;
			this.lblLocation.Text = "Location";
			// 
			// lblMerch_Carbon_to_Disturb
			// 
			this.lblMerch_Carbon_to_Disturb.Location = new System.Drawing.Point(230, 142);
			this.lblMerch_Carbon_to_Disturb.Name = "lblMerch_Carbon_to_Disturb";
			this.lblMerch_Carbon_to_Disturb.TabIndex = 15;
			this.lblMerch_Carbon_to_Disturb.Text = "Merch Carbon to Disturb";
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
			// editForest_Type
			// 
			this.editForest_Type.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC.Forest Type"));
			this.editForest_Type.Location = new System.Drawing.Point(340, 76);
			this.editForest_Type.Name = "editForest_Type";
			this.editForest_Type.TabIndex = 18;
			this.editForest_Type.Text = "";
			// 
			// editLocation
			// 
			this.editLocation.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC.Location"));
			this.editLocation.Location = new System.Drawing.Point(340, 109);
			this.editLocation.Name = "editLocation";
			this.editLocation.TabIndex = 19;
			this.editLocation.Text = "";
			// 
			// editMerch_Carbon_to_Disturb
			// 
			this.editMerch_Carbon_to_Disturb.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC.Merch Carbon to Disturb"));
			this.editMerch_Carbon_to_Disturb.Location = new System.Drawing.Point(340, 142);
			this.editMerch_Carbon_to_Disturb.Name = "editMerch_Carbon_to_Disturb";
			this.editMerch_Carbon_to_Disturb.TabIndex = 20;
			this.editMerch_Carbon_to_Disturb.Text = "";
			// 
			// editOptionID
			// 
			this.editOptionID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC.OptionID"));
			this.editOptionID.Location = new System.Drawing.Point(340, 175);
			this.editOptionID.Name = "editOptionID";
			this.editOptionID.TabIndex = 21;
			this.editOptionID.Text = "";
			// 
			// editTime_Step
			// 
			this.editTime_Step.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC.Time Step"));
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
			this.btnNavFirst.Click += new System.EventHandler(this.btnNavFirst_Click);
			// 
			// btnNavPrev
			// 
			this.btnNavPrev.Location = new System.Drawing.Point(235, 241);
			this.btnNavPrev.Name = "btnNavPrev";
			this.btnNavPrev.Size = new System.Drawing.Size(35, 23);
			this.btnNavPrev.TabIndex = 24;
			this.btnNavPrev.Text = "<";
			this.btnNavPrev.Click += new System.EventHandler(this.btnNavPrev_Click);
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
			this.btnNavNext.Click += new System.EventHandler(this.btnNavNext_Click);
			// 
			// btnLast
			// 
			this.btnLast.Location = new System.Drawing.Point(400, 241);
			this.btnLast.Name = "btnLast";
			this.btnLast.Size = new System.Drawing.Size(40, 23);
			this.btnLast.TabIndex = 27;
			this.btnLast.Text = ">>";
			this.btnLast.Click += new System.EventHandler(this.btnLast_Click);
			// 
			// btnAdd
			// 
			this.btnAdd.Location = new System.Drawing.Point(195, 274);
			this.btnAdd.Name = "btnAdd";
			this.btnAdd.TabIndex = 28;
			this.btnAdd.Text = "&Add";
			this.btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
			// 
			// btnDelete
			// 
			this.btnDelete.Location = new System.Drawing.Point(280, 274);
			this.btnDelete.Name = "btnDelete";
			this.btnDelete.TabIndex = 29;
			this.btnDelete.Text = "&Delete";
			this.btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
			// 
			// btnCancel
			// 
			this.btnCancel.Location = new System.Drawing.Point(365, 274);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.TabIndex = 30;
			this.btnCancel.Text = "&Cancel";
			this.btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
			// 
			// QryDisturbanceEventsEditorSummaryMerchCForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(442, 322);
			this.Controls.Add(this.btnLoad);
			this.Controls.Add(this.btnUpdate);
			this.Controls.Add(this.btnCancelAll);
			this.Controls.Add(this.lblCriteriaID);
			this.Controls.Add(this.lblDisturbance_Group_Assumption);
			this.Controls.Add(this.lblDisturbance_Type_Name);
			this.Controls.Add(this.lblDisturbanceEventID);
			this.Controls.Add(this.lblDisturbanceGroupScenarioID);
			this.Controls.Add(this.editCriteriaID);
			this.Controls.Add(this.editDisturbance_Group_Assumption);
			this.Controls.Add(this.editDisturbance_Type_Name);
			this.Controls.Add(this.editDisturbanceEventID);
			this.Controls.Add(this.editDisturbanceGroupScenarioID);
			this.Controls.Add(this.lblForest_Type);
			this.Controls.Add(this.lblLocation);
			this.Controls.Add(this.lblMerch_Carbon_to_Disturb);
			this.Controls.Add(this.lblOptionID);
			this.Controls.Add(this.lblTime_Step);
			this.Controls.Add(this.editForest_Type);
			this.Controls.Add(this.editLocation);
			this.Controls.Add(this.editMerch_Carbon_to_Disturb);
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
			this.Name = "QryDisturbanceEventsEditorSummaryMerchCForm";
			this.Text = "QryDisturbanceEventsEditorSummaryMerchCForm";
			((System.ComponentModel.ISupportInitialize)(this.objQryDisturbanceEventsEditorSummaryMerchCData)).EndInit();
			this.ResumeLayout(false);
		}

		/// <summary>
		/// Constraints are off during the fill so rows can be added without being checked one by
		/// one. Turning them back on in finally checks the whole table, so a constraint error can
		/// surface there even after a successful fill.
		/// </summary>
		public void FillDataSet(QryDisturbanceEventsEditorSummaryMerchCData dataSet)
		{
			dataSet.EnforceConstraints = false;
			try
			{
				oleDbConnection1.Open();
				oleDbDataAdapter1.Fill(dataSet);
			}
			catch(System.Exception e)
			{
				Utilities.ReportError(e);
				throw e;
			}
			finally
			{
				dataSet.EnforceConstraints = true;
				oleDbConnection1.Close();
			}
		}

		/// <summary>
		/// A null argument means there is nothing to save. The adapter runs the matching command
		/// for each row according to its RowState.
		/// </summary>
		public void UpdateDataSource(QryDisturbanceEventsEditorSummaryMerchCData ChangedRows)
		{
			try
			{
				if (ChangedRows != null)
				{
					oleDbConnection1.Open();
					oleDbDataAdapter1.Update(ChangedRows);
				}
			}
			catch (System.Exception e) 
			{
				Utilities.ReportError(e);
				throw e;
			}
			finally
			{
				oleDbConnection1.Close();	
			}
		}
	
		/// <summary>
		/// The fill goes into a fresh DataSet first, so a failed fill leaves the bound data
		/// untouched. Only then is the bound instance cleared and merged into, which keeps the same
		/// object and so keeps every binding attached.
		/// </summary>
		public void LoadDataSet()
		{
			QryDisturbanceEventsEditorSummaryMerchCData dataSetDataSet = new QryDisturbanceEventsEditorSummaryMerchCData();
			try
			{
				FillDataSet(dataSetDataSet);
			}
			catch (System.Exception e)
			{
				Utilities.ReportError(e);
				throw e;
			}
			try
			{
				this.objQryDisturbanceEventsEditorSummaryMerchCData.Clear();
				this.objQryDisturbanceEventsEditorSummaryMerchCData.Merge(dataSetDataSet);
			}
			catch (System.Exception e)
			{
				Utilities.ReportError(e);
				throw e;
			}
		}

		/// <summary>
		/// EndCurrentEdit pushes the value still being typed into the row; without it GetChanges
		/// would miss it. GetChanges returns null when nothing changed. After the save, the rows
		/// are merged back and AcceptChanges marks them unchanged, so the same edits are not sent
		/// again.
		/// </summary>
		public void UpdateDataSet()
		{
			QryDisturbanceEventsEditorSummaryMerchCData dataSetDataSet = new QryDisturbanceEventsEditorSummaryMerchCData();
			this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].EndCurrentEdit();
			dataSetDataSet = (QryDisturbanceEventsEditorSummaryMerchCData) this.objQryDisturbanceEventsEditorSummaryMerchCData.GetChanges();
			if (dataSetDataSet != null) 
			{
				try
				{
					UpdateDataSource(dataSetDataSet);
					this.objQryDisturbanceEventsEditorSummaryMerchCData.Merge(dataSetDataSet);
					this.objQryDisturbanceEventsEditorSummaryMerchCData.AcceptChanges();
				}
				catch (System.Exception e)
				{
					Utilities.ReportError(e);
					throw e;
				}
			}
		}

		/// <summary>
		/// Reverts every add, edit and delete made since the last load or AcceptChanges.
		/// </summary>
		private void btnCancelAll_Click(object sender, System.EventArgs e)
		{
			this.objQryDisturbanceEventsEditorSummaryMerchCData.RejectChanges();
		}

		/// <summary>
		/// Position is zero-based, hence the +1. For example, Position 2 with Count 5 shows "3 of
		/// 5", and an empty table (Position -1) shows "0 of  0".
		/// </summary>
		private void objQryDisturbanceEventsEditorSummaryMerchCData_PositionChanged()
		{
			lblNavLocation.Text = (this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].Position + 1).ToString() + " of  " + this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].Count.ToString();
		}

		/// <summary>
		/// The currency manager clamps Position to the valid range, so pressing Next on the last
		/// row leaves it there.
		/// </summary>
		private void btnNavNext_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].Position = this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].Position + 1;
			objQryDisturbanceEventsEditorSummaryMerchCData_PositionChanged();
		}

		private void btnNavPrev_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].Position = this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].Position - 1;
			objQryDisturbanceEventsEditorSummaryMerchCData_PositionChanged();
		}

		/// <summary>
		/// Takes the last index from the table's Rows.Count rather than from the currency manager's
		/// Count; the Position setter clamps the value into range.
		/// </summary>
		private void btnLast_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].Position = this.objQryDisturbanceEventsEditorSummaryMerchCData.Tables[ "qryDisturbanceEventsEditorSummaryMerchC" ].Rows.Count - 1;
			objQryDisturbanceEventsEditorSummaryMerchCData_PositionChanged();
		}

		private void btnNavFirst_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].Position = 0;
			objQryDisturbanceEventsEditorSummaryMerchCData_PositionChanged();
		}
		
		/// <summary>
		/// Load errors are shown in a message box instead of propagating, and the position label is
		/// refreshed either way.
		/// </summary>
		private void btnLoad_Click(object sender, System.EventArgs e)
		{
			try
			{
				LoadDataSet();
			}
			catch (System.Exception ex)
			{
				Utilities.ReportError(ex);
				MessageBox.Show(ex.Message);
			}
			objQryDisturbanceEventsEditorSummaryMerchCData_PositionChanged();
		}
		
		private void btnUpdate_Click(object sender, System.EventArgs e)
		{
			try
			{
				UpdateDataSet();
			}
			catch (System.Exception ex)
			{
				Utilities.ReportError(ex);
				MessageBox.Show(ex.Message);
			}
			objQryDisturbanceEventsEditorSummaryMerchCData_PositionChanged();
		}

		/// <summary>
		/// Commits the current row before AddNew appends a blank row and moves the position onto
		/// it.
		/// </summary>
		private void btnAdd_Click(object sender, System.EventArgs e)
		{
			try
			{
				this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].EndCurrentEdit();
				this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].AddNew();
			}
			catch (System.Exception ex)
			{
				Utilities.ReportError(ex);
				MessageBox.Show(ex.Message);
			}
			objQryDisturbanceEventsEditorSummaryMerchCData_PositionChanged();
		}

		/// <summary>
		/// Removal only happens when a row exists. The row leaves the DataSet's current view and
		/// reaches the database only through a later Update; Cancel All can bring it back.
		/// </summary>
		private void btnDelete_Click(object sender, System.EventArgs e)
		{
			if (this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].Count > 0) 
			{
				this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].RemoveAt(this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].Position);
				objQryDisturbanceEventsEditorSummaryMerchCData_PositionChanged();
			}
		}

		/// <summary>
		/// Discards uncommitted field edits on the current row; a row just created by AddNew is
		/// dropped.
		/// </summary>
		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[this.objQryDisturbanceEventsEditorSummaryMerchCData, "qryDisturbanceEventsEditorSummaryMerchC" ].CancelCurrentEdit();
			objQryDisturbanceEventsEditorSummaryMerchCData_PositionChanged();
		}

		/// <summary>
		/// Protected, so instances come from GetInstance. The UI culture is set before the controls
		/// are built, and the connection is redirected after the designer has assigned its default
		/// connection string.
		/// </summary>
		protected QryDisturbanceEventsEditorSummaryMerchCForm()
		{
			System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;
			InitializeComponent();
			Utilities.ConnectToGlobalInputDb(this.oleDbConnection1);
		}

		public QryDisturbanceEventsEditorSummaryMerchCData DataSet
		{
			get
			{
				return objQryDisturbanceEventsEditorSummaryMerchCData;
			}
		}

		/// <summary>
		/// Goes through GetInstance, so the first access creates and loads the form.
		/// </summary>
		public static System.Data.OleDb.OleDbConnection Connection
		{
			get
			{
				return QryDisturbanceEventsEditorSummaryMerchCForm.GetInstance.oleDbConnection1;
			}
		}

		public static QryDisturbanceEventsEditorSummaryMerchCData.qryDisturbanceEventsEditorSummaryMerchCDataTable Table
		{
			get
			{
				return QryDisturbanceEventsEditorSummaryMerchCForm.GetInstance.DataSet.qryDisturbanceEventsEditorSummaryMerchC;
			}
		}

		/// <summary>
		/// The first call builds and loads the form; later calls reload only if the connection
		/// check reports a change, so callers always get loaded data.
		/// </summary>
		public static QryDisturbanceEventsEditorSummaryMerchCForm GetInstance
		{
			get
			{
				if (theForm == null)
				{
					theForm = new QryDisturbanceEventsEditorSummaryMerchCForm();
					theForm.LoadDataSet();
				}
				else if (Utilities.ConnectionChangedRequiresReload(theForm.oleDbConnection1, theForm.oleDbDataAdapter1, null))
				{
					theForm.LoadDataSet();
				}
				return theForm;
			}
		}
		
		/// <summary>
		/// Only clears the static reference; the next GetInstance call creates and loads a new
		/// form.
		/// </summary>
		public static void DisposeFrm()
		{
			if (theForm != null)
				theForm = null;
		}

		#endregion Fields
	}
}
