/*
 * Shows and edits rows of the Jet query qrySVLAttributeBySpeciesTypeJoin in a typed dataset whose
 * columns are bound to text boxes, with buttons to load, save and page through the rows. The
 * static GetInstance property keeps a single lazily built form: it connects the form to the global
 * input database, loads the data, and reloads when the connection changes. The static Connection,
 * Table and StandInitIDColumnName members all go through GetInstance. LoadDataSet refills the
 * bound dataset, and UpdateDataSet sends only the changed rows back through the adapter, which has
 * just a select and an insert command. DeleteAllForestRecords runs a direct DELETE against a
 * database file given by path.
 */
namespace Retrievers {

	using System;

	using System.Data;

	using System.Data.OleDb;

public class SVLJoinForm : System.Windows.Forms.Form
	{
		#region ValueList Declarations

		#endregion

		#region Collection/Cursor Declarations

		// data
		private SVLJoinData objSVLJoinData;
		private System.Data.OleDb.OleDbDataAdapter oleDbDataAdapter1;
		private System.Windows.Forms.Button btnLoad;
		private System.Windows.Forms.Button btnUpdate;
		private System.Windows.Forms.Label lblAge;
		private System.Windows.Forms.Label lblBlackCPool;
		private System.Windows.Forms.Label lblBranchSnagPoolC_HW;
		private System.Windows.Forms.Label lblBranchSnagPoolC_SW;
		private System.Windows.Forms.Label lblClassifierSetID;
		private System.Windows.Forms.Label lblCoarseRootBiomassCarbon;
		private System.Windows.Forms.Label lblCreationDisturbance;
		private System.Windows.Forms.Label lblFineRootBiomassCarbon;
		private System.Windows.Forms.Label lblFoliageBiomassCarbon;
		private System.Windows.Forms.Label lblFSoilPoolC_AG;
		private System.Windows.Forms.Label lblFSoilPoolC_BG;
		private System.Windows.Forms.Label lblGCID;
		private System.Windows.Forms.Label lblMaturityTypeID;
		private System.Windows.Forms.Label lblMerchantableBiomassCarbon;
		private System.Windows.Forms.Label lblMgmtTypeID;
		private System.Windows.Forms.Label lblMSoilPoolC;
		private System.Windows.Forms.TextBox editAge;
		private System.Windows.Forms.TextBox editBlackCPool;
		private System.Windows.Forms.TextBox editBranchSnagPoolC_HW;
		private System.Windows.Forms.TextBox editBranchSnagPoolC_SW;
		private System.Windows.Forms.TextBox editClassifierSetID;
		private System.Windows.Forms.TextBox editCoarseRootBiomassCarbon;
		private System.Windows.Forms.TextBox editCreationDisturbance;
		private System.Windows.Forms.TextBox editFineRootBiomassCarbon;
		private System.Windows.Forms.TextBox editFoliageBiomassCarbon;
		private System.Windows.Forms.TextBox editFSoilPoolC_AG;
		private System.Windows.Forms.TextBox editFSoilPoolC_BG;
		private System.Windows.Forms.TextBox editGCID;
		private System.Windows.Forms.TextBox editMaturityTypeID;
		private System.Windows.Forms.TextBox editMerchantableBiomassCarbon;
		private System.Windows.Forms.TextBox editMgmtTypeID;
		private System.Windows.Forms.TextBox editMSoilPoolC;
		private System.Windows.Forms.Label lblOtherBiomassCarbon;
		private System.Windows.Forms.Label lblPSoilPoolC;
		private System.Windows.Forms.Label lblSpeciesTypeID;
		private System.Windows.Forms.Label lblSPUID;
		private System.Windows.Forms.Label lblSSoilPoolC_AG;
		private System.Windows.Forms.Label lblSSoilPoolC_BG;
		private System.Windows.Forms.Label lblStemSnagPoolC_HW;
		private System.Windows.Forms.Label lblStemSnagPoolC_SW;
		private System.Windows.Forms.Label lblSubMerchantableBiomassCarbon;
		private System.Windows.Forms.Label lblSVOArea;
		private System.Windows.Forms.Label lblExpr1;
		private System.Windows.Forms.Label lblTotalBiomassCarbon;
		private System.Windows.Forms.Label lblTotalSoilPoolCarbon;
		private System.Windows.Forms.Label lblVFSoilPoolC_AG;
		private System.Windows.Forms.Label lblVFSoilPoolC_BG;
		private System.Windows.Forms.Label lblYearsInState;
		private System.Windows.Forms.TextBox editOtherBiomassCarbon;
		private System.Windows.Forms.TextBox editPSoilPoolC;
		private System.Windows.Forms.TextBox editSpeciesTypeID;
		private System.Windows.Forms.TextBox editSPUID;
		private System.Windows.Forms.TextBox editSSoilPoolC_AG;
		private System.Windows.Forms.TextBox editSSoilPoolC_BG;
		private System.Windows.Forms.TextBox editStemSnagPoolC_HW;
		private System.Windows.Forms.TextBox editStemSnagPoolC_SW;
		private System.Windows.Forms.TextBox editSubMerchantableBiomassCarbon;
		private System.Windows.Forms.TextBox editSVOArea;
		private System.Windows.Forms.TextBox editExpr1;
		private System.Windows.Forms.TextBox editTotalBiomassCarbon;
		private System.Windows.Forms.TextBox editTotalSoilPoolCarbon;
		private System.Windows.Forms.TextBox editVFSoilPoolC_AG;
		private System.Windows.Forms.TextBox editVFSoilPoolC_BG;
		private System.Windows.Forms.TextBox editYearsInState;
		private System.Windows.Forms.Button btnNavFirst;
		private System.Windows.Forms.Button btnNavPrev;
		private System.Windows.Forms.Label lblNavLocation;
		private System.Windows.Forms.Button btnNavNext;
		private System.Windows.Forms.Button btnLast;
		private System.Data.OleDb.OleDbCommand oleDbSelectCommand1;
		private System.Data.OleDb.OleDbCommand oleDbInsertCommand1;
		private System.Data.OleDb.OleDbConnection oleDbConnection1;

		#endregion

		#region Form Designer Variables

		private System.ComponentModel.Container components;
		/// <summary>
		/// The single instance handed out by GetInstance; the static Dispose sets it back to null
		/// so the next access builds a new form.
		/// </summary>
		private static SVLJoinForm theForm = null;

		#endregion

		#region Construction and Destruction

		protected SVLJoinForm()
		{
			InitializeComponent();
		}


		protected override void Dispose(bool disposing)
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

		#endregion

