/*
 * Edits and stores a table of ten double coefficients kept in an Access database and read through
 * OLE DB, both as an interactive form and as a shared data holder. The static GetInstance builds
 * one form, fills its typed dataset, and reloads it when Utilities reports a connection change.
 * The static AddRow, UpdateRow and DeleteRow methods save through that same instance. The buttons
 * move, add, delete and cancel rows through the BindingContext currency manager for
 * tblClimateEffectsDefault. Update sends only the changed rows to the adapter and then marks them
 * unchanged.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Data.OleDb;
using System.Drawing;
using System.Diagnostics;
using System.Windows.Forms;
using Global;

namespace ArchiveIndexDataset
{
	public class ClimateEffectsDefaultForm : System.Windows.Forms.Form
	{
		private System.Data.OleDb.OleDbCommand oleDbSelectCommand1;
		private System.Data.OleDb.OleDbCommand oleDbInsertCommand1;
		private System.Data.OleDb.OleDbConnection oleDbConnection1;
		private System.Data.OleDb.OleDbDataAdapter oleDbDataAdapter1;
		/// <summary>
		/// Every text box binds to this dataset's table, so loading refills this same object
		/// instead of replacing it.
		/// </summary>
		private ArchiveIndexDataset.ClimateEffectsDefaultData objClimateEffectsDefaultData;
		private System.Windows.Forms.Button btnLoad;
		private System.Windows.Forms.Button btnUpdate;
		private System.Windows.Forms.Button btnCancelAll;
		private System.Windows.Forms.Label lblGrowthIntercept;
		private System.Windows.Forms.Label lblGrowthSlope;
		private System.Windows.Forms.Label lblPrecipOnFireIntercept;
		private System.Windows.Forms.Label lblPrecipOnFireSlope;
		private System.Windows.Forms.Label lblPrecipOnInsectsIntercept;
		private System.Windows.Forms.TextBox editGrowthIntercept;
		private System.Windows.Forms.TextBox editGrowthSlope;
		private System.Windows.Forms.TextBox editPrecipOnFireIntercept;
		private System.Windows.Forms.TextBox editPrecipOnFireSlope;
		private System.Windows.Forms.TextBox editPrecipOnInsectsIntercept;
		private System.Windows.Forms.Label lblPrecipOnInsectsSlope;
		private System.Windows.Forms.Label lblTempOnFireIntercept;
		private System.Windows.Forms.Label lblTempOnFireSlope;
		private System.Windows.Forms.Label lblTempOnInsectsIntercept;
		private System.Windows.Forms.Label lblTempOnInsectsSlope;
		private System.Windows.Forms.TextBox editPrecipOnInsectsSlope;
		private System.Windows.Forms.TextBox editTempOnFireIntercept;
		private System.Windows.Forms.TextBox editTempOnFireSlope;
		private System.Windows.Forms.TextBox editTempOnInsectsIntercept;
		private System.Windows.Forms.TextBox editTempOnInsectsSlope;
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
		private System.ComponentModel.Container components;
		/// <summary>
		/// The single shared form, null until GetInstance first runs and again after DisposeFrm.
		/// </summary>
		private static ClimateEffectsDefaultForm theForm;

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

		#region Windows Form Designer generated code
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
            this.objClimateEffectsDefaultData = new ArchiveIndexDataset.ClimateEffectsDefaultData();
            this.btnLoad = new System.Windows.Forms.Button();
            this.btnUpdate = new System.Windows.Forms.Button();
            this.btnCancelAll = new System.Windows.Forms.Button();
            this.lblGrowthIntercept = new System.Windows.Forms.Label();
            this.lblGrowthSlope = new System.Windows.Forms.Label();
            this.lblPrecipOnFireIntercept = new System.Windows.Forms.Label();
            this.lblPrecipOnFireSlope = new System.Windows.Forms.Label();
            this.lblPrecipOnInsectsIntercept = new System.Windows.Forms.Label();
            this.editGrowthIntercept = new System.Windows.Forms.TextBox();
            this.editGrowthSlope = new System.Windows.Forms.TextBox();
            this.editPrecipOnFireIntercept = new System.Windows.Forms.TextBox();
            this.editPrecipOnFireSlope = new System.Windows.Forms.TextBox();
            this.editPrecipOnInsectsIntercept = new System.Windows.Forms.TextBox();
            this.lblPrecipOnInsectsSlope = new System.Windows.Forms.Label();
            this.lblTempOnFireIntercept = new System.Windows.Forms.Label();
            this.lblTempOnFireSlope = new System.Windows.Forms.Label();
            this.lblTempOnInsectsIntercept = new System.Windows.Forms.Label();
            this.lblTempOnInsectsSlope = new System.Windows.Forms.Label();
            this.editPrecipOnInsectsSlope = new System.Windows.Forms.TextBox();
            this.editTempOnFireIntercept = new System.Windows.Forms.TextBox();
            this.editTempOnFireSlope = new System.Windows.Forms.TextBox();
            this.editTempOnInsectsIntercept = new System.Windows.Forms.TextBox();
            this.editTempOnInsectsSlope = new System.Windows.Forms.TextBox();
            this.btnNavFirst = new System.Windows.Forms.Button();
            this.btnNavPrev = new System.Windows.Forms.Button();
            this.lblNavLocation = new System.Windows.Forms.Label();
            this.btnNavNext = new System.Windows.Forms.Button();
            this.btnLast = new System.Windows.Forms.Button();
            this.btnAdd = new System.Windows.Forms.Button();
            this.btnDelete = new System.Windows.Forms.Button();
            this.btnCancel = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.objClimateEffectsDefaultData)).BeginInit();
            this.SuspendLayout();
            // 
            // oleDbSelectCommand1
            // 
            this.oleDbSelectCommand1.CommandText = "SELECT GrowthIntercept, GrowthSlope, PrecipOnFireIntercept, PrecipOnFireSlope, Pr" +
                "ecipOnInsectsIntercept, PrecipOnInsectsSlope, TempOnFireIntercept, TempOnFireSlo" +
                "pe, TempOnInsectsIntercept, TempOnInsectsSlope FROM tblClimateEffectsDefault";
            this.oleDbSelectCommand1.Connection = this.oleDbConnection1;
            // 
            // oleDbInsertCommand1
            // 
            this.oleDbInsertCommand1.CommandText = "INSERT INTO tblClimateEffectsDefault(GrowthIntercept, GrowthSlope, PrecipOnFireIntercept, PrecipOnFireSlope, PrecipOnInsectsIntercept, " +
                "PrecipOnInsectsSlope, TempOnFireIntercept, TempOnFireSlope, TempOnInsectsIntercept, TempOnInsectsSlope) VALUES (?, ?, ?, ?, ?, " +
                "?, ?, ?, ?, ?)";
            this.oleDbInsertCommand1.Connection = this.oleDbConnection1;
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("GrowthIntercept", System.Data.OleDb.OleDbType.Double, 0, "GrowthIntercept"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("GrowthSlope", System.Data.OleDb.OleDbType.Double, 0, "GrowthSlope"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("PrecipOnFireIntercept", System.Data.OleDb.OleDbType.Double, 0, "PrecipOnFireIntercept"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("PrecipOnFireSlope", System.Data.OleDb.OleDbType.Double, 0, "PrecipOnFireSlope"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("PrecipOnInsectsIntercept", System.Data.OleDb.OleDbType.Double, 0, "PrecipOnInsectsIntercept"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("PrecipOnInsectsSlope", System.Data.OleDb.OleDbType.Double, 0, "PrecipOnInsectsSlope"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("TempOnFireIntercept", System.Data.OleDb.OleDbType.Double, 0, "TempOnFireIntercept"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("TempOnFireSlope", System.Data.OleDb.OleDbType.Double, 0, "TempOnFireSlope"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("TempOnInsectsIntercept", System.Data.OleDb.OleDbType.Double, 0, "TempOnInsectsIntercept"));
            this.oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("TempOnInsectsSlope", System.Data.OleDb.OleDbType.Double, 0, "TempOnInsectsSlope"));
            // 
            // oleDbConnection1
            // 
            this.oleDbConnection1.ConnectionString = @"Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Data Source=""C:\CVS_Bilingual_Beta\dev\Unified\DB\ArchiveIndex_Beta_Install.mdb"";Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=""Microsoft.Jet.OLEDB.4.0"";Jet OLEDB:System database=;Jet OLEDB:SFP=False;persist security info=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False";
            // 
            // oleDbDataAdapter1
            // 
            this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
            // The table has no key column, so rows are matched on their original values.
            ArchiveDataForm<ClimateEffectsDefaultData>.SetUpdateAndDeleteCommands(this.oleDbDataAdapter1, this.objClimateEffectsDefaultData.tblClimateEffectsDefault, this.oleDbConnection1);
            this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
            this.oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
                                                                                                        new System.Data.Common.DataTableMapping("Table", "tblClimateEffectsDefault", new System.Data.Common.DataColumnMapping[] {
                                                                                                                                                                                                                    new System.Data.Common.DataColumnMapping("GrowthIntercept", "GrowthIntercept"),
                                                                                                                                                                                                                    new System.Data.Common.DataColumnMapping("GrowthSlope", "GrowthSlope"),
                                                                                                                                                                                                                    new System.Data.Common.DataColumnMapping("PrecipOnFireIntercept", "PrecipOnFireIntercept"),
                                                                                                                                                                                                                    new System.Data.Common.DataColumnMapping("PrecipOnFireSlope", "PrecipOnFireSlope"),
                                                                                                                                                                                                                    new System.Data.Common.DataColumnMapping("PrecipOnInsectsIntercept", "PrecipOnInsectsIntercept"),
                                                                                                                                                                                                                    new System.Data.Common.DataColumnMapping("PrecipOnInsectsSlope", "PrecipOnInsectsSlope"),
                                                                                                                                                                                                                    new System.Data.Common.DataColumnMapping("TempOnFireIntercept", "TempOnFireIntercept"),
                                                                                                                                                                                                                    new System.Data.Common.DataColumnMapping("TempOnFireSlope", "TempOnFireSlope"),
                                                                                                                                                                                                                    new System.Data.Common.DataColumnMapping("TempOnInsectsIntercept", "TempOnInsectsIntercept"),
                                                                                                                                                                                                                    new System.Data.Common.DataColumnMapping("TempOnInsectsSlope", "TempOnInsectsSlope")})});
            // 
            // objClimateEffectsDefaultData
            // 
            this.objClimateEffectsDefaultData.DataSetName = "ClimateEffectsDefaultData";
            this.objClimateEffectsDefaultData.Locale = new System.Globalization.CultureInfo("en-CA");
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
            // lblGrowthIntercept
            // 
            this.lblGrowthIntercept.Location = new System.Drawing.Point(10, 76);
            this.lblGrowthIntercept.Name = "lblGrowthIntercept";
            this.lblGrowthIntercept.TabIndex = 3;
            this.lblGrowthIntercept.Text = "GrowthIntercept";
            // 
            // lblGrowthSlope
            // 
            this.lblGrowthSlope.Location = new System.Drawing.Point(10, 109);
            this.lblGrowthSlope.Name = "lblGrowthSlope";
            this.lblGrowthSlope.TabIndex = 4;
            this.lblGrowthSlope.Text = "GrowthSlope";
            // 
            // lblPrecipOnFireIntercept
            // 
            this.lblPrecipOnFireIntercept.Location = new System.Drawing.Point(10, 142);
            this.lblPrecipOnFireIntercept.Name = "lblPrecipOnFireIntercept";
            this.lblPrecipOnFireIntercept.TabIndex = 5;
            this.lblPrecipOnFireIntercept.Text = "PrecipOnFireIntercept";
            // 
            // lblPrecipOnFireSlope
            // 
            this.lblPrecipOnFireSlope.Location = new System.Drawing.Point(10, 175);
            this.lblPrecipOnFireSlope.Name = "lblPrecipOnFireSlope";
            this.lblPrecipOnFireSlope.TabIndex = 6;
            this.lblPrecipOnFireSlope.Text = "PrecipOnFireSlope";
            // 
            // lblPrecipOnInsectsIntercept
            // 
            this.lblPrecipOnInsectsIntercept.Location = new System.Drawing.Point(10, 208);
            this.lblPrecipOnInsectsIntercept.Name = "lblPrecipOnInsectsIntercept";
            this.lblPrecipOnInsectsIntercept.TabIndex = 7;
            this.lblPrecipOnInsectsIntercept.Text = "PrecipOnInsectsIntercept";
            // 
            // editGrowthIntercept
            // 
            this.editGrowthIntercept.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objClimateEffectsDefaultData, "tblClimateEffectsDefault.GrowthIntercept"));
            this.editGrowthIntercept.Location = new System.Drawing.Point(120, 76);
            this.editGrowthIntercept.Name = "editGrowthIntercept";
            this.editGrowthIntercept.TabIndex = 8;
            this.editGrowthIntercept.Text = "";
            // 
            // editGrowthSlope
            // 
            this.editGrowthSlope.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objClimateEffectsDefaultData, "tblClimateEffectsDefault.GrowthSlope"));
            this.editGrowthSlope.Location = new System.Drawing.Point(120, 109);
            this.editGrowthSlope.Name = "editGrowthSlope";
            this.editGrowthSlope.TabIndex = 9;
            this.editGrowthSlope.Text = "";
            // 
            // editPrecipOnFireIntercept
            // 
            this.editPrecipOnFireIntercept.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objClimateEffectsDefaultData, "tblClimateEffectsDefault.PrecipOnFireIntercept"));
            this.editPrecipOnFireIntercept.Location = new System.Drawing.Point(120, 142);
            this.editPrecipOnFireIntercept.Name = "editPrecipOnFireIntercept";
            this.editPrecipOnFireIntercept.TabIndex = 10;
            this.editPrecipOnFireIntercept.Text = "";
            // 
            // editPrecipOnFireSlope
            // 
            this.editPrecipOnFireSlope.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objClimateEffectsDefaultData, "tblClimateEffectsDefault.PrecipOnFireSlope"));
            this.editPrecipOnFireSlope.Location = new System.Drawing.Point(120, 175);
            this.editPrecipOnFireSlope.Name = "editPrecipOnFireSlope";
            this.editPrecipOnFireSlope.TabIndex = 11;
            this.editPrecipOnFireSlope.Text = "";
            // 
            // editPrecipOnInsectsIntercept
            // 
            this.editPrecipOnInsectsIntercept.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objClimateEffectsDefaultData, "tblClimateEffectsDefault.PrecipOnInsectsIntercept"));
            this.editPrecipOnInsectsIntercept.Location = new System.Drawing.Point(120, 208);
            this.editPrecipOnInsectsIntercept.Name = "editPrecipOnInsectsIntercept";
            this.editPrecipOnInsectsIntercept.TabIndex = 12;
            this.editPrecipOnInsectsIntercept.Text = "";
            // 
            // lblPrecipOnInsectsSlope
            // 
            this.lblPrecipOnInsectsSlope.Location = new System.Drawing.Point(230, 76);
            this.lblPrecipOnInsectsSlope.Name = "lblPrecipOnInsectsSlope";
            this.lblPrecipOnInsectsSlope.TabIndex = 13;
            this.lblPrecipOnInsectsSlope.Text = "PrecipOnInsectsSlope";
            // 
            // lblTempOnFireIntercept
            // 
            this.lblTempOnFireIntercept.Location = new System.Drawing.Point(230, 109);
            this.lblTempOnFireIntercept.Name = "lblTempOnFireIntercept";
            this.lblTempOnFireIntercept.TabIndex = 14;
            this.lblTempOnFireIntercept.Text = "TempOnFireIntercept";
            // 
            // lblTempOnFireSlope
            // 
            this.lblTempOnFireSlope.Location = new System.Drawing.Point(230, 142);
            this.lblTempOnFireSlope.Name = "lblTempOnFireSlope";
            this.lblTempOnFireSlope.TabIndex = 15;
            this.lblTempOnFireSlope.Text = "TempOnFireSlope";
            // 
            // lblTempOnInsectsIntercept
            // 
            this.lblTempOnInsectsIntercept.Location = new System.Drawing.Point(230, 175);
            this.lblTempOnInsectsIntercept.Name = "lblTempOnInsectsIntercept";
            this.lblTempOnInsectsIntercept.TabIndex = 16;
            this.lblTempOnInsectsIntercept.Text = "TempOnInsectsIntercept";
            // 
            // lblTempOnInsectsSlope
            // 
            this.lblTempOnInsectsSlope.Location = new System.Drawing.Point(230, 208);
            this.lblTempOnInsectsSlope.Name = "lblTempOnInsectsSlope";
            this.lblTempOnInsectsSlope.TabIndex = 17;
            this.lblTempOnInsectsSlope.Text = "TempOnInsectsSlope";
            // 
            // editPrecipOnInsectsSlope
            // 
            this.editPrecipOnInsectsSlope.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objClimateEffectsDefaultData, "tblClimateEffectsDefault.PrecipOnInsectsSlope"));
            this.editPrecipOnInsectsSlope.Location = new System.Drawing.Point(340, 76);
            this.editPrecipOnInsectsSlope.Name = "editPrecipOnInsectsSlope";
            this.editPrecipOnInsectsSlope.TabIndex = 18;
            this.editPrecipOnInsectsSlope.Text = "";
            // 
            // editTempOnFireIntercept
            // 
            this.editTempOnFireIntercept.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objClimateEffectsDefaultData, "tblClimateEffectsDefault.TempOnFireIntercept"));
            this.editTempOnFireIntercept.Location = new System.Drawing.Point(340, 109);
            this.editTempOnFireIntercept.Name = "editTempOnFireIntercept";
            this.editTempOnFireIntercept.TabIndex = 19;
            this.editTempOnFireIntercept.Text = "";
            // 
            // editTempOnFireSlope
            // 
            this.editTempOnFireSlope.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objClimateEffectsDefaultData, "tblClimateEffectsDefault.TempOnFireSlope"));
            this.editTempOnFireSlope.Location = new System.Drawing.Point(340, 142);
            this.editTempOnFireSlope.Name = "editTempOnFireSlope";
            this.editTempOnFireSlope.TabIndex = 20;
            this.editTempOnFireSlope.Text = "";
            // 
            // editTempOnInsectsIntercept
            // 
            this.editTempOnInsectsIntercept.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objClimateEffectsDefaultData, "tblClimateEffectsDefault.TempOnInsectsIntercept"));
            this.editTempOnInsectsIntercept.Location = new System.Drawing.Point(340, 175);
            this.editTempOnInsectsIntercept.Name = "editTempOnInsectsIntercept";
            this.editTempOnInsectsIntercept.TabIndex = 21;
            this.editTempOnInsectsIntercept.Text = "";
            // 
            // editTempOnInsectsSlope
            // 
            this.editTempOnInsectsSlope.DataBindings.Add(new System.Windows.Forms.Binding("Text", this.objClimateEffectsDefaultData, "tblClimateEffectsDefault.TempOnInsectsSlope"));
            this.editTempOnInsectsSlope.Location = new System.Drawing.Point(340, 208);
            this.editTempOnInsectsSlope.Name = "editTempOnInsectsSlope";
            this.editTempOnInsectsSlope.TabIndex = 22;
            this.editTempOnInsectsSlope.Text = "";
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
            // ClimateEffectsDefaultForm
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(442, 315);
            this.Controls.Add(this.btnLoad);
            this.Controls.Add(this.btnUpdate);
            this.Controls.Add(this.btnCancelAll);
            this.Controls.Add(this.lblGrowthIntercept);
            this.Controls.Add(this.lblGrowthSlope);
            this.Controls.Add(this.lblPrecipOnFireIntercept);
            this.Controls.Add(this.lblPrecipOnFireSlope);
            this.Controls.Add(this.lblPrecipOnInsectsIntercept);
            this.Controls.Add(this.editGrowthIntercept);
            this.Controls.Add(this.editGrowthSlope);
            this.Controls.Add(this.editPrecipOnFireIntercept);
            this.Controls.Add(this.editPrecipOnFireSlope);
            this.Controls.Add(this.editPrecipOnInsectsIntercept);
            this.Controls.Add(this.lblPrecipOnInsectsSlope);
            this.Controls.Add(this.lblTempOnFireIntercept);
            this.Controls.Add(this.lblTempOnFireSlope);
            this.Controls.Add(this.lblTempOnInsectsIntercept);
            this.Controls.Add(this.lblTempOnInsectsSlope);
            this.Controls.Add(this.editPrecipOnInsectsSlope);
            this.Controls.Add(this.editTempOnFireIntercept);
            this.Controls.Add(this.editTempOnFireSlope);
            this.Controls.Add(this.editTempOnInsectsIntercept);
            this.Controls.Add(this.editTempOnInsectsSlope);
            this.Controls.Add(this.btnNavFirst);
            this.Controls.Add(this.btnNavPrev);
            this.Controls.Add(this.lblNavLocation);
            this.Controls.Add(this.btnNavNext);
            this.Controls.Add(this.btnLast);
            this.Controls.Add(this.btnAdd);
            this.Controls.Add(this.btnDelete);
            this.Controls.Add(this.btnCancel);
            this.Name = "ClimateEffectsDefaultForm";
            this.Text = "ClimateEffectsDefaultForm";
            ((System.ComponentModel.ISupportInitialize)(this.objClimateEffectsDefaultData)).EndInit();
            this.ResumeLayout(false);

        }
		#endregion

		public void FillDataSet(ArchiveIndexDataset.ClimateEffectsDefaultData dataSet)
		{
			// Turning constraints off lets Fill load rows unchecked; turning them back on in
			// finally re-checks the whole table and throws ConstraintException if a loaded row
			// breaks a constraint.
			dataSet.EnforceConstraints = false;

			try
			{
				oleDbConnection1.Open();
				oleDbDataAdapter1.Fill(dataSet);
			}
			catch (Exception e)
			{
				Utilities.ReportError(e);
				// Callers report the error again, so one failure is reported at each level it
				// passes through.
				throw e;
			}
			finally
			{
				dataSet.EnforceConstraints = true;
				oleDbConnection1.Close();
			}
		}

		/// <summary>
		/// Adapter.Update runs the insert command for added rows and the commands from
		/// SetUpdateAndDeleteCommands for modified and deleted rows.
		/// </summary>
		public void UpdateDataSource(ArchiveIndexDataset.ClimateEffectsDefaultData ChangedRows)
		{
			try
			{
				// A null argument skips the database, but the finally block still closes the
				// connection, which does no harm on a closed connection.
				if (ChangedRows != null)
				{
					oleDbConnection1.Open();
					oleDbDataAdapter1.Update(ChangedRows);
				}
			}
			catch (Exception e)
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
		/// Filling a fresh dataset first leaves the bound data untouched if the read fails.
		/// </summary>
		public void LoadDataSet()
		{
			ArchiveIndexDataset.ClimateEffectsDefaultData objData = new ArchiveIndexDataset.ClimateEffectsDefaultData();

			try
			{
				FillDataSet(objData);
			}
			catch(Exception err) 
			{
				Utilities.ReportError(err);
				throw err;
			}

			try
			{
				// Clear followed by Merge keeps the bound object, so the bindings set up in
				// InitializeComponent stay connected.
				objClimateEffectsDefaultData.Clear();
				objClimateEffectsDefaultData.Merge(objData);
			}
			catch(Exception err) 
			{
				Utilities.ReportError(err);
				throw err;
			}
		}

		public void UpdateDataSet()
		{
			ArchiveIndexDataset.ClimateEffectsDefaultData objChangedData = new ArchiveIndexDataset.ClimateEffectsDefaultData();
			
			// Pushes the text box edits of the current row into the table; without this the last
			// edit would be missing from GetChanges.
			this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].EndCurrentEdit();
			// GetChanges returns null when nothing is pending, which skips the database call; the
			// object created above is discarded.
			objChangedData = (ClimateEffectsDefaultData)objClimateEffectsDefaultData.GetChanges();
			if (objChangedData != null)
			{
				try
				{
					UpdateDataSource(objChangedData);
					// The table has no key, so the saved copies are not merged back (they would be
					// added as new rows); the saved rows are marked unchanged so the next update
					// does not send them again.
					objClimateEffectsDefaultData.AcceptChanges();
				}
				catch(Exception err) 
				{
					Utilities.ReportError(err);
					throw err;
				}
			}
		}

		private void btnCancelAll_Click(object sender, System.EventArgs e)
		{
			// Undoes every unsaved edit, addition and deletion in the dataset; the position label
			// is not refreshed here.
			objClimateEffectsDefaultData.RejectChanges();
		}

		private void objClimateEffectsDefaultData_PositionChanged()
		{		
			// Position is zero-based, so the first of three rows shows "1 of  3"; with no rows
			// Position is -1 and the label reads "0 of  0".
			lblNavLocation.Text = (this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].Position + 1).ToString()
				+ " of  " + this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].Count.ToString();
		}

		private void btnNavNext_Click(object sender, System.EventArgs e)
		{
			// The currency manager keeps the position within the rows, so pressing Next on the
			// last row leaves it there.
			this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].Position = this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].Position + 1;
			objClimateEffectsDefaultData_PositionChanged();
		}

		private void btnNavPrev_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].Position = this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].Position - 1;
			objClimateEffectsDefaultData_PositionChanged();
		}

		private void btnLast_Click(object sender, System.EventArgs e)
		{
			// Rows.Count also counts rows marked deleted, while the binding's Count does not, so
			// this target can lie past the end and is pulled back to the last row.
			this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].Position = objClimateEffectsDefaultData.Tables["tblClimateEffectsDefault"].Rows.Count - 1;
			objClimateEffectsDefaultData_PositionChanged();
		}

		private void btnNavFirst_Click(object sender, System.EventArgs e)
		{
			this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].Position = 0;
			objClimateEffectsDefaultData_PositionChanged();
		}

		private void btnLoad_Click(object sender, System.EventArgs e)
		{
			try{LoadDataSet();}
			catch(Exception err) 
			{
				Utilities.ReportError(err);
				// Load errors are shown to the user instead of rethrown, and the label is
				// refreshed either way.
				MessageBox.Show(err.Message);
			}
			objClimateEffectsDefaultData_PositionChanged();
		}

		private void btnUpdate_Click(object sender, System.EventArgs e)
		{
			try{UpdateDataSet();}
			catch(Exception err) 
			{
				Utilities.ReportError(err);
				MessageBox.Show(err.Message);
			}
			objClimateEffectsDefaultData_PositionChanged();
		}

		private void btnAdd_Click(object sender, System.EventArgs e)
		{
			try{
				// Commits the row being edited before AddNew, so its values are kept in the table.
				this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].EndCurrentEdit();
				this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].AddNew();
			}
			catch(Exception err) 
			{
				Utilities.ReportError(err);
				MessageBox.Show(err.Message);
			}
			objClimateEffectsDefaultData_PositionChanged();
		}

		private void btnDelete_Click(object sender, System.EventArgs e)
		{
			// With no rows Position is -1, so RemoveAt is skipped.
			if (this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].Count > 0)
			{
				this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].RemoveAt(this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].Position);
				objClimateEffectsDefaultData_PositionChanged();
			}
		}

		private void btnCancel_Click(object sender, System.EventArgs e)
		{
			// Drops only the current row's pending edit, including a new row from Add that has not
			// been committed yet.
			this.BindingContext[objClimateEffectsDefaultData, "tblClimateEffectsDefault"].CancelCurrentEdit();
			objClimateEffectsDefaultData_PositionChanged();
		}

		protected ClimateEffectsDefaultForm()
		{
			// The UI culture is set before the controls are built.
			System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;	
			InitializeComponent();
			// Must follow InitializeComponent, which creates oleDbConnection1; before it the field
			// is null.
			Utilities.ConnectToGlobalArchiveIndexDb(oleDbConnection1);
		}
		
		/// <summary>
		/// Returns the bound instance itself, so changes made through it show on the form.
		/// </summary>
		public ClimateEffectsDefaultData DataSet
		{
			get { return objClimateEffectsDefaultData;}
		}

		public static OleDbConnection Connection
		{
			// Goes through GetInstance, so reading it may create the form and load the table.
			get { return GetInstance.oleDbConnection1; }
		}

		public static ClimateEffectsDefaultData.tblClimateEffectsDefaultDataTable Table
		{
			get { return GetInstance.DataSet.tblClimateEffectsDefault; }
		}

		public static ClimateEffectsDefaultForm GetInstance
		{
			get
			{
				// The first call builds and loads the form; later calls reload only when
				// ConnectionChangedRequiresReload returns true.
				if (theForm == null)		// first time to call
				{
					theForm = new ClimateEffectsDefaultForm();
					theForm.LoadDataSet();
				}
				else	// not the first time
				{
					if (Utilities.ConnectionChangedRequiresReload(theForm.oleDbConnection1, theForm.oleDbDataAdapter1, null))
						theForm.LoadDataSet();
				}
				return theForm;
			}
		}

		public static void	DisposeFrm()
		{
			if (theForm != null)
			{
				// Clears the static reference, so the next GetInstance call builds and loads a new
				// form.
				theForm = null;
			}
		}

		public static bool AddRow(double GrowthIntercept, double GrowthSlope, double PrecipOnFireIntercept, double PrecipOnFireSlope, double PrecipOnInsectsIntercept, double PrecipOnInsectsSlope, double TempOnFireIntercept, double TempOnFireSlope, double TempOnInsectsIntercept, double TempOnInsectsSlope)
		{
			bool bRetVal = false;
			try
			{
				// Adds the row to the shared table, then saves every pending change in the
				// dataset, not only this row.
				Table.AddtblClimateEffectsDefaultRow(GrowthIntercept, GrowthSlope, PrecipOnFireIntercept, PrecipOnFireSlope, PrecipOnInsectsIntercept, PrecipOnInsectsSlope, TempOnFireIntercept, TempOnFireSlope, TempOnInsectsIntercept, TempOnInsectsSlope);
				GetInstance.UpdateDataSet();
				bRetVal = true;
			}
			catch(Exception err) 
			{
				Utilities.ReportError(err);
				// On failure all unsaved changes in the table are rolled back, and the caller gets
				// false instead of an exception.
				Table.RejectChanges();
				Trace.WriteLine(err.ToString());
			}
			return bRetVal;
		}

		/// <summary>
		/// Saves changes the caller has already made to Table rows; it does not change any row
		/// itself.
		/// </summary>
		public static bool UpdateRow()
		{
			bool bRetVal = false;
			try
			{
				GetInstance.UpdateDataSet();
				bRetVal = true;
			}
			catch(Exception err) 
			{
				Utilities.ReportError(err);
				Table.RejectChanges();
				Trace.WriteLine(err.ToString());
			}
			return bRetVal;
		}

		/// <summary>
		/// Does the same as UpdateRow: the caller must delete the row in Table first, and this call
		/// then sends the deletion.
		/// </summary>
		public static bool DeleteRow()
		{
			bool bRetVal = false;
			try
			{
				GetInstance.UpdateDataSet();
				bRetVal = true;
			}
			catch(Exception err) 
			{
				Utilities.ReportError(err);
				Table.RejectChanges();
				Trace.WriteLine(err.ToString());
			}
			return bRetVal;
		}
	}
}
