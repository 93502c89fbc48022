/*
 * Shows one row at a time of an OLE DB query in bound text boxes and lets the user add, delete,
 * cancel and save rows. The single shared instance comes from GetInstance, which fills the typed
 * DataSet on first access and refills it when Utilities reports that the connection changed. A
 * load fills a fresh DataSet and merges it into the bound one, so every binding keeps pointing at
 * the same object. A save first ends the pending edit, sends only the changed rows through the
 * adapter, then merges and accepts them. Each navigation or edit button refreshes the "n of m"
 * label by hand.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data;
using System.Data.OleDb;
using System.Threading;
using System.Globalization;

namespace GeneratedDataset
{
	/// <summary>
	/// Form whose protected constructor limits creation to GetInstance, so all callers share the
	/// same DataSet and connection.
	/// </summary>
	public class QryDisturbanceEventsEditorSummaryProportionForm : System.Windows.Forms.Form
	{
		#region Events
		/// <summary>
		/// Sets the UI culture before InitializeComponent so the controls it creates use that
		/// culture. The connection is handed to Utilities.ConnectToGlobalInputDb only after
		/// InitializeComponent has set the designer connection string, so whatever that call sets
		/// on the connection is applied last.
		/// </summary>
		protected QryDisturbanceEventsEditorSummaryProportionForm()
		{
			Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			Utilities.ConnectToGlobalInputDb(this.oleDbConnection1);
		}
		#endregion		
		#region Instance Variables and Properties
		//Form singleton design
		private static QryDisturbanceEventsEditorSummaryProportionForm theForm;
    private System.Data.OleDb.OleDbCommand oleDbSelectCommand1;
    private System.Data.OleDb.OleDbCommand oleDbInsertCommand1;
    private System.Data.OleDb.OleDbConnection oleDbConnection1;
    /// <summary>
    /// Maps the source table name "Table" to the typed table, so Fill and Update work on
    /// qryDisturbanceEventsEditorSummaryProportion without naming it.
    /// </summary>
    private System.Data.OleDb.OleDbDataAdapter oleDbDataAdapter1;
    /// <summary>
    /// The instance every text box is bound to. It is cleared and merged into, never replaced, so
    /// the bindings stay attached.
    /// </summary>
    private QryDisturbanceEventsEditorSummaryProportionData objQryDisturbanceEventsEditorSummaryProportionData;
    private System.Windows.Forms.Button btnLoad;
    private System.Windows.Forms.Button btnUpdate;
    private System.Windows.Forms.Button btnCancelAll;
    private System.Windows.Forms.Label lblCriteriaID;
    private System.Windows.Forms.Label lblDisturbance_Group_Assumption;
    private System.Windows.Forms.Label lblDisturbance_Type_Name;
    private System.Windows.Forms.Label lblDisturbanceEventID;
    private System.Windows.Forms.Label lblDisturbanceGroupScenarioID;
    private System.Windows.Forms.TextBox editCriteriaID;
    private System.Windows.Forms.TextBox editDisturbance_Group_Assumption;
    private System.Windows.Forms.TextBox editDisturbance_Type_Name;
    private System.Windows.Forms.TextBox editDisturbanceEventID;
    private System.Windows.Forms.TextBox editDisturbanceGroupScenarioID;
    private System.Windows.Forms.Label lblForest_Type;
    private System.Windows.Forms.Label lblLocation;
    private System.Windows.Forms.Label lblOptionID;
    private System.Windows.Forms.Label lblProportion_of_Each_Stand_to_Disturb;
    private System.Windows.Forms.Label lblTime_Step;
    private System.Windows.Forms.TextBox editForest_Type;
    private System.Windows.Forms.TextBox editLocation;
    private System.Windows.Forms.TextBox editOptionID;
    private System.Windows.Forms.TextBox editProportion_of_Each_Stand_to_Disturb;
    private System.Windows.Forms.TextBox editTime_Step;
    private System.Windows.Forms.Button btnNavFirst;
    private System.Windows.Forms.Button btnNavPrev;
    private System.Windows.Forms.Label lblNavLocation;
    private System.Windows.Forms.Button btnNavNext;
    private System.Windows.Forms.Button btnLast;
    private System.Windows.Forms.Button btnAdd;
    private System.Windows.Forms.Button btnDelete;
    private System.Windows.Forms.Button btnCancel;
    /// <summary>
    /// Required designer variable.
    /// </summary>
    private System.ComponentModel.Container components = null;
    
    /// <summary>
    /// Returns the bound instance itself, so changes made by callers show up in the form.
    /// </summary>
    public QryDisturbanceEventsEditorSummaryProportionData DataSet
    {
      get
      {
        return objQryDisturbanceEventsEditorSummaryProportionData;
      }
    }
    /// <summary>
    /// Goes through GetInstance, so the first access creates the form and loads its data.
    /// </summary>
    public static System.Data.OleDb.OleDbConnection Connection
    {
      get
      {
        return GetInstance.oleDbConnection1;
      }
    }

    /// <summary>
    /// Also goes through GetInstance, so it can trigger the first load or a reload after a
    /// connection change.
    /// </summary>
    public static QryDisturbanceEventsEditorSummaryProportionData.qryDisturbanceEventsEditorSummaryProportionDataTable Table
    {
      get
      {
        return GetInstance.DataSet.qryDisturbanceEventsEditorSummaryProportion;
      }
    }

    /// <summary>
    /// On first access this creates the form and loads it. Later accesses reload only when
    /// ConnectionChangedRequiresReload returns true. Exceptions from LoadDataSet propagate to
    /// whoever read the property.
    /// </summary>
    public static QryDisturbanceEventsEditorSummaryProportionForm GetInstance
    {
      get
      {
        if(theForm == null)
        {
          theForm = new QryDisturbanceEventsEditorSummaryProportionForm();
          theForm.LoadDataSet();
        }
        else if(Utilities.ConnectionChangedRequiresReload(theForm.oleDbConnection1,
          theForm.oleDbDataAdapter1, null))
        {
          theForm.LoadDataSet();
        }
        return theForm;
      }
    }
    /// <summary>
    /// Only drops the static reference without calling Dispose. The next GetInstance then builds
    /// and loads a new form.
    /// </summary>
    public static void DisposeFrm()
    {
      if(theForm != null)
      {
        theForm = null;
      }
    }
		#endregion
		#region Windows Form Designer generated code
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if(components != null)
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
      this.oleDbSelectCommand1 = new System.Data.OleDb.OleDbCommand();
      this.oleDbInsertCommand1 = new System.Data.OleDb.OleDbCommand();
      this.oleDbConnection1 = new System.Data.OleDb.OleDbConnection();
      this.oleDbDataAdapter1 = new System.Data.OleDb.OleDbDataAdapter();
      this.objQryDisturbanceEventsEditorSummaryProportionData = new GeneratedDataset.QryDisturbanceEventsEditorSummaryProportionData();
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
      this.lblOptionID = new System.Windows.Forms.Label();
      this.lblProportion_of_Each_Stand_to_Disturb = new System.Windows.Forms.Label();
      this.lblTime_Step = new System.Windows.Forms.Label();
      this.editForest_Type = new System.Windows.Forms.TextBox();
      this.editLocation = new System.Windows.Forms.TextBox();
      this.editOptionID = new System.Windows.Forms.TextBox();
      this.editProportion_of_Each_Stand_to_Disturb = new System.Windows.Forms.TextBox();
      this.editTime_Step = new System.Windows.Forms.TextBox();
      this.btnNavFirst = new System.Windows.Forms.Button();
      this.btnNavPrev = new System.Windows.Forms.Button();
      this.lblNavLocation = new System.Windows.Forms.Label();
      this.btnNavNext = new System.Windows.Forms.Button();
      this.btnLast = new System.Windows.Forms.Button();
      this.btnAdd = new System.Windows.Forms.Button();
      this.btnDelete = new System.Windows.Forms.Button();
      this.btnCancel = new System.Windows.Forms.Button();
      ((System.ComponentModel.ISupportInitialize)(this.objQryDisturbanceEventsEditorSummaryProportionData)).BeginInit();
      this.SuspendLayout();
      // 
      // oleDbSelectCommand1
      // 
      this.oleDbSelectCommand1.CommandText = "SELECT CriteriaID, [Disturbance Group Assumption], [Disturbance Type Name], Dist" +
        "urbanceEventID, DisturbanceGroupScenarioID, [Forest Type], Location, OptionID, [" +
        "Proportion of Each Stand to Disturb], [Time Step] FROM qryDisturbanceEventsEdit" +
        "orSummaryProportion";
      this.oleDbSelectCommand1.Connection = this.oleDbConnection1;
      // 
      // oleDbInsertCommand1
      // 
      this.oleDbInsertCommand1.CommandText = "INSERT INTO qryDisturbanceEventsEditorSummaryProportion(CriteriaID, [Disturbance" +
        " Group Assumption], [Disturbance Type Name], DisturbanceEventID, DisturbanceGro" +
        "upScenarioID, [Forest Type], Location, OptionID, [Proportion of Each Stand to Di" +
        "sturb], [Time Step]) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?)";
      this.oleDbInsertCommand1.Connection = this.oleDbConnection1;
      this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CriteriaID", System.Data.OleDb.OleDbType.Integer, 0, "CriteriaID"));
      this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Disturbance_Group_Assumption", System.Data.OleDb.OleDbType.VarWChar, 255, "Disturbance Group Assumption"));
      this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Disturbance_Type_Name", System.Data.OleDb.OleDbType.VarWChar, 50, "Disturbance Type Name"));
      this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DisturbanceEventID", System.Data.OleDb.OleDbType.Integer, 0, "DisturbanceEventID"));
      this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DisturbanceGroupScenarioID", System.Data.OleDb.OleDbType.SmallInt, 0, "DisturbanceGroupScenarioID"));
      this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Forest_Type", System.Data.OleDb.OleDbType.VarWChar, 0, "Forest Type"));
      this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Location", System.Data.OleDb.OleDbType.VarWChar, 150, "Location"));
      this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("OptionID", System.Data.OleDb.OleDbType.Integer, 0, "OptionID"));
      this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Proportion_of_Each_Stand_to_Disturb", System.Data.OleDb.OleDbType.Single, 0, "Proportion of Each Stand to Disturb"));
      this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Time_Step", System.Data.OleDb.OleDbType.SmallInt, 0, "Time Step"));
      // 
      // oleDbConnection1
      // 
      this.oleDbConnection1.ConnectionString = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database " +
        "Locking Mode=1;Data Source=\"C:\\CVS\\dev\\Unified\\DB\\Templates\\InputDB_Template.m" +
        "db\";Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=\"Micro" +
        "soft.Jet.OLEDB.4.0\";Jet OLEDB:System database=;Jet OLEDB:SFP=False;persist secur" +
        "ity info=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:Create System" +
        " Database=False;Jet OLEDB:Don\'t Copy Locale on Compact=False;Jet OLEDB:Compact W" +
        "ithout Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False";
      // 
      // oleDbDataAdapter1
      // 
      this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
      this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
      this.oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
                                                                                                new System.Data.Common.DataTableMapping("Table", "qryDisturbanceEventsEditorSummaryProportion", new System.Data.Common.DataColumnMapping[] {
                                                                                                                                                                                                                                 new System.Data.Common.DataColumnMapping("CriteriaID", "CriteriaID"),
                                                                                                                                                                                                                                 new System.Data.Common.DataColumnMapping("Disturbance Group Assumption", "Disturbance Group Assumption"),
                                                                                                                                                                                                                                 new System.Data.Common.DataColumnMapping("Disturbance Type Name", "Disturbance Type Name"),
                                                                                                                                                                                                                                 new System.Data.Common.DataColumnMapping("DisturbanceEventID", "DisturbanceEventID"),
                                                                                                                                                                                                                                 new System.Data.Common.DataColumnMapping("DisturbanceGroupScenarioID", "DisturbanceGroupScenarioID"),
                                                                                                                                                                                                                                 new System.Data.Common.DataColumnMapping("Forest Type", "Forest Type"),
                                                                                                                                                                                                                                 new System.Data.Common.DataColumnMapping("Location", "Location"),
                                                                                                                                                                                                                                 new System.Data.Common.DataColumnMapping("OptionID", "OptionID"),
                                                                                                                                                                                                                                 new System.Data.Common.DataColumnMapping("Proportion of Each Stand to Disturb", "Proportion of Each Stand to Disturb"),
                                                                                                                                                                                                                                 new System.Data.Common.DataColumnMapping("Time Step", "Time Step")})});
      this.oleDbDataAdapter1.RowUpdated += new System.Data.OleDb.OleDbRowUpdatedEventHandler(this.oleDbDataAdapter1_RowUpdated);
      // 
      // objQryDisturbanceEventsEditorSummaryProportionData
      // 
      this.objQryDisturbanceEventsEditorSummaryProportionData.DataSetName = "QryDisturbanceEventsEditorSummaryProportionData";
      this.objQryDisturbanceEventsEditorSummaryProportionData.Locale = new System.Globalization.CultureInfo("en-US");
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
      this.editCriteriaID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryProportionData, "qryDisturbanceEventsEditorSummaryProportion.CriteriaID"));
      this.editCriteriaID.Location = new System.Drawing.Point(120, 76);
      this.editCriteriaID.Name = "editCriteriaID";
      this.editCriteriaID.TabIndex = 8;
      this.editCriteriaID.Text = "";
      // 
      // editDisturbance_Group_Assumption
      // 
      this.editDisturbance_Group_Assumption.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryProportionData, "qryDisturbanceEventsEditorSummaryProportion.Disturbance Group Assumption"));
      this.editDisturbance_Group_Assumption.Location = new System.Drawing.Point(120, 109);
      this.editDisturbance_Group_Assumption.Name = "editDisturbance_Group_Assumption";
      this.editDisturbance_Group_Assumption.TabIndex = 9;
      this.editDisturbance_Group_Assumption.Text = "";
      // 
      // editDisturbance_Type_Name
      // 
      this.editDisturbance_Type_Name.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryProportionData, "qryDisturbanceEventsEditorSummaryProportion.Disturbance Type Name"));
      this.editDisturbance_Type_Name.Location = new System.Drawing.Point(120, 142);
      this.editDisturbance_Type_Name.Name = "editDisturbance_Type_Name";
      this.editDisturbance_Type_Name.TabIndex = 10;
      this.editDisturbance_Type_Name.Text = "";
      // 
      // editDisturbanceEventID
      // 
      this.editDisturbanceEventID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryProportionData, "qryDisturbanceEventsEditorSummaryProportion.DisturbanceEventID"));
      this.editDisturbanceEventID.Location = new System.Drawing.Point(120, 175);
      this.editDisturbanceEventID.Name = "editDisturbanceEventID";
      this.editDisturbanceEventID.TabIndex = 11;
      this.editDisturbanceEventID.Text = "";
      // 
      // editDisturbanceGroupScenarioID
      // 
      this.editDisturbanceGroupScenarioID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryProportionData, "qryDisturbanceEventsEditorSummaryProportion.DisturbanceGroupScenarioID"));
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
      // lblOptionID
      // 
      this.lblOptionID.Location = new System.Drawing.Point(230, 142);
      this.lblOptionID.Name = "lblOptionID";
      this.lblOptionID.TabIndex = 15;
      this.lblOptionID.Text = "OptionID";
      // 
      // lblProportion_of_Each_Stand_to_Disturb
      // 
      this.lblProportion_of_Each_Stand_to_Disturb.Location = new System.Drawing.Point(230, 175);
      this.lblProportion_of_Each_Stand_to_Disturb.Name = "lblProportion_of_Each_Stand_to_Disturb";
      this.lblProportion_of_Each_Stand_to_Disturb.TabIndex = 16;
      this.lblProportion_of_Each_Stand_to_Disturb.Text = "Proportion of Each Stand to Disturb";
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
      this.editForest_Type.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryProportionData, "qryDisturbanceEventsEditorSummaryProportion.Forest Type"));
      this.editForest_Type.Location = new System.Drawing.Point(340, 76);
      this.editForest_Type.Name = "editForest_Type";
      this.editForest_Type.TabIndex = 18;
      this.editForest_Type.Text = "";
      // 
      // editLocation
      // 
      this.editLocation.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryProportionData, "qryDisturbanceEventsEditorSummaryProportion.Location"));
      this.editLocation.Location = new System.Drawing.Point(340, 109);
      this.editLocation.Name = "editLocation";
      this.editLocation.TabIndex = 19;
      this.editLocation.Text = "";
      // 
      // editOptionID
      // 
      this.editOptionID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryProportionData, "qryDisturbanceEventsEditorSummaryProportion.OptionID"));
      this.editOptionID.Location = new System.Drawing.Point(340, 142);
      this.editOptionID.Name = "editOptionID";
      this.editOptionID.TabIndex = 20;
      this.editOptionID.Text = "";
      // 
      // editProportion_of_Each_Stand_to_Disturb
      // 
      this.editProportion_of_Each_Stand_to_Disturb.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryProportionData, "qryDisturbanceEventsEditorSummaryProportion.Proportion of Each Stand to Disturb"));
      this.editProportion_of_Each_Stand_to_Disturb.Location = new System.Drawing.Point(340, 175);
      this.editProportion_of_Each_Stand_to_Disturb.Name = "editProportion_of_Each_Stand_to_Disturb";
      this.editProportion_of_Each_Stand_to_Disturb.TabIndex = 21;
      this.editProportion_of_Each_Stand_to_Disturb.Text = "";
      // 
      // editTime_Step
      // 
      this.editTime_Step.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objQryDisturbanceEventsEditorSummaryProportionData, "qryDisturbanceEventsEditorSummaryProportion.Time Step"));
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
      // QryDisturbanceEventsEditorSummaryProportionForm
      // 
      this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
      this.ClientSize = new System.Drawing.Size(564, 389);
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
      this.Controls.Add(this.lblOptionID);
      this.Controls.Add(this.lblProportion_of_Each_Stand_to_Disturb);
      this.Controls.Add(this.lblTime_Step);
      this.Controls.Add(this.editForest_Type);
      this.Controls.Add(this.editLocation);
      this.Controls.Add(this.editOptionID);
      this.Controls.Add(this.editProportion_of_Each_Stand_to_Disturb);
      this.Controls.Add(this.editTime_Step);
      this.Controls.Add(this.btnNavFirst);
      this.Controls.Add(this.btnNavPrev);
      this.Controls.Add(this.lblNavLocation);
      this.Controls.Add(this.btnNavNext);
      this.Controls.Add(this.btnLast);
      this.Controls.Add(this.btnAdd);
      this.Controls.Add(this.btnDelete);
      this.Controls.Add(this.btnCancel);
      this.Name = "QryDisturbanceEventsEditorSummaryProportionForm";
      this.Text = "QryDisturbanceEventsEditorSummaryProportionForm";
      ((System.ComponentModel.ISupportInitialize)(this.objQryDisturbanceEventsEditorSummaryProportionData)).EndInit();
      this.ResumeLayout(false);
    }
		#endregion
    #region DataSet Methods
    /// <summary>
    /// Constraints are off during Fill so rows can be added in any order. Turning them back on in
    /// finally checks every row, so a key or constraint violation surfaces there even if Fill
    /// succeeded.
    /// </summary>
    public void FillDataSet(QryDisturbanceEventsEditorSummaryProportionData dataSet) {
      dataSet.EnforceConstraints = false;
      try {
        oleDbConnection1.Open();
        this.oleDbDataAdapter1.Fill(dataSet);
      }
      catch (Exception ex) {
        Utilities.ReportError(ex);
        throw ex;
      }
      finally {
        dataSet.EnforceConstraints = true;
        oleDbConnection1.Close();
      }
    }
    /// <summary>
    /// A null argument means there is nothing to save, so the connection is not opened. The finally
    /// block closes the connection whether or not Update succeeds.
    /// </summary>
    public void UpdateDataSource(QryDisturbanceEventsEditorSummaryProportionData ChangedRows) {
      try {
        if(ChangedRows != null) {
          oleDbConnection1.Open();
          this.oleDbDataAdapter1.Update(ChangedRows);
        }
      }
      catch (Exception ex) {
        Utilities.ReportError(ex);
        throw ex;
      }
      finally {
        oleDbConnection1.Close();
      }
    }
    /// <summary>
    /// Fills a separate DataSet first, so a failed fill leaves the bound data as it was. Clear then
    /// discards any unsaved edits in the bound set before the fresh rows are merged in.
    /// </summary>
    public void LoadDataSet() {
      QryDisturbanceEventsEditorSummaryProportionData objLoadDataSet = new QryDisturbanceEventsEditorSummaryProportionData();
      try {
        FillDataSet(objLoadDataSet);
      }
      catch(Exception ex) {
        Utilities.ReportError(ex);
        throw ex;
      }
      try {
        objQryDisturbanceEventsEditorSummaryProportionData.Clear();
        objQryDisturbanceEventsEditorSummaryProportionData.Merge(objLoadDataSet);
      }
      catch(Exception ex) {
        Utilities.ReportError(ex);
        throw ex;
      }
    }
    /// <summary>
    /// Sends only the rows that differ from their original values, then marks everything as
    /// unchanged so the same edits are not sent twice.
    /// </summary>
    public void UpdateDataSet() {
      QryDisturbanceEventsEditorSummaryProportionData objUpdateDataSet = new QryDisturbanceEventsEditorSummaryProportionData();
      // Commits text typed into the bound boxes to the current row. Without this, GetChanges would
      // miss the edit still in progress.
      this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].EndCurrentEdit();
      // GetChanges returns null when no row is added, modified or deleted, which skips the
      // database call entirely.
      objUpdateDataSet = (QryDisturbanceEventsEditorSummaryProportionData)objQryDisturbanceEventsEditorSummaryProportionData.GetChanges();
      if(objUpdateDataSet != null) {
        try {
          UpdateDataSource(objUpdateDataSet);
          // Merges the saved rows back before AcceptChanges, so any values written into them
          // during Update reach the bound set.
          objQryDisturbanceEventsEditorSummaryProportionData.Merge(objUpdateDataSet);
          objQryDisturbanceEventsEditorSummaryProportionData.AcceptChanges();
        }
        catch(Exception ex) {
          Utilities.ReportError(ex);
          throw ex;
        }
      }
    }
    /// <summary>
    /// Reverts every row to its state at the last AcceptChanges or load and drops rows added since
    /// then. The position label is not refreshed here.
    /// </summary>
    private void btnCancelAll_Click(object sender, System.EventArgs e) {
      objQryDisturbanceEventsEditorSummaryProportionData.RejectChanges();
    }
    #endregion
    #region Binding Navigation
    /// <summary>
    /// Position is zero-based, hence the +1. With 3 rows at Position 0 the label reads "1 of  3".
    /// With no rows, Position is -1, so it reads "0 of  0".
    /// </summary>
    private void objQryDisturbanceEventsEditorSummaryProportionData_PositionChanged() {
      lblNavLocation.Text = (this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].Position + 1).ToString() + " of  " +
        this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].Count.ToString();
    }
    /// <summary>
    /// The CurrencyManager clamps Position to the last row, so pressing this on the last row leaves
    /// the position unchanged.
    /// </summary>
    private void btnNavNext_Click(object sender, System.EventArgs e) {
      this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].Position = this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].Position + 1;
      this.objQryDisturbanceEventsEditorSummaryProportionData_PositionChanged();    
    }
    /// <summary>
    /// Likewise clamped at 0, so pressing this on the first row stays there.
    /// </summary>
    private void btnNavPrev_Click(object sender, System.EventArgs e) {
      this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].Position = this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].Position - 1;
      objQryDisturbanceEventsEditorSummaryProportionData_PositionChanged();
    }
    /// <summary>
    /// Uses the table's Rows.Count, which still includes rows marked deleted, rather than the
    /// binding's Count. Any index past the end is clamped to the last visible row.
    /// </summary>
    private void btnLast_Click(object sender, System.EventArgs e) {
      this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].Position = objQryDisturbanceEventsEditorSummaryProportionData.Tables["qryDisturbanceEventsEditorSummaryProportion"].Rows.Count - 1;
      objQryDisturbanceEventsEditorSummaryProportionData_PositionChanged();
    }
    private void btnNavFirst_Click(object sender, System.EventArgs e) {
      this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].Position = 0;
      objQryDisturbanceEventsEditorSummaryProportionData_PositionChanged();
    }
    #endregion
    #region Button Events
    /// <summary>
    /// Errors are shown in a message box instead of propagating. The label is refreshed either way.
    /// </summary>
    private void btnLoad_Click(object sender, System.EventArgs e) {
      try
      {
        LoadDataSet();
      }
      catch (Exception ex)
      {
        Utilities.ReportError(ex);
        MessageBox.Show(ex.Message);
      }
      objQryDisturbanceEventsEditorSummaryProportionData_PositionChanged();
    }

    /// <summary>
    /// Same pattern as Load. A failed save leaves the pending changes in the DataSet, so the user
    /// can retry.
    /// </summary>
    private void btnUpdate_Click(object sender, System.EventArgs e) {
      try
      {
        UpdateDataSet();
      }
      catch (Exception ex)
      {
        Utilities.ReportError(ex);
        MessageBox.Show(ex.Message);
      }
      objQryDisturbanceEventsEditorSummaryProportionData_PositionChanged();
    }

    /// <summary>
    /// Ends the current edit before AddNew, which appends an empty row and moves the position to
    /// it.
    /// </summary>
    private void btnAdd_Click(object sender, System.EventArgs e) {
      try
      {
        this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].EndCurrentEdit();
        this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].AddNew();
      }
      catch (Exception ex)
      {
        Utilities.ReportError(ex);
        MessageBox.Show(ex.Message);
      }
      this.objQryDisturbanceEventsEditorSummaryProportionData_PositionChanged();
    }
    /// <summary>
    /// The Count check avoids calling RemoveAt on an empty list. A row loaded from the database
    /// stays in the table marked deleted until the next save, while a row added since the last save
    /// is removed outright.
    /// </summary>
    private void btnDelete_Click(object sender, System.EventArgs e) {
      if(this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].Count > 0)
      {
        this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].RemoveAt(this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].Position);
        this.objQryDisturbanceEventsEditorSummaryProportionData_PositionChanged();
      }
    }
    /// <summary>
    /// Undoes the changes made to the current row since its edit began. On a row just created by
    /// AddNew, this removes that row.
    /// </summary>
    private void btnCancel_Click(object sender, System.EventArgs e) {
      this.BindingContext[objQryDisturbanceEventsEditorSummaryProportionData,"qryDisturbanceEventsEditorSummaryProportion"].CancelCurrentEdit();
      objQryDisturbanceEventsEditorSummaryProportionData_PositionChanged();
    }
    #endregion		 
    private void oleDbDataAdapter1_RowUpdated(object sender, System.Data.OleDb.OleDbRowUpdatedEventArgs e) {
    }
  }
}