		#region Windows Form Designer generated code
		/// <summary>
		/// The table mapping sends the adapter's default source table "Table" into
		/// qrySVLAttributeBySpeciesTypeJoin, so Fill lands in the table the bindings and navigation
		/// code name.
		/// </summary>
		private void InitializeComponent() {
			this.objSVLJoinData = new SVLJoinData();
			this.oleDbDataAdapter1 = new System.Data.OleDb.OleDbDataAdapter();
			this.btnLoad = new System.Windows.Forms.Button();
			this.btnUpdate = new System.Windows.Forms.Button();
			this.lblAge = new System.Windows.Forms.Label();
			this.lblBlackCPool = new System.Windows.Forms.Label();
			this.lblBranchSnagPoolC_HW = new System.Windows.Forms.Label();
			this.lblBranchSnagPoolC_SW = new System.Windows.Forms.Label();
			this.lblClassifierSetID = new System.Windows.Forms.Label();
			this.lblCoarseRootBiomassCarbon = new System.Windows.Forms.Label();
			this.lblCreationDisturbance = new System.Windows.Forms.Label();
			this.lblFineRootBiomassCarbon = new System.Windows.Forms.Label();
			this.lblFoliageBiomassCarbon = new System.Windows.Forms.Label();
			this.lblFSoilPoolC_AG = new System.Windows.Forms.Label();
			this.lblFSoilPoolC_BG = new System.Windows.Forms.Label();
			this.lblGCID = new System.Windows.Forms.Label();
			this.lblMaturityTypeID = new System.Windows.Forms.Label();
			this.lblMerchantableBiomassCarbon = new System.Windows.Forms.Label();
			this.lblMgmtTypeID = new System.Windows.Forms.Label();
			this.lblMSoilPoolC = new System.Windows.Forms.Label();
			this.editAge = new System.Windows.Forms.TextBox();
			this.editBlackCPool = new System.Windows.Forms.TextBox();
			this.editBranchSnagPoolC_HW = new System.Windows.Forms.TextBox();
			this.editBranchSnagPoolC_SW = new System.Windows.Forms.TextBox();
			this.editClassifierSetID = new System.Windows.Forms.TextBox();
			this.editCoarseRootBiomassCarbon = new System.Windows.Forms.TextBox();
			this.editCreationDisturbance = new System.Windows.Forms.TextBox();
			this.editFineRootBiomassCarbon = new System.Windows.Forms.TextBox();
			this.editFoliageBiomassCarbon = new System.Windows.Forms.TextBox();
			this.editFSoilPoolC_AG = new System.Windows.Forms.TextBox();
			this.editFSoilPoolC_BG = new System.Windows.Forms.TextBox();
			this.editGCID = new System.Windows.Forms.TextBox();
			this.editMaturityTypeID = new System.Windows.Forms.TextBox();
			this.editMerchantableBiomassCarbon = new System.Windows.Forms.TextBox();
			this.editMgmtTypeID = new System.Windows.Forms.TextBox();
			this.editMSoilPoolC = new System.Windows.Forms.TextBox();
			this.lblOtherBiomassCarbon = new System.Windows.Forms.Label();
			this.lblPSoilPoolC = new System.Windows.Forms.Label();
			this.lblSpeciesTypeID = new System.Windows.Forms.Label();
			this.lblSPUID = new System.Windows.Forms.Label();
			this.lblSSoilPoolC_AG = new System.Windows.Forms.Label();
			this.lblSSoilPoolC_BG = new System.Windows.Forms.Label();
			this.lblStemSnagPoolC_HW = new System.Windows.Forms.Label();
			this.lblStemSnagPoolC_SW = new System.Windows.Forms.Label();
			this.lblSubMerchantableBiomassCarbon = new System.Windows.Forms.Label();
			this.lblSVOArea = new System.Windows.Forms.Label();
			this.lblExpr1 = new System.Windows.Forms.Label();
			this.lblTotalBiomassCarbon = new System.Windows.Forms.Label();
			this.lblTotalSoilPoolCarbon = new System.Windows.Forms.Label();
			this.lblVFSoilPoolC_AG = new System.Windows.Forms.Label();
			this.lblVFSoilPoolC_BG = new System.Windows.Forms.Label();
			this.lblYearsInState = new System.Windows.Forms.Label();
			this.editOtherBiomassCarbon = new System.Windows.Forms.TextBox();
			this.editPSoilPoolC = new System.Windows.Forms.TextBox();
			this.editSpeciesTypeID = new System.Windows.Forms.TextBox();
			this.editSPUID = new System.Windows.Forms.TextBox();
			this.editSSoilPoolC_AG = new System.Windows.Forms.TextBox();
			this.editSSoilPoolC_BG = new System.Windows.Forms.TextBox();
			this.editStemSnagPoolC_HW = new System.Windows.Forms.TextBox();
			this.editStemSnagPoolC_SW = new System.Windows.Forms.TextBox();
			this.editSubMerchantableBiomassCarbon = new System.Windows.Forms.TextBox();
			this.editSVOArea = new System.Windows.Forms.TextBox();
			this.editExpr1 = new System.Windows.Forms.TextBox();
			this.editTotalBiomassCarbon = new System.Windows.Forms.TextBox();
			this.editTotalSoilPoolCarbon = new System.Windows.Forms.TextBox();
			this.editVFSoilPoolC_AG = new System.Windows.Forms.TextBox();
			this.editVFSoilPoolC_BG = new System.Windows.Forms.TextBox();
			this.editYearsInState = new System.Windows.Forms.TextBox();
			this.btnNavFirst = new System.Windows.Forms.Button();
			this.btnNavPrev = new System.Windows.Forms.Button();
			this.lblNavLocation = new System.Windows.Forms.Label();
			this.btnNavNext = new System.Windows.Forms.Button();
			this.btnLast = new System.Windows.Forms.Button();
			this.oleDbSelectCommand1 = new System.Data.OleDb.OleDbCommand();
			this.oleDbInsertCommand1 = new System.Data.OleDb.OleDbCommand();
			this.oleDbConnection1 = new System.Data.OleDb.OleDbConnection();
			((System.ComponentModel.ISupportInitialize)(this.objSVLJoinData)).BeginInit();
			this.SuspendLayout();
			// 
			// objSVLJoinData
			// 
			this.objSVLJoinData.DataSetName = "SVLJoinData";
			this.objSVLJoinData.Locale = new System.Globalization.CultureInfo("en-US");
			// 
			// oleDbDataAdapter1
			// 
			this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
			this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
			this.oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
																										 new System.Data.Common.DataTableMapping("Table", "qrySVLAttributeBySpeciesTypeJoin", new System.Data.Common.DataColumnMapping[] {
																																																															new System.Data.Common.DataColumnMapping("Age", "Age"),
																																																															new System.Data.Common.DataColumnMapping("BlackCPool", "BlackCPool"),
																																																															new System.Data.Common.DataColumnMapping("BranchSnagPoolC_HW", "BranchSnagPoolC_HW"),
																																																															new System.Data.Common.DataColumnMapping("BranchSnagPoolC_SW", "BranchSnagPoolC_SW"),
																																																															new System.Data.Common.DataColumnMapping("ClassifierSetID", "ClassifierSetID"),
																																																															new System.Data.Common.DataColumnMapping("CoarseRootBiomassCarbon", "CoarseRootBiomassCarbon"),
																																																															new System.Data.Common.DataColumnMapping("CreationDisturbance", "CreationDisturbance"),
																																																															new System.Data.Common.DataColumnMapping("FineRootBiomassCarbon", "FineRootBiomassCarbon"),
																																																															new System.Data.Common.DataColumnMapping("FoliageBiomassCarbon", "FoliageBiomassCarbon"),
																																																															new System.Data.Common.DataColumnMapping("FSoilPoolC_AG", "FSoilPoolC_AG"),
																																																															new System.Data.Common.DataColumnMapping("FSoilPoolC_BG", "FSoilPoolC_BG"),
																																																															new System.Data.Common.DataColumnMapping("GCID", "GCID"),
																																																															new System.Data.Common.DataColumnMapping("MaturityTypeID", "MaturityTypeID"),
																																																															new System.Data.Common.DataColumnMapping("MerchantableBiomassCarbon", "MerchantableBiomassCarbon"),
																																																															new System.Data.Common.DataColumnMapping("MgmtTypeID", "MgmtTypeID"),
																																																															new System.Data.Common.DataColumnMapping("MSoilPoolC", "MSoilPoolC"),
																																																															new System.Data.Common.DataColumnMapping("OtherBiomassCarbon", "OtherBiomassCarbon"),
																																																															new System.Data.Common.DataColumnMapping("PSoilPoolC", "PSoilPoolC"),
																																																															new System.Data.Common.DataColumnMapping("SpeciesTypeID", "SpeciesTypeID"),
																																																															new System.Data.Common.DataColumnMapping("SPUID", "SPUID"),
																																																															new System.Data.Common.DataColumnMapping("SSoilPoolC_AG", "SSoilPoolC_AG"),
																																																															new System.Data.Common.DataColumnMapping("SSoilPoolC_BG", "SSoilPoolC_BG"),
																																																															new System.Data.Common.DataColumnMapping("StemSnagPoolC_HW", "StemSnagPoolC_HW"),
																																																															new System.Data.Common.DataColumnMapping("StemSnagPoolC_SW", "StemSnagPoolC_SW"),
																																																															new System.Data.Common.DataColumnMapping("SubMerchantableBiomassCarbon", "SubMerchantableBiomassCarbon"),
																																																															new System.Data.Common.DataColumnMapping("SVOArea", "SVOArea"),
																																																															new System.Data.Common.DataColumnMapping("tblSVLAttributes.StandInitID", "tblSVLAttributes.StandInitID"),
																																																															new System.Data.Common.DataColumnMapping("tblSVLAttributes.SVOID", "tblSVLAttributes.SVOID"),
																																																															new System.Data.Common.DataColumnMapping("TotalBiomassCarbon", "TotalBiomassCarbon"),
																																																															new System.Data.Common.DataColumnMapping("TotalSoilPoolCarbon", "TotalSoilPoolCarbon"),
																																																															new System.Data.Common.DataColumnMapping("VFSoilPoolC_AG", "VFSoilPoolC_AG"),
																																																															new System.Data.Common.DataColumnMapping("VFSoilPoolC_BG", "VFSoilPoolC_BG"),
																																																															new System.Data.Common.DataColumnMapping("YearsInState", "YearsInState"),
																																																															new System.Data.Common.DataColumnMapping("isKF33", "isKF33"),
																																																															new System.Data.Common.DataColumnMapping("isKF34", "isKF34"),
																																																															new System.Data.Common.DataColumnMapping("UNFCCCYear", "UNFCCCYear"),
																																																															new System.Data.Common.DataColumnMapping("UNFCCForestType", "UNFCCForestType"),
																																																															new System.Data.Common.DataColumnMapping("UNFCCProjectType", "UNFCCProjectType"),
																																																															new System.Data.Common.DataColumnMapping("YearsSinceLastDist", "YearsSinceLastDist"),
																																																															new System.Data.Common.DataColumnMapping("YearsSinceLUC", "YearsSinceLUC"),
																																																															new System.Data.Common.DataColumnMapping("projectID", "projectID")})});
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
			// lblAge
			// 
			this.lblAge.Location = new System.Drawing.Point(10, 43);
			this.lblAge.Name = "lblAge";
			this.lblAge.TabIndex = 2;
			this.lblAge.Text = "Age";
			// 
			// lblBlackCPool
			// 
			this.lblBlackCPool.Location = new System.Drawing.Point(10, 76);
			this.lblBlackCPool.Name = "lblBlackCPool";
			this.lblBlackCPool.TabIndex = 3;
			this.lblBlackCPool.Text = "BlackCPool";
			// 
			// lblBranchSnagPoolC_HW
			// 
			this.lblBranchSnagPoolC_HW.Location = new System.Drawing.Point(10, 109);
			this.lblBranchSnagPoolC_HW.Name = "lblBranchSnagPoolC_HW";
			this.lblBranchSnagPoolC_HW.TabIndex = 4;
			this.lblBranchSnagPoolC_HW.Text = "BranchSnagPoolC_HW";
			// 
			// lblBranchSnagPoolC_SW
			// 
			this.lblBranchSnagPoolC_SW.Location = new System.Drawing.Point(10, 142);
			this.lblBranchSnagPoolC_SW.Name = "lblBranchSnagPoolC_SW";
			this.lblBranchSnagPoolC_SW.TabIndex = 5;
			this.lblBranchSnagPoolC_SW.Text = "BranchSnagPoolC_SW";
			// 
			// lblClassifierSetID
			// 
			this.lblClassifierSetID.Location = new System.Drawing.Point(10, 175);
			this.lblClassifierSetID.Name = "lblClassifierSetID";
			this.lblClassifierSetID.TabIndex = 6;
			this.lblClassifierSetID.Text = "ClassifierSetID";
			// 
			// lblCoarseRootBiomassCarbon
			// 
			this.lblCoarseRootBiomassCarbon.Location = new System.Drawing.Point(10, 208);
			this.lblCoarseRootBiomassCarbon.Name = "lblCoarseRootBiomassCarbon";
			this.lblCoarseRootBiomassCarbon.TabIndex = 7;
			this.lblCoarseRootBiomassCarbon.Text = "CoarseRootBiomassCarbon";
			// 
			// lblCreationDisturbance
			// 
			this.lblCreationDisturbance.Location = new System.Drawing.Point(10, 241);
			this.lblCreationDisturbance.Name = "lblCreationDisturbance";
			this.lblCreationDisturbance.TabIndex = 8;
			this.lblCreationDisturbance.Text = "CreationDisturbance";
			// 
			// lblFineRootBiomassCarbon
			// 
			this.lblFineRootBiomassCarbon.Location = new System.Drawing.Point(10, 274);
			this.lblFineRootBiomassCarbon.Name = "lblFineRootBiomassCarbon";
			this.lblFineRootBiomassCarbon.TabIndex = 9;
			this.lblFineRootBiomassCarbon.Text = "FineRootBiomassCarbon";
			// 
			// lblFoliageBiomassCarbon
			// 
			this.lblFoliageBiomassCarbon.Location = new System.Drawing.Point(10, 307);
			this.lblFoliageBiomassCarbon.Name = "lblFoliageBiomassCarbon";
			this.lblFoliageBiomassCarbon.TabIndex = 10;
			this.lblFoliageBiomassCarbon.Text = "FoliageBiomassCarbon";
			// 
			// lblFSoilPoolC_AG
			// 
			this.lblFSoilPoolC_AG.Location = new System.Drawing.Point(10, 340);
			this.lblFSoilPoolC_AG.Name = "lblFSoilPoolC_AG";
			this.lblFSoilPoolC_AG.TabIndex = 11;
			this.lblFSoilPoolC_AG.Text = "FSoilPoolC_AG";
			// 
			// lblFSoilPoolC_BG
			// 
			this.lblFSoilPoolC_BG.Location = new System.Drawing.Point(10, 373);
			this.lblFSoilPoolC_BG.Name = "lblFSoilPoolC_BG";
			this.lblFSoilPoolC_BG.TabIndex = 12;
			this.lblFSoilPoolC_BG.Text = "FSoilPoolC_BG";
			// 
			// lblGCID
			// 
			this.lblGCID.Location = new System.Drawing.Point(10, 406);
			this.lblGCID.Name = "lblGCID";
			this.lblGCID.TabIndex = 13;
			this.lblGCID.Text = "GCID";
			// 
			// lblMaturityTypeID
			// 
			this.lblMaturityTypeID.Location = new System.Drawing.Point(10, 439);
			this.lblMaturityTypeID.Name = "lblMaturityTypeID";
			this.lblMaturityTypeID.TabIndex = 14;
			this.lblMaturityTypeID.Text = "MaturityTypeID";
			// 
			// lblMerchantableBiomassCarbon
			// 
			this.lblMerchantableBiomassCarbon.Location = new System.Drawing.Point(10, 472);
			this.lblMerchantableBiomassCarbon.Name = "lblMerchantableBiomassCarbon";
			this.lblMerchantableBiomassCarbon.TabIndex = 15;
			this.lblMerchantableBiomassCarbon.Text = "MerchantableBiomassCarbon";
			// 
			// lblMgmtTypeID
			// 
			this.lblMgmtTypeID.Location = new System.Drawing.Point(10, 505);
			this.lblMgmtTypeID.Name = "lblMgmtTypeID";
			this.lblMgmtTypeID.TabIndex = 16;
			this.lblMgmtTypeID.Text = "MgmtTypeID";
			// 
			// lblMSoilPoolC
			// 
			this.lblMSoilPoolC.Location = new System.Drawing.Point(10, 538);
			this.lblMSoilPoolC.Name = "lblMSoilPoolC";
			this.lblMSoilPoolC.TabIndex = 17;
			this.lblMSoilPoolC.Text = "MSoilPoolC";
			// 
			// editAge
			// 
			this.editAge.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.Age"));
			this.editAge.Location = new System.Drawing.Point(120, 43);
			this.editAge.Name = "editAge";
			this.editAge.TabIndex = 18;
			this.editAge.Text = "";
			// 
			// editBlackCPool
			// 
			this.editBlackCPool.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.BlackCPool"));
			this.editBlackCPool.Location = new System.Drawing.Point(120, 76);
			this.editBlackCPool.Name = "editBlackCPool";
			this.editBlackCPool.TabIndex = 19;
			this.editBlackCPool.Text = "";
			// 
			// editBranchSnagPoolC_HW
			// 
			this.editBranchSnagPoolC_HW.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.BranchSnagPoolC_HW"));
			this.editBranchSnagPoolC_HW.Location = new System.Drawing.Point(120, 109);
			this.editBranchSnagPoolC_HW.Name = "editBranchSnagPoolC_HW";
			this.editBranchSnagPoolC_HW.TabIndex = 20;
			this.editBranchSnagPoolC_HW.Text = "";
			// 
			// editBranchSnagPoolC_SW
			// 
			this.editBranchSnagPoolC_SW.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.BranchSnagPoolC_SW"));
			this.editBranchSnagPoolC_SW.Location = new System.Drawing.Point(120, 142);
			this.editBranchSnagPoolC_SW.Name = "editBranchSnagPoolC_SW";
			this.editBranchSnagPoolC_SW.TabIndex = 21;
			this.editBranchSnagPoolC_SW.Text = "";
			// 
			// editClassifierSetID
			// 
			this.editClassifierSetID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.ClassifierSetID"));
			this.editClassifierSetID.Location = new System.Drawing.Point(120, 175);
			this.editClassifierSetID.Name = "editClassifierSetID";
			this.editClassifierSetID.TabIndex = 22;
			this.editClassifierSetID.Text = "";
			// 
			// editCoarseRootBiomassCarbon
			// 
			this.editCoarseRootBiomassCarbon.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.CoarseRootBiomassCarbon"));
			this.editCoarseRootBiomassCarbon.Location = new System.Drawing.Point(120, 208);
			this.editCoarseRootBiomassCarbon.Name = "editCoarseRootBiomassCarbon";
			this.editCoarseRootBiomassCarbon.TabIndex = 23;
			this.editCoarseRootBiomassCarbon.Text = "";
			// 
			// editCreationDisturbance
			// 
			this.editCreationDisturbance.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.CreationDisturbance"));
			this.editCreationDisturbance.Location = new System.Drawing.Point(120, 241);
			this.editCreationDisturbance.Name = "editCreationDisturbance";
			this.editCreationDisturbance.TabIndex = 24;
			this.editCreationDisturbance.Text = "";
			// 
			// editFineRootBiomassCarbon
			// 
			this.editFineRootBiomassCarbon.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.FineRootBiomassCarbon"));
			this.editFineRootBiomassCarbon.Location = new System.Drawing.Point(120, 274);
			this.editFineRootBiomassCarbon.Name = "editFineRootBiomassCarbon";
			this.editFineRootBiomassCarbon.TabIndex = 25;
			this.editFineRootBiomassCarbon.Text = "";
			// 
			// editFoliageBiomassCarbon
			// 
			this.editFoliageBiomassCarbon.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.FoliageBiomassCarbon"));
			this.editFoliageBiomassCarbon.Location = new System.Drawing.Point(120, 307);
			this.editFoliageBiomassCarbon.Name = "editFoliageBiomassCarbon";
			this.editFoliageBiomassCarbon.TabIndex = 26;
			this.editFoliageBiomassCarbon.Text = "";
			// 
			// editFSoilPoolC_AG
			// 
			this.editFSoilPoolC_AG.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.FSoilPoolC_AG"));
			this.editFSoilPoolC_AG.Location = new System.Drawing.Point(120, 340);
			this.editFSoilPoolC_AG.Name = "editFSoilPoolC_AG";
			this.editFSoilPoolC_AG.TabIndex = 27;
			this.editFSoilPoolC_AG.Text = "";
			// 
			// editFSoilPoolC_BG
			// 
			this.editFSoilPoolC_BG.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.FSoilPoolC_BG"));
			this.editFSoilPoolC_BG.Location = new System.Drawing.Point(120, 373);
			this.editFSoilPoolC_BG.Name = "editFSoilPoolC_BG";
			this.editFSoilPoolC_BG.TabIndex = 28;
			this.editFSoilPoolC_BG.Text = "";
			// 
			// editGCID
			// 
			this.editGCID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.GCID"));
			this.editGCID.Location = new System.Drawing.Point(120, 406);
			this.editGCID.Name = "editGCID";
			this.editGCID.TabIndex = 29;
			this.editGCID.Text = "";
			// 
			// editMaturityTypeID
			// 
			this.editMaturityTypeID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.MaturityTypeID"));
			this.editMaturityTypeID.Location = new System.Drawing.Point(120, 439);
			this.editMaturityTypeID.Name = "editMaturityTypeID";
			this.editMaturityTypeID.TabIndex = 30;
			this.editMaturityTypeID.Text = "";
			// 
			// editMerchantableBiomassCarbon
			// 
			this.editMerchantableBiomassCarbon.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.MerchantableBiomassCarbon"));
			this.editMerchantableBiomassCarbon.Location = new System.Drawing.Point(120, 472);
			this.editMerchantableBiomassCarbon.Name = "editMerchantableBiomassCarbon";
			this.editMerchantableBiomassCarbon.TabIndex = 31;
			this.editMerchantableBiomassCarbon.Text = "";
			// 
			// editMgmtTypeID
			// 
			this.editMgmtTypeID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.MgmtTypeID"));
			this.editMgmtTypeID.Location = new System.Drawing.Point(120, 505);
			this.editMgmtTypeID.Name = "editMgmtTypeID";
			this.editMgmtTypeID.TabIndex = 32;
			this.editMgmtTypeID.Text = "";
			// 
			// editMSoilPoolC
			// 
			this.editMSoilPoolC.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.MSoilPoolC"));
			this.editMSoilPoolC.Location = new System.Drawing.Point(120, 538);
			this.editMSoilPoolC.Name = "editMSoilPoolC";
			this.editMSoilPoolC.TabIndex = 33;
			this.editMSoilPoolC.Text = "";
			// 
			// lblOtherBiomassCarbon
			// 
			this.lblOtherBiomassCarbon.Location = new System.Drawing.Point(230, 43);
			this.lblOtherBiomassCarbon.Name = "lblOtherBiomassCarbon";
			this.lblOtherBiomassCarbon.TabIndex = 34;
			this.lblOtherBiomassCarbon.Text = "OtherBiomassCarbon";
			// 
			// lblPSoilPoolC
			// 
			this.lblPSoilPoolC.Location = new System.Drawing.Point(230, 76);
			this.lblPSoilPoolC.Name = "lblPSoilPoolC";
			this.lblPSoilPoolC.TabIndex = 35;
			this.lblPSoilPoolC.Text = "PSoilPoolC";
			// 
			// lblSpeciesTypeID
			// 
			this.lblSpeciesTypeID.Location = new System.Drawing.Point(230, 109);
			this.lblSpeciesTypeID.Name = "lblSpeciesTypeID";
			this.lblSpeciesTypeID.TabIndex = 36;
			this.lblSpeciesTypeID.Text = "SpeciesTypeID";
			// 
			// lblSPUID
			// 
			this.lblSPUID.Location = new System.Drawing.Point(230, 142);
			this.lblSPUID.Name = "lblSPUID";
			this.lblSPUID.TabIndex = 37;
			this.lblSPUID.Text = "SPUID";
			// 
			// lblSSoilPoolC_AG
			// 
			this.lblSSoilPoolC_AG.Location = new System.Drawing.Point(230, 175);
			this.lblSSoilPoolC_AG.Name = "lblSSoilPoolC_AG";
			this.lblSSoilPoolC_AG.TabIndex = 38;
			this.lblSSoilPoolC_AG.Text = "SSoilPoolC_AG";
			// 
			// lblSSoilPoolC_BG
			// 
			this.lblSSoilPoolC_BG.Location = new System.Drawing.Point(230, 208);
			this.lblSSoilPoolC_BG.Name = "lblSSoilPoolC_BG";
			this.lblSSoilPoolC_BG.TabIndex = 39;
			this.lblSSoilPoolC_BG.Text = "SSoilPoolC_BG";
			// 
			// lblStemSnagPoolC_HW
			// 
			this.lblStemSnagPoolC_HW.Location = new System.Drawing.Point(230, 241);
			this.lblStemSnagPoolC_HW.Name = "lblStemSnagPoolC_HW";
			this.lblStemSnagPoolC_HW.TabIndex = 40;
			this.lblStemSnagPoolC_HW.Text = "StemSnagPoolC_HW";
			// 
			// lblStemSnagPoolC_SW
			// 
			this.lblStemSnagPoolC_SW.Location = new System.Drawing.Point(230, 274);
			this.lblStemSnagPoolC_SW.Name = "lblStemSnagPoolC_SW";
			this.lblStemSnagPoolC_SW.TabIndex = 41;
			this.lblStemSnagPoolC_SW.Text = "StemSnagPoolC_SW";
			// 
			// lblSubMerchantableBiomassCarbon
			// 
			this.lblSubMerchantableBiomassCarbon.Location = new System.Drawing.Point(230, 307);
			this.lblSubMerchantableBiomassCarbon.Name = "lblSubMerchantableBiomassCarbon";
			this.lblSubMerchantableBiomassCarbon.TabIndex = 42;
			this.lblSubMerchantableBiomassCarbon.Text = "SubMerchantableBiomassCarbon";
			// 
			// lblSVOArea
			// 
			this.lblSVOArea.Location = new System.Drawing.Point(230, 340);
			this.lblSVOArea.Name = "lblSVOArea";
			this.lblSVOArea.TabIndex = 43;
			this.lblSVOArea.Text = "SVOArea";
			// 
			// lblExpr1
			// 
			this.lblExpr1.Location = new System.Drawing.Point(230, 373);
			this.lblExpr1.Name = "lblExpr1";
			this.lblExpr1.TabIndex = 44;
			this.lblExpr1.Text = "Expr1";
			// 
			// lblTotalBiomassCarbon
			// 
			this.lblTotalBiomassCarbon.Location = new System.Drawing.Point(230, 406);
			this.lblTotalBiomassCarbon.Name = "lblTotalBiomassCarbon";
			this.lblTotalBiomassCarbon.TabIndex = 45;
			this.lblTotalBiomassCarbon.Text = "TotalBiomassCarbon";
			// 
			// lblTotalSoilPoolCarbon
			// 
			this.lblTotalSoilPoolCarbon.Location = new System.Drawing.Point(230, 439);
			this.lblTotalSoilPoolCarbon.Name = "lblTotalSoilPoolCarbon";
			this.lblTotalSoilPoolCarbon.TabIndex = 46;
			this.lblTotalSoilPoolCarbon.Text = "TotalSoilPoolCarbon";
			// 
			// lblVFSoilPoolC_AG
			// 
			this.lblVFSoilPoolC_AG.Location = new System.Drawing.Point(230, 472);
			this.lblVFSoilPoolC_AG.Name = "lblVFSoilPoolC_AG";
			this.lblVFSoilPoolC_AG.TabIndex = 47;
			this.lblVFSoilPoolC_AG.Text = "VFSoilPoolC_AG";
			// 
			// lblVFSoilPoolC_BG
			// 
			this.lblVFSoilPoolC_BG.Location = new System.Drawing.Point(230, 505);
			this.lblVFSoilPoolC_BG.Name = "lblVFSoilPoolC_BG";
			this.lblVFSoilPoolC_BG.TabIndex = 48;
			this.lblVFSoilPoolC_BG.Text = "VFSoilPoolC_BG";
			// 
			// lblYearsInState
			// 
			this.lblYearsInState.Location = new System.Drawing.Point(230, 538);
			this.lblYearsInState.Name = "lblYearsInState";
			this.lblYearsInState.TabIndex = 49;
			this.lblYearsInState.Text = "YearsInState";
			// 
			// editOtherBiomassCarbon
			// 
			this.editOtherBiomassCarbon.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.OtherBiomassCarbon"));
			this.editOtherBiomassCarbon.Location = new System.Drawing.Point(340, 43);
			this.editOtherBiomassCarbon.Name = "editOtherBiomassCarbon";
			this.editOtherBiomassCarbon.TabIndex = 50;
			this.editOtherBiomassCarbon.Text = "";
			// 
			// editPSoilPoolC
			// 
			this.editPSoilPoolC.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.PSoilPoolC"));
			this.editPSoilPoolC.Location = new System.Drawing.Point(340, 76);
			this.editPSoilPoolC.Name = "editPSoilPoolC";
			this.editPSoilPoolC.TabIndex = 51;
			this.editPSoilPoolC.Text = "";
			// 
			// editSpeciesTypeID
			// 
			this.editSpeciesTypeID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.SpeciesTypeID"));
			this.editSpeciesTypeID.Location = new System.Drawing.Point(340, 109);
			this.editSpeciesTypeID.Name = "editSpeciesTypeID";
			this.editSpeciesTypeID.TabIndex = 52;
			this.editSpeciesTypeID.Text = "";
			// 
			// editSPUID
			// 
			this.editSPUID.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.SPUID"));
			this.editSPUID.Location = new System.Drawing.Point(340, 142);
			this.editSPUID.Name = "editSPUID";
			this.editSPUID.TabIndex = 53;
			this.editSPUID.Text = "";
			// 
			// editSSoilPoolC_AG
			// 
			this.editSSoilPoolC_AG.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.SSoilPoolC_AG"));
			this.editSSoilPoolC_AG.Location = new System.Drawing.Point(340, 175);
			this.editSSoilPoolC_AG.Name = "editSSoilPoolC_AG";
			this.editSSoilPoolC_AG.TabIndex = 54;
			this.editSSoilPoolC_AG.Text = "";
			// 
			// editSSoilPoolC_BG
			// 
			this.editSSoilPoolC_BG.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.SSoilPoolC_BG"));
			this.editSSoilPoolC_BG.Location = new System.Drawing.Point(340, 208);
			this.editSSoilPoolC_BG.Name = "editSSoilPoolC_BG";
			this.editSSoilPoolC_BG.TabIndex = 55;
			this.editSSoilPoolC_BG.Text = "";
			// 
			// editStemSnagPoolC_HW
			// 
			this.editStemSnagPoolC_HW.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.StemSnagPoolC_HW"));
			this.editStemSnagPoolC_HW.Location = new System.Drawing.Point(340, 241);
			this.editStemSnagPoolC_HW.Name = "editStemSnagPoolC_HW";
			this.editStemSnagPoolC_HW.TabIndex = 56;
			this.editStemSnagPoolC_HW.Text = "";
			// 
			// editStemSnagPoolC_SW
			// 
			this.editStemSnagPoolC_SW.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.StemSnagPoolC_SW"));
			this.editStemSnagPoolC_SW.Location = new System.Drawing.Point(340, 274);
			this.editStemSnagPoolC_SW.Name = "editStemSnagPoolC_SW";
			this.editStemSnagPoolC_SW.TabIndex = 57;
			this.editStemSnagPoolC_SW.Text = "";
			// 
			// editSubMerchantableBiomassCarbon
			// 
			this.editSubMerchantableBiomassCarbon.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.SubMerchantableBiomassCarbon"));
			this.editSubMerchantableBiomassCarbon.Location = new System.Drawing.Point(340, 307);
			this.editSubMerchantableBiomassCarbon.Name = "editSubMerchantableBiomassCarbon";
			this.editSubMerchantableBiomassCarbon.TabIndex = 58;
			this.editSubMerchantableBiomassCarbon.Text = "";
			// 
			// editSVOArea
			// 
			this.editSVOArea.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.SVOArea"));
			this.editSVOArea.Location = new System.Drawing.Point(340, 340);
			this.editSVOArea.Name = "editSVOArea";
			this.editSVOArea.TabIndex = 59;
			this.editSVOArea.Text = "";
			// 
			// editExpr1
			// 
			this.editExpr1.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.Expr1"));
			this.editExpr1.Location = new System.Drawing.Point(340, 373);
			this.editExpr1.Name = "editExpr1";
			this.editExpr1.TabIndex = 60;
			this.editExpr1.Text = "";
			// 
			// editTotalBiomassCarbon
			// 
			this.editTotalBiomassCarbon.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.TotalBiomassCarbon"));
			this.editTotalBiomassCarbon.Location = new System.Drawing.Point(340, 406);
			this.editTotalBiomassCarbon.Name = "editTotalBiomassCarbon";
			this.editTotalBiomassCarbon.TabIndex = 61;
			this.editTotalBiomassCarbon.Text = "";
			// 
			// editTotalSoilPoolCarbon
			// 
			this.editTotalSoilPoolCarbon.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.TotalSoilPoolCarbon"));
			this.editTotalSoilPoolCarbon.Location = new System.Drawing.Point(340, 439);
			this.editTotalSoilPoolCarbon.Name = "editTotalSoilPoolCarbon";
			this.editTotalSoilPoolCarbon.TabIndex = 62;
			this.editTotalSoilPoolCarbon.Text = "";
			// 
			// editVFSoilPoolC_AG
			// 
			this.editVFSoilPoolC_AG.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.VFSoilPoolC_AG"));
			this.editVFSoilPoolC_AG.Location = new System.Drawing.Point(340, 472);
			this.editVFSoilPoolC_AG.Name = "editVFSoilPoolC_AG";
			this.editVFSoilPoolC_AG.TabIndex = 63;
			this.editVFSoilPoolC_AG.Text = "";
			// 
			// editVFSoilPoolC_BG
			// 
			this.editVFSoilPoolC_BG.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.VFSoilPoolC_BG"));
			this.editVFSoilPoolC_BG.Location = new System.Drawing.Point(340, 505);
			this.editVFSoilPoolC_BG.Name = "editVFSoilPoolC_BG";
			this.editVFSoilPoolC_BG.TabIndex = 64;
			this.editVFSoilPoolC_BG.Text = "";
			// 
			// editYearsInState
			// 
			this.editYearsInState.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin.YearsInState"));
			this.editYearsInState.Location = new System.Drawing.Point(340, 538);
			this.editYearsInState.Name = "editYearsInState";
			this.editYearsInState.TabIndex = 65;
			this.editYearsInState.Text = "";
			// 
			// btnNavFirst
			// 
			this.btnNavFirst.Location = new System.Drawing.Point(195, 571);
			this.btnNavFirst.Name = "btnNavFirst";
			this.btnNavFirst.Size = new System.Drawing.Size(40, 23);
			this.btnNavFirst.TabIndex = 66;
			this.btnNavFirst.Text = "w";
			this.btnNavFirst.Click += new System.EventHandler(this.btnNavFirst_Click);
			// 
			// btnNavPrev
			// 
			this.btnNavPrev.Location = new System.Drawing.Point(235, 571);
			this.btnNavPrev.Name = "btnNavPrev";
			this.btnNavPrev.Size = new System.Drawing.Size(35, 23);
			this.btnNavPrev.TabIndex = 67;
			this.btnNavPrev.Text = "<";
			this.btnNavPrev.Click += new System.EventHandler(this.btnNavPrev_Click);
			// 
			// lblNavLocation
			// 
			this.lblNavLocation.BackColor = System.Drawing.Color.White;
			this.lblNavLocation.Location = new System.Drawing.Point(270, 571);
			this.lblNavLocation.Name = "lblNavLocation";
			this.lblNavLocation.Size = new System.Drawing.Size(95, 23);
			this.lblNavLocation.TabIndex = 68;
			this.lblNavLocation.Text = "No Records";
			this.lblNavLocation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
			// 
			// btnNavNext
			// 
			this.btnNavNext.Location = new System.Drawing.Point(365, 571);
			this.btnNavNext.Name = "btnNavNext";
			this.btnNavNext.Size = new System.Drawing.Size(35, 23);
			this.btnNavNext.TabIndex = 69;
			this.btnNavNext.Text = ">";
			this.btnNavNext.Click += new System.EventHandler(this.btnNavNext_Click);
			// 
			// btnLast
			// 
			this.btnLast.Location = new System.Drawing.Point(400, 571);
			this.btnLast.Name = "btnLast";
			this.btnLast.Size = new System.Drawing.Size(40, 23);
			this.btnLast.TabIndex = 70;
			this.btnLast.Text = ">>";
			this.btnLast.Click += new System.EventHandler(this.btnLast_Click);
			// 
			// oleDbSelectCommand1
			// 
			this.oleDbSelectCommand1.CommandText = @"SELECT Age, BlackCPool, BranchSnagPoolC_HW, BranchSnagPoolC_SW, ClassifierSetID, CoarseRootBiomassCarbon, CreationDisturbance, FineRootBiomassCarbon, FoliageBiomassCarbon, FSoilPoolC_AG, FSoilPoolC_BG, GCID, MaturityTypeID, MerchantableBiomassCarbon, MgmtTypeID, MSoilPoolC, OtherBiomassCarbon, PSoilPoolC, SpeciesTypeID, SPUID, SSoilPoolC_AG, SSoilPoolC_BG, StemSnagPoolC_HW, StemSnagPoolC_SW, SubMerchantableBiomassCarbon, SVOArea, [tblSVLAttributes.StandInitID], [tblSVLAttributes.SVOID], TotalBiomassCarbon, TotalSoilPoolCarbon, VFSoilPoolC_AG, VFSoilPoolC_BG, YearsInState, isKF33, isKF34, UNFCCCYear, UNFCCForestType, UNFCCProjectType, YearsSinceLastDist, YearsSinceLUC, projectID FROM qrySVLAttributeBySpeciesTypeJoin";
			this.oleDbSelectCommand1.Connection = this.oleDbConnection1;
			// 
			// oleDbInsertCommand1
			// 
			this.oleDbInsertCommand1.CommandText = "INSERT INTO qrySVLAttributeBySpeciesTypeJoin(Age, BlackCPool, BranchSnagPoolC_HW," +
				" BranchSnagPoolC_SW, ClassifierSetID, CoarseRootBiomassCarbon, CreationDisturba" +
				"nce, FineRootBiomassCarbon, FoliageBiomassCarbon, FSoilPoolC_AG, FSoilPoolC_BG, " +
				"GCID, MaturityTypeID, MerchantableBiomassCarbon, MgmtTypeID, MSoilPoolC, OtherBi" +
				"omassCarbon, PSoilPoolC, SpeciesTypeID, SPUID, SSoilPoolC_AG, SSoilPoolC_BG, Ste" +
				"mSnagPoolC_HW, StemSnagPoolC_SW, SubMerchantableBiomassCarbon, SVOArea, [tblSVLAt" +
				"tributes.StandInitID], [tblSVLAttributes.SVOID], TotalBiomassCarbon, TotalSoilPo" +
				"olCarbon, VFSoilPoolC_AG, VFSoilPoolC_BG, YearsInState, isKF33, isKF34, UNFCCCYea" +
				"r, UNFCCForestType, UNFCCProjectType, YearsSinceLastDist, YearsSinceLUC, project" +
				"ID) VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?" +
				", ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)";
			this.oleDbInsertCommand1.Connection = this.oleDbConnection1;
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Age", System.Data.OleDb.OleDbType.SmallInt, 0, "Age"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("BlackCPool", System.Data.OleDb.OleDbType.Single, 0, "BlackCPool"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("BranchSnagPoolC_HW", System.Data.OleDb.OleDbType.Single, 0, "BranchSnagPoolC_HW"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("BranchSnagPoolC_SW", System.Data.OleDb.OleDbType.Single, 0, "BranchSnagPoolC_SW"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("ClassifierSetID", System.Data.OleDb.OleDbType.Integer, 0, "ClassifierSetID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CoarseRootBiomassCarbon", System.Data.OleDb.OleDbType.Single, 0, "CoarseRootBiomassCarbon"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("CreationDisturbance", System.Data.OleDb.OleDbType.SmallInt, 0, "CreationDisturbance"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("FineRootBiomassCarbon", System.Data.OleDb.OleDbType.Single, 0, "FineRootBiomassCarbon"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("FoliageBiomassCarbon", System.Data.OleDb.OleDbType.Single, 0, "FoliageBiomassCarbon"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("FSoilPoolC_AG", System.Data.OleDb.OleDbType.Single, 0, "FSoilPoolC_AG"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("FSoilPoolC_BG", System.Data.OleDb.OleDbType.Single, 0, "FSoilPoolC_BG"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("GCID", System.Data.OleDb.OleDbType.Integer, 0, "GCID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("MaturityTypeID", System.Data.OleDb.OleDbType.SmallInt, 0, "MaturityTypeID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("MerchantableBiomassCarbon", System.Data.OleDb.OleDbType.Single, 0, "MerchantableBiomassCarbon"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("MgmtTypeID", System.Data.OleDb.OleDbType.SmallInt, 0, "MgmtTypeID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("MSoilPoolC", System.Data.OleDb.OleDbType.Single, 0, "MSoilPoolC"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("OtherBiomassCarbon", System.Data.OleDb.OleDbType.Single, 0, "OtherBiomassCarbon"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("PSoilPoolC", System.Data.OleDb.OleDbType.Single, 0, "PSoilPoolC"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SpeciesTypeID", System.Data.OleDb.OleDbType.SmallInt, 0, "SpeciesTypeID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SPUID", System.Data.OleDb.OleDbType.Integer, 0, "SPUID"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SSoilPoolC_AG", System.Data.OleDb.OleDbType.Single, 0, "SSoilPoolC_AG"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SSoilPoolC_BG", System.Data.OleDb.OleDbType.Single, 0, "SSoilPoolC_BG"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("StemSnagPoolC_HW", System.Data.OleDb.OleDbType.Single, 0, "StemSnagPoolC_HW"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("StemSnagPoolC_SW", System.Data.OleDb.OleDbType.Single, 0, "StemSnagPoolC_SW"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SubMerchantableBiomassCarbon", System.Data.OleDb.OleDbType.Single, 0, "SubMerchantableBiomassCarbon"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("SVOArea", System.Data.OleDb.OleDbType.Double, 0, "SVOArea"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("tblSVLAttributes_StandInitID", System.Data.OleDb.OleDbType.Decimal, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(10)), ((System.Byte)(0)), "tblSVLAttributes.StandInitID", System.Data.DataRowVersion.Current, null));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("tblSVLAttributes_SVOID", System.Data.OleDb.OleDbType.Decimal, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(10)), ((System.Byte)(0)), "tblSVLAttributes.SVOID", System.Data.DataRowVersion.Current, null));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("TotalBiomassCarbon", System.Data.OleDb.OleDbType.Single, 0, "TotalBiomassCarbon"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("TotalSoilPoolCarbon", System.Data.OleDb.OleDbType.Single, 0, "TotalSoilPoolCarbon"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("VFSoilPoolC_AG", System.Data.OleDb.OleDbType.Single, 0, "VFSoilPoolC_AG"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("VFSoilPoolC_BG", System.Data.OleDb.OleDbType.Single, 0, "VFSoilPoolC_BG"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("YearsInState", System.Data.OleDb.OleDbType.SmallInt, 0, "YearsInState"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("isKF33", System.Data.OleDb.OleDbType.Boolean, 2, "isKF33"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("isKF34", System.Data.OleDb.OleDbType.Boolean, 2, "isKF34"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("UNFCCCYear", System.Data.OleDb.OleDbType.Integer, 0, "UNFCCCYear"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("UNFCCForestType", System.Data.OleDb.OleDbType.Integer, 0, "UNFCCForestType"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("UNFCCProjectType", System.Data.OleDb.OleDbType.Integer, 0, "UNFCCProjectType"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("YearsSinceLastDist", System.Data.OleDb.OleDbType.Integer, 0, "YearsSinceLastDist"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("YearsSinceLUC", System.Data.OleDb.OleDbType.Integer, 0, "YearsSinceLUC"));
			this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("projectID", System.Data.OleDb.OleDbType.Integer, 0, "projectID"));
			// 
			// oleDbConnection1
			// 
			this.oleDbConnection1.ConnectionString = "Jet OLEDB:Registry Path=;Data Source=\"C:\\CVS_NFSC\\dev\\Unified\\DB\\Templates\\InputDB_" +
				"Template.mdb\";Jet OLEDB:System database=;Jet OLEDB:Global Bulk Transactions=1;Us" +
				"er ID=Admin;Provider=\"Microsoft.Jet.OLEDB.4.0\";Jet OLEDB:Don\'t Copy Locale on Co" +
				"mpact=False;Jet OLEDB:SFP=False;Jet OLEDB:Encrypt Database=False;Jet OLEDB:Engin" +
				"e Type=5;Jet OLEDB:Compact Without Replica Repair=False;Jet OLEDB:Global Partial" +
				" Bulk Ops=2;Extended Properties=;Mode=Share Deny None;Jet OLEDB:Create System Da" +
				"tabase=False;Jet OLEDB:Database Locking Mode=0";
			// 
			// SVLJoinForm
			// 
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(442, 618);
			this.Controls.Add(this.btnLoad);
			this.Controls.Add(this.btnUpdate);
			this.Controls.Add(this.lblAge);
			this.Controls.Add(this.lblBlackCPool);
			this.Controls.Add(this.lblBranchSnagPoolC_HW);
			this.Controls.Add(this.lblBranchSnagPoolC_SW);
			this.Controls.Add(this.lblClassifierSetID);
			this.Controls.Add(this.lblCoarseRootBiomassCarbon);
			this.Controls.Add(this.lblCreationDisturbance);
			this.Controls.Add(this.lblFineRootBiomassCarbon);
			this.Controls.Add(this.lblFoliageBiomassCarbon);
			this.Controls.Add(this.lblFSoilPoolC_AG);
			this.Controls.Add(this.lblFSoilPoolC_BG);
			this.Controls.Add(this.lblGCID);
			this.Controls.Add(this.lblMaturityTypeID);
			this.Controls.Add(this.lblMerchantableBiomassCarbon);
			this.Controls.Add(this.lblMgmtTypeID);
			this.Controls.Add(this.lblMSoilPoolC);
			this.Controls.Add(this.editAge);
			this.Controls.Add(this.editBlackCPool);
			this.Controls.Add(this.editBranchSnagPoolC_HW);
			this.Controls.Add(this.editBranchSnagPoolC_SW);
			this.Controls.Add(this.editClassifierSetID);
			this.Controls.Add(this.editCoarseRootBiomassCarbon);
			this.Controls.Add(this.editCreationDisturbance);
			this.Controls.Add(this.editFineRootBiomassCarbon);
			this.Controls.Add(this.editFoliageBiomassCarbon);
			this.Controls.Add(this.editFSoilPoolC_AG);
			this.Controls.Add(this.editFSoilPoolC_BG);
			this.Controls.Add(this.editGCID);
			this.Controls.Add(this.editMaturityTypeID);
			this.Controls.Add(this.editMerchantableBiomassCarbon);
			this.Controls.Add(this.editMgmtTypeID);
			this.Controls.Add(this.editMSoilPoolC);
			this.Controls.Add(this.lblOtherBiomassCarbon);
			this.Controls.Add(this.lblPSoilPoolC);
			this.Controls.Add(this.lblSpeciesTypeID);
			this.Controls.Add(this.lblSPUID);
			this.Controls.Add(this.lblSSoilPoolC_AG);
			this.Controls.Add(this.lblSSoilPoolC_BG);
			this.Controls.Add(this.lblStemSnagPoolC_HW);
			this.Controls.Add(this.lblStemSnagPoolC_SW);
			this.Controls.Add(this.lblSubMerchantableBiomassCarbon);
			this.Controls.Add(this.lblSVOArea);
			this.Controls.Add(this.lblExpr1);
			this.Controls.Add(this.lblTotalBiomassCarbon);
			this.Controls.Add(this.lblTotalSoilPoolCarbon);
			this.Controls.Add(this.lblVFSoilPoolC_AG);
			this.Controls.Add(this.lblVFSoilPoolC_BG);
			this.Controls.Add(this.lblYearsInState);
			this.Controls.Add(this.editOtherBiomassCarbon);
			this.Controls.Add(this.editPSoilPoolC);
			this.Controls.Add(this.editSpeciesTypeID);
			this.Controls.Add(this.editSPUID);
			this.Controls.Add(this.editSSoilPoolC_AG);
			this.Controls.Add(this.editSSoilPoolC_BG);
			this.Controls.Add(this.editStemSnagPoolC_HW);
			this.Controls.Add(this.editStemSnagPoolC_SW);
			this.Controls.Add(this.editSubMerchantableBiomassCarbon);
			this.Controls.Add(this.editSVOArea);
			this.Controls.Add(this.editExpr1);
			this.Controls.Add(this.editTotalBiomassCarbon);
			this.Controls.Add(this.editTotalSoilPoolCarbon);
			this.Controls.Add(this.editVFSoilPoolC_AG);
			this.Controls.Add(this.editVFSoilPoolC_BG);
			this.Controls.Add(this.editYearsInState);
			this.Controls.Add(this.btnNavFirst);
			this.Controls.Add(this.btnNavPrev);
			this.Controls.Add(this.lblNavLocation);
			this.Controls.Add(this.btnNavNext);
			this.Controls.Add(this.btnLast);
			this.Name = "SVLJoinForm";
			this.Text = "SVL Dumper";
			((System.ComponentModel.ISupportInitialize)(this.objSVLJoinData)).EndInit();
			this.ResumeLayout(false);

		}
		#endregion

		#region Handlers for Navigation/Event Buttons

		#region Collection/Cursor Position Changed

		#endregion

		#region Collection/Cursor Load and Update

		/// <summary>
		/// Constraints are turned off while filling so rows can load in any order. The finally
		/// block turns them back on even when Fill throws, and ADO.NET raises ConstraintException
		/// at that point if the loaded rows break a constraint.
		/// </summary>
		public void FillDataSet(SVLJoinData dataSet)
		{
			lock (this) 
			{
				dataSet.EnforceConstraints = false;
				try 
				{
					oleDbDataAdapter1.Fill(dataSet);
				}
				catch (Exception Ex)
				{
					throw;
				}
				finally 
				{
					dataSet.EnforceConstraints = true;
				}
			}
		}

		/// <summary>
		/// Does nothing when ChangedRows is null; otherwise the adapter runs its command for each
		/// row whose state calls for one.
		/// </summary>
		public void UpdateDataSource(SVLJoinData ChangedRows) 
		{
			try 
			{
				//
				// Update the Database with the Changed Rows.
				//
				if(ChangedRows != null) 
				{
					oleDbDataAdapter1.Update(ChangedRows);
				}
			}
			catch (Exception Ex)
			{
				throw;
			}
		}

		/// <summary>
		/// Fills a separate dataset first, so a failed query throws before the bound data is
		/// touched. Only after that succeeds is the bound dataset cleared and the new rows merged
		/// in.
		/// </summary>
		public void LoadDataSet()
		{
			lock (this) 
			{
				SVLJoinData l_objSVLJoinData = new SVLJoinData();
				try 
				{
					FillDataSet(l_objSVLJoinData);
				}
				catch (Exception Ex)
				{
					throw;
				}
				try 
				{
					objSVLJoinData.Clear();
					objSVLJoinData.Merge(l_objSVLJoinData);
				}
				catch (Exception Ex)
				{
					throw;
				}
			}
		}

		/// <summary>
		/// Commits and saves the user's edits. Without EndCurrentEdit the value still being typed
		/// into a text box would not be in the row, and GetChanges would miss it. GetChanges
		/// returns null when no row changed, which skips the database call.
		/// </summary>
		public void UpdateDataSet() 
		{
			lock (this) 
			{
				SVLJoinData l_objSVLJoinData = new SVLJoinData();
				// force the current position to be committed in edit mode
				this.BindingContext[objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin"].EndCurrentEdit();
				// make a dataset containing only the changes
				l_objSVLJoinData = (SVLJoinData)objSVLJoinData.GetChanges();

				//
				// Only update if changes were detected.
				//

				if(l_objSVLJoinData != null)
				{
					try 
					{
						UpdateDataSource(l_objSVLJoinData);
						// Merging the sent copy back carries any values set during the update into
						// the bound rows. AcceptChanges then marks every row unchanged, so the
						// next UpdateDataSet does not send them again.
						objSVLJoinData.Merge(l_objSVLJoinData);
						objSVLJoinData.AcceptChanges();
					}
					catch (Exception Ex)
					{
						throw;
					}
				}
			}
		}




		private void objSVLJoinData_PositionChanged()
		{	
			// Position is zero-based and shown plus one: Position 0 with Count 5 shows "1 of  5";
			// an empty table has Position -1 and Count 0, so it shows "0 of  0".
			lblNavLocation.Text = (this.BindingContext[objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin"].Position + 1) + " of  " + this.BindingContext[objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin"].Count;
		}

		private void btnNavNext_Click(object sender, System.EventArgs e)
		{
			// The currency manager keeps Position within the rows, so pressing next on the last
			// row leaves the position there.
			this.BindingContext[objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin"].Position = this.BindingContext[objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin"].Position + 1;
			objSVLJoinData_PositionChanged();
		}

		private void btnNavPrev_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin"].Position = this.BindingContext[objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin"].Position -1;
			objSVLJoinData_PositionChanged();
		}

		private void btnLast_Click(object sender, System.EventArgs e)
		{
			// Uses the table's row count: with 10 rows the position becomes 9.
			this.BindingContext[objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin"].Position = objSVLJoinData.Tables["qrySVLAttributeBySpeciesTypeJoin"].Rows.Count -1;	
			objSVLJoinData_PositionChanged();
		}

		private void btnNavFirst_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[objSVLJoinData, "qrySVLAttributeBySpeciesTypeJoin"].Position = 0;	
			objSVLJoinData_PositionChanged();
		}

		/// <summary>
		/// Load errors are shown in a message box instead of being thrown, and the location label
		/// is refreshed either way.
		/// </summary>
		private void btnLoad_Click(object sender, System.EventArgs e)
		{	
			try 
			{
				LoadDataSet();					
			}
			catch (Exception Ex)
			{
				System.Windows.Forms.MessageBox.Show(Ex.Message);
			}
			objSVLJoinData_PositionChanged();
		}

		/// <summary>
		/// Save errors are reported the same way as load errors, leaving the bound rows with their
		/// pending changes.
		/// </summary>
		private void btnUpdate_Click(object sender, System.EventArgs e)
		{	
			try 
			{
				UpdateDataSet();
			}
			catch (Exception Ex)
			{
				System.Windows.Forms.MessageBox.Show(Ex.Message);
			}
			objSVLJoinData_PositionChanged();
		}

		#endregion

		#endregion
		#region Generated Forms Helper code

		/// <summary>
		/// Reading this may create the form, connect it and load all rows, because it goes through
		/// GetInstance.
		/// </summary>
		public static System.Data.OleDb.OleDbConnection Connection
		{
			get
			{
				return GetInstance.oleDbConnection1;
			}
		}
		public static SVLJoinData.qrySVLAttributeBySpeciesTypeJoinDataTable Table
		{
			get
			{
				// Locks on the dataset object, the same lock StandInitIDColumnName takes.
				lock (GetInstance.DataSet)
				{
					return GetInstance.DataSet.qrySVLAttributeBySpeciesTypeJoin;
				}
			}
		}
		/// <summary>
		/// Static and separate from the protected Dispose(bool) override; it disposes the shared
		/// form only if it is still alive.
		/// </summary>
		public static void Dispose()
		{
			if ((theForm != null) && (!theForm.IsDisposed))
			{
				((System.ComponentModel.Component)theForm).Dispose();
				theForm = null;
			}
		}
		public static SVLJoinForm GetInstance
		{
			get
			{
				// A new form is connected to the global input database and loaded before it is
				// returned, under a lock on the new instance.
				if ((theForm == null) || (theForm.IsDisposed == true)) 
				{
					theForm = new SVLJoinForm();
					lock (theForm) 
					{
						GeneratedDataset.Utilities.ConnectToGlobalInputDb(theForm.oleDbConnection1);
						theForm.LoadDataSet();
					}
				}
				else
				{
					lock (theForm) 
					{
						// For an existing form, the shared utility decides from the connection and
						// adapter whether the data must be reloaded.
						if (GeneratedDataset.Utilities.ConnectionChangedRequiresReload(
							theForm.oleDbConnection1, theForm.oleDbDataAdapter1, null))
						{
							theForm.LoadDataSet();
						}
					}
				}
				return theForm;
			}
		}

		#endregion

		#region Helper Functions

		public SVLJoinData DataSet
		{
			get
			{
				return objSVLJoinData;
			}
		}
		/// <summary>
		/// Returns the dataset's name for the tblSVLAttributes.StandInitID column, taken from the
		/// shared instance.
		/// </summary>
		public static string StandInitIDColumnName
		{
			get
			{
				lock (GetInstance.DataSet)
				{
					return GetInstance.DataSet.qrySVLAttributeBySpeciesTypeJoin._tblSVLAttributes_StandInitIDColumn.ColumnName;
				}
			}
		}

		/// <summary>
		/// Deletes every tblSVLAttributes row whose StandInitID equals standInitID, using the
		/// database file at PassedDBPath rather than the form's own connection.
		/// </summary>
		public int DeleteAllForestRecords(
			int standInitID, 
			string PassedDBPath)
		{
			lock (this) 
			{
				// Reloads the bound data before the delete.
				LoadDataSet();
				System.Text.StringBuilder tmpBuilder = new System.Text.StringBuilder();
				// The connection string is built from the Jet provider and the given path only, so
				// none of the other Jet options on oleDbConnection1 apply here.
				tmpBuilder.AppendFormat("Provider=Microsoft.Jet.OLEDB.4.0; Data Source={0};", PassedDBPath);
				string ConnectionString = tmpBuilder.ToString();

				// Resets the builder so it can be reused for the command text.
				tmpBuilder.Length = 0;
				System.Data.OleDb.OleDbConnection tmpConnection = new System.Data.OleDb.OleDbConnection( ConnectionString );
				// OleDb parameters are positional: the single ? takes the value of the one
				// parameter added next.
				tmpBuilder.Append("DELETE tblSVLAttributes.*, tblSVLAttributes.StandInitID FROM tblSVLAttributes WHERE (((tblSVLAttributes.StandInitID)=?))");
				string CommandTextString = tmpBuilder.ToString();
				System.Data.OleDb.OleDbCommand tmpCommand = new System.Data.OleDb.OleDbCommand( CommandTextString, tmpConnection );
				tmpCommand.Parameters.AddWithValue("StandInitID", standInitID);
				tmpCommand.Connection.Open();
				tmpCommand.ExecuteNonQuery();
				tmpCommand.Connection.Close();
				// Sends any pending local changes, which after the reload above are usually none.
				UpdateDataSet();
			}
			// Disposes the two other forms before reading the row count.
			GeneratedDataset.SVLBySpeciesTypeForm.DisposeFrm();
			GeneratedDataset.SVLAttributeForm.DisposeFrm();
			// The returned count is read through SVLBySpeciesTypeForm.Table after that form was
			// disposed.
			return GeneratedDataset.SVLBySpeciesTypeForm.Table.Rows.Count;
		}
		#endregion

}
}	
