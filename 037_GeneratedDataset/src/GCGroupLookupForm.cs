/*
 * A Windows Forms editor and a shared static accessor for a two-column lookup table of GCGroupID
 * and GCID pairs, which is read and written through one OLE DB adapter. The two text boxes are
 * bound to the typed dataset, and the navigation buttons move the binding position and then
 * refresh the location label. LoadDataSet fills a separate dataset and merges it into the bound
 * one, while UpdateDataSet sends only changed rows and then accepts them. Static callers reach the
 * form through GetInstance, which builds and loads it on first use and reloads when the connection
 * changes. AddRow and DeleteRow edit the shared table and save at once, rolling the table back if
 * the save fails.
 */
namespace GeneratedDataset
{
    using System;
    using System.ComponentModel;
    using System.Data;
    using System.Data.Common;
    using System.Data.OleDb;
    using System.Diagnostics;
    using System.Drawing;
    using System.Threading;
    using System.Windows.Forms;

    public class GCGroupLookupForm : Form
    {
        /// <summary>
        /// The four commands share oleDbConnection1 and are attached to oleDbDataAdapter1. Update
        /// and delete find the stored row by both key columns, using the values the row had when it
        /// was loaded, so a row whose key was edited still matches. Parameters are positional '?'
        /// markers, so their order must match the SQL.
        /// </summary>
        private OleDbCommand oleDbSelectCommand1;
        private OleDbCommand oleDbInsertCommand1;
        private OleDbCommand oleDbUpdateCommand1;
        private OleDbCommand oleDbDeleteCommand1;
        private OleDbConnection oleDbConnection1;
        private OleDbDataAdapter oleDbDataAdapter1;
        private GCGroupLookupData objGCGroupLookupData;
        private Button btnLoad;
        private Button btnUpdate;
        private Button btnCancelAll;
        private Label lblGCGroupID;
        private TextBox editGCGroupID;
        private Label lblGCID;
        private TextBox editGCID;
        private Button btnNavFirst;
        private Button btnNavPrev;
        private Label lblNavLocation;
        private Button btnNavNext;
        private Button btnLast;
        private Button btnAdd;
        private Button btnDelete;
        private Button btnCancel;
        private Container components;
        /// <summary>
        /// The single shared instance. GetInstance creates it, and DisposeFrm clears it.
        /// </summary>
        private static GCGroupLookupForm theForm;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            this.oleDbSelectCommand1 = new OleDbCommand();
            this.oleDbInsertCommand1 = new OleDbCommand();
            this.oleDbUpdateCommand1 = new OleDbCommand();
            this.oleDbDeleteCommand1 = new OleDbCommand();
            this.oleDbConnection1 = new OleDbConnection();
            this.oleDbDataAdapter1 = new OleDbDataAdapter();
            this.objGCGroupLookupData = new GCGroupLookupData();
            this.btnLoad = new Button();
            this.btnUpdate = new Button();
            this.btnCancelAll = new Button();
            this.lblGCGroupID = new Label();
            this.editGCGroupID = new TextBox();
            this.lblGCID = new Label();
            this.editGCID = new TextBox();
            this.btnNavFirst = new Button();
            this.btnNavPrev = new Button();
            this.lblNavLocation = new Label();
            this.btnNavNext = new Button();
            this.btnLast = new Button();
            this.btnAdd = new Button();
            this.btnDelete = new Button();
            this.btnCancel = new Button();
            ((ISupportInitialize) (this.objGCGroupLookupData)).BeginInit();
            this.SuspendLayout();
            this.oleDbSelectCommand1.CommandText = "SELECT GCGroupID, GCID FROM tblGCGroupLookup";
            this.oleDbSelectCommand1.Connection = this.oleDbConnection1;
            this.oleDbInsertCommand1.CommandText = "INSERT INTO tblGCGroupLookup(GCGroupID, GCID) VALUES (?, ?)";
            this.oleDbInsertCommand1.Connection = this.oleDbConnection1;
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("GCGroupID", OleDbType.SmallInt, 0, "GCGroupID"));
            this.oleDbInsertCommand1.Parameters.Add(new OleDbParameter("GCID", OleDbType.Integer, 0, "GCID"));
            this.oleDbUpdateCommand1.CommandText = "UPDATE tblGCGroupLookup SET GCGroupID = ?, GCID = ? WHERE (GCGroupID = ?) AND (GCID = ?)";
            this.oleDbUpdateCommand1.Connection = this.oleDbConnection1;
            this.oleDbUpdateCommand1.Parameters.Add(new OleDbParameter("GCGroupID", OleDbType.SmallInt, 0, "GCGroupID"));
            this.oleDbUpdateCommand1.Parameters.Add(new OleDbParameter("GCID", OleDbType.Integer, 0, "GCID"));
            this.oleDbUpdateCommand1.Parameters.Add(new OleDbParameter("Original_GCGroupID", OleDbType.SmallInt, 0, ParameterDirection.Input, false, 0, 0, "GCGroupID", DataRowVersion.Original, null));
            this.oleDbUpdateCommand1.Parameters.Add(new OleDbParameter("Original_GCID", OleDbType.Integer, 0, ParameterDirection.Input, false, 0, 0, "GCID", DataRowVersion.Original, null));
            this.oleDbDeleteCommand1.CommandText = "DELETE FROM tblGCGroupLookup WHERE (GCGroupID = ?) AND (GCID = ?)";
            this.oleDbDeleteCommand1.Connection = this.oleDbConnection1;
            this.oleDbDeleteCommand1.Parameters.Add(new OleDbParameter("Original_GCGroupID", OleDbType.SmallInt, 0, ParameterDirection.Input, false, 0, 0, "GCGroupID", DataRowVersion.Original, null));
            this.oleDbDeleteCommand1.Parameters.Add(new OleDbParameter("Original_GCID", OleDbType.Integer, 0, ParameterDirection.Input, false, 0, 0, "GCID", DataRowVersion.Original, null));
            this.oleDbConnection1.ConnectionString = "Jet OLEDB:Global Partial Bulk Ops=2;Jet OLEDB:Registry Path=;Jet OLEDB:Database Locking Mode=1;Data Source=\"C:\\CVS_VS2008BranchRestructured\\dev\\Unified\\DB\\Templates\\InputDB_Template.mdb\";Jet OLEDB:Engine Type=5;Jet OLEDB:Global Bulk Transactions=1;Provider=\"Microsoft.Jet.OLEDB.4.0\";Jet OLEDB:System database=;Jet OLEDB:SFP=False;persist security info=False;Extended Properties=;Mode=Share Deny None;Jet OLEDB:Create System Database=False;Jet OLEDB:Don't Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;User ID=Admin;Jet OLEDB:Encrypt Database=False";
            this.oleDbDataAdapter1.DeleteCommand = this.oleDbDeleteCommand1;
            this.oleDbDataAdapter1.InsertCommand = this.oleDbInsertCommand1;
            this.oleDbDataAdapter1.SelectCommand = this.oleDbSelectCommand1;
            this.oleDbDataAdapter1.TableMappings.AddRange(new DataTableMapping[] { new DataTableMapping("Table", "tblGCGroupLookup", new DataColumnMapping[] { new DataColumnMapping("GCGroupID", "GCGroupID"), new DataColumnMapping("GCID", "GCID") })});
            this.oleDbDataAdapter1.UpdateCommand = this.oleDbUpdateCommand1;
            this.objGCGroupLookupData.DataSetName = "GCGroupLookupData";
            this.objGCGroupLookupData.Locale = new System.Globalization.CultureInfo("en-CA");
            this.btnLoad.Location = new Point(10, 10);
            this.btnLoad.Name = "btnLoad";
            this.btnLoad.TabIndex = 0;
            this.btnLoad.Text = "&Load";
            this.btnLoad.Click += new EventHandler(this.btnLoad_Click);
            this.btnUpdate.Location = new Point(0x16d, 10);
            this.btnUpdate.Name = "btnUpdate";
            this.btnUpdate.TabIndex = 1;
            this.btnUpdate.Text = "&Update";
            this.btnUpdate.Click += new EventHandler(this.btnUpdate_Click);
            this.btnCancelAll.Location = new Point(0x16d, 0x2b);
            this.btnCancelAll.Name = "btnCancelAll";
            this.btnCancelAll.TabIndex = 2;
            this.btnCancelAll.Text = "Ca&ncel All";
            this.btnCancelAll.Click += new EventHandler(this.btnCancelAll_Click);
            this.lblGCGroupID.Location = new Point(10, 0x4c);
            this.lblGCGroupID.Name = "lblGCGroupID";
            this.lblGCGroupID.TabIndex = 3;
            this.lblGCGroupID.Text = "GCGroupID";
            this.editGCGroupID.DataBindings.Add(new Binding("Text", this.objGCGroupLookupData, "tblGCGroupLookup.GCGroupID"));
            this.editGCGroupID.Location = new Point(120, 0x4c);
            this.editGCGroupID.Name = "editGCGroupID";
            this.editGCGroupID.TabIndex = 4;
            this.editGCGroupID.Text = "";
            this.lblGCID.Location = new Point(230, 0x4c);
            this.lblGCID.Name = "lblGCID";
            this.lblGCID.TabIndex = 5;
            this.lblGCID.Text = "GCID";
            this.editGCID.DataBindings.Add(new Binding("Text", this.objGCGroupLookupData, "tblGCGroupLookup.GCID"));
            this.editGCID.Location = new Point(340, 0x4c);
            this.editGCID.Name = "editGCID";
            this.editGCID.TabIndex = 6;
            this.editGCID.Text = "";
            this.btnNavFirst.Location = new Point(0xc3, 0x6d);
            this.btnNavFirst.Name = "btnNavFirst";
            this.btnNavFirst.Size = new Size(40, 0x17);
            this.btnNavFirst.TabIndex = 7;
            this.btnNavFirst.Text = "<<";
            this.btnNavFirst.Click += new EventHandler(this.btnNavFirst_Click);
            this.btnNavPrev.Location = new Point(0xeb, 0x6d);
            this.btnNavPrev.Name = "btnNavPrev";
            this.btnNavPrev.Size = new Size(0x23, 0x17);
            this.btnNavPrev.TabIndex = 8;
            this.btnNavPrev.Text = "<";
            this.btnNavPrev.Click += new EventHandler(this.btnNavPrev_Click);
            this.lblNavLocation.BackColor = Color.White;
            this.lblNavLocation.Location = new Point(270, 0x6d);
            this.lblNavLocation.Name = "lblNavLocation";
            this.lblNavLocation.Size = new Size(0x5f, 0x17);
            this.lblNavLocation.TabIndex = 9;
            this.lblNavLocation.Text = "No Records";
            this.lblNavLocation.TextAlign = ContentAlignment.MiddleCenter;
            this.btnNavNext.Location = new Point(0x16d, 0x6d);
            this.btnNavNext.Name = "btnNavNext";
            this.btnNavNext.Size = new Size(0x23, 0x17);
            this.btnNavNext.TabIndex = 10;
            this.btnNavNext.Text = ">";
            this.btnNavNext.Click += new EventHandler(this.btnNavNext_Click);
            this.btnLast.Location = new Point(400, 0x6d);
            this.btnLast.Name = "btnLast";
            this.btnLast.Size = new Size(40, 0x17);
            this.btnLast.TabIndex = 11;
            this.btnLast.Text = ">>";
            this.btnLast.Click += new EventHandler(this.btnLast_Click);
            this.btnAdd.Location = new Point(0xc3, 0x8e);
            this.btnAdd.Name = "btnAdd";
            this.btnAdd.TabIndex = 12;
            this.btnAdd.Text = "&Add";
            this.btnAdd.Click += new EventHandler(this.btnAdd_Click);
            this.btnDelete.Location = new Point(280, 0x8e);
            this.btnDelete.Name = "btnDelete";
            this.btnDelete.TabIndex = 13;
            this.btnDelete.Text = "&Delete";
            this.btnDelete.Click += new EventHandler(this.btnDelete_Click);
            this.btnCancel.Location = new Point(0x16d, 0x8e);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.TabIndex = 14;
            this.btnCancel.Text = "&Cancel";
            this.btnCancel.Click += new EventHandler(this.btnCancel_Click);
            base.AutoScaleBaseSize = new Size(5, 13);
            this.ClientSize = new Size(0x1ba, 0xd8);
            base.Controls.Add(this.btnLoad);
            base.Controls.Add(this.btnUpdate);
            base.Controls.Add(this.btnCancelAll);
            base.Controls.Add(this.lblGCGroupID);
            base.Controls.Add(this.editGCGroupID);
            base.Controls.Add(this.lblGCID);
            base.Controls.Add(this.editGCID);
            base.Controls.Add(this.btnNavFirst);
            base.Controls.Add(this.btnNavPrev);
            base.Controls.Add(this.lblNavLocation);
            base.Controls.Add(this.btnNavNext);
            base.Controls.Add(this.btnLast);
            base.Controls.Add(this.btnAdd);
            base.Controls.Add(this.btnDelete);
            base.Controls.Add(this.btnCancel);
            this.Name = "GCGroupLookupForm";
            this.Text = "GCGroupLookupForm";
            ((ISupportInitialize) (this.objGCGroupLookupData)).EndInit();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Constraints are turned off so rows can load without checks during the fill. Turning them
        /// back on in finally checks the whole dataset and throws if the loaded rows break a
        /// constraint. The connection is closed even when the fill fails.
        /// </summary>
        public void FillDataSet(GCGroupLookupData dataSet)
        {
            dataSet.EnforceConstraints = false;
            try
            {
                this.oleDbConnection1.Open();
                this.oleDbDataAdapter1.Fill(dataSet);
            }
            catch (Exception exception)
            {
                Utilities.ReportError(exception);
                throw exception;
            }
            finally
            {
                dataSet.EnforceConstraints = true;
                this.oleDbConnection1.Close();
            }
        }

        /// <summary>
        /// A null argument means there is nothing to save, so the connection is opened but no
        /// command runs. Update picks the insert, update or delete command for each row from its
        /// row state.
        /// </summary>
        public void UpdateDataSource(GCGroupLookupData ChangedRows)
        {
            try
            {
                if (ChangedRows != null)
                {
                    this.oleDbConnection1.Open();
                    this.oleDbDataAdapter1.Update(ChangedRows);
                }
            }
            catch (Exception exception)
            {
                Utilities.ReportError(exception);
                throw exception;
            }
            finally
            {
                this.oleDbConnection1.Close();
            }
        }

        /// <summary>
        /// The fill goes into a new dataset first, so a failed fill leaves the bound data
        /// untouched. Clear and Merge then refill the same bound object, so the existing control
        /// bindings keep working.
        /// </summary>
        public void LoadDataSet()
        {
            GCGroupLookupData dataSet = new GCGroupLookupData();
            try
            {
                this.FillDataSet(dataSet);
            }
            catch (Exception exception)
            {
                Utilities.ReportError(exception);
                throw exception;
            }
            try
            {
                this.objGCGroupLookupData.Clear();
                this.objGCGroupLookupData.Merge(dataSet);
            }
            catch (Exception exception)
            {
                Utilities.ReportError(exception);
                throw exception;
            }
        }

        /// <summary>
        /// EndCurrentEdit pushes any pending text box edit into its row before GetChanges runs.
        /// Without it, the last edit would be left out. GetChanges returns null when nothing
        /// changed. AcceptChanges marks every row unchanged so the next update does not send the
        /// rows again. If the save throws, the changes stay pending.
        /// </summary>
        public void UpdateDataSet()
        {
            GCGroupLookupData changedRows = new GCGroupLookupData();
            this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].EndCurrentEdit();
            changedRows = (GCGroupLookupData) this.objGCGroupLookupData.GetChanges();
            if (changedRows != null)
            {
                try
                {
                    this.UpdateDataSource(changedRows);
                    this.objGCGroupLookupData.Merge(changedRows);
                    this.objGCGroupLookupData.AcceptChanges();
                }
                catch (Exception exception)
                {
                    Utilities.ReportError(exception);
                    throw exception;
                }
            }
        }

        /// <summary>
        /// Reverts every unsaved add, edit and delete in the dataset, not only the current row.
        /// </summary>
        private void btnCancelAll_Click(object sender, EventArgs e)
        {
            this.objGCGroupLookupData.RejectChanges();
        }

        /// <summary>
        /// Position is zero-based, so the label adds one to it. For example, position 2 in a table
        /// of 5 rows shows "3 of  5".
        /// </summary>
        private void objGCGroupLookupData_PositionChanged()
        {
            this.lblNavLocation.Text = (this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].Position + 1).ToString() + " of  " + this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].Count.ToString();
        }

        /// <summary>
        /// CurrencyManager keeps the position within range, so pressing Next on the last row leaves
        /// it there.
        /// </summary>
        private void btnNavNext_Click(object sender, EventArgs e)
        {
            this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].Position = this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].Position + 1;
            this.objGCGroupLookupData_PositionChanged();
        }

        private void btnNavPrev_Click(object sender, EventArgs e)
        {
            this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].Position = this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].Position - 1;
            this.objGCGroupLookupData_PositionChanged();
        }

        /// <summary>
        /// Moves to the index of the last row in the underlying table.
        /// </summary>
        private void btnLast_Click(object sender, EventArgs e)
        {
            this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].Position = this.objGCGroupLookupData.Tables["tblGCGroupLookup"].Rows.Count - 1;
            this.objGCGroupLookupData_PositionChanged();
        }

        private void btnNavFirst_Click(object sender, EventArgs e)
        {
            this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].Position = 0;
            this.objGCGroupLookupData_PositionChanged();
        }

        /// <summary>
        /// Errors are shown in a message box instead of being passed on, and the label is refreshed
        /// either way.
        /// </summary>
        private void btnLoad_Click(object sender, EventArgs e)
        {
            try
            {
                this.LoadDataSet();
            }
            catch (Exception exception)
            {
                Utilities.ReportError(exception);
                MessageBox.Show(exception.Message);
            }
            this.objGCGroupLookupData_PositionChanged();
        }

        private void btnUpdate_Click(object sender, EventArgs e)
        {
            try
            {
                this.UpdateDataSet();
            }
            catch (Exception exception)
            {
                Utilities.ReportError(exception);
                MessageBox.Show(exception.Message);
            }
            this.objGCGroupLookupData_PositionChanged();
        }

        /// <summary>
        /// Commits the row being edited before AddNew adds a blank row and moves to it.
        /// </summary>
        private void btnAdd_Click(object sender, EventArgs e)
        {
            try
            {
                this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].EndCurrentEdit();
                this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].AddNew();
            }
            catch (Exception exception)
            {
                Utilities.ReportError(exception);
                MessageBox.Show(exception.Message);
            }
            this.objGCGroupLookupData_PositionChanged();
        }

        /// <summary>
        /// The count check keeps RemoveAt from running on an empty list. The row is only marked
        /// deleted until Update is pressed.
        /// </summary>
        private void btnDelete_Click(object sender, EventArgs e)
        {
            if (this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].Count > 0)
            {
                this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].RemoveAt(this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].Position);
                this.objGCGroupLookupData_PositionChanged();
            }
        }

        /// <summary>
        /// Discards edits to the current row only, unlike Cancel All.
        /// </summary>
        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.BindingContext[this.objGCGroupLookupData, "tblGCGroupLookup"].CancelCurrentEdit();
            this.objGCGroupLookupData_PositionChanged();
        }

        /// <summary>
        /// Protected, so instances come only from GetInstance. The UI culture is set before
        /// InitializeComponent, so the controls are built under that culture. The connection is
        /// handed to the utility only after InitializeComponent has created it.
        /// </summary>
        protected GCGroupLookupForm()
        {
            Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;
            this.InitializeComponent();
            Utilities.ConnectToGlobalInputDb(this.oleDbConnection1);
        }

        public GCGroupLookupData DataSet
        {
            get
            {
                return this.objGCGroupLookupData;
            }
        }

        /// <summary>
        /// Goes through GetInstance, so reading this property can create the form or reload its
        /// data.
        /// </summary>
        public static OleDbConnection Connection
        {
            get
            {
                return GetInstance.oleDbConnection1;
            }
        }

        /// <summary>
        /// Also goes through GetInstance, so callers always get the table of the shared, loaded
        /// instance.
        /// </summary>
        public static GCGroupLookupData.tblGCGroupLookupDataTable Table
        {
            get
            {
                return GetInstance.DataSet.tblGCGroupLookup;
            }
        }

        /// <summary>
        /// On first access, the form is created and loaded. On later accesses, the data is reloaded
        /// only when ConnectionChangedRequiresReload reports that the connection or adapter needs
        /// it.
        /// </summary>
        public static GCGroupLookupForm GetInstance
        {
            get
            {
                if (theForm == null)
                {
                    theForm = new GCGroupLookupForm();
                    theForm.LoadDataSet();
                    return theForm;
                }
                if (Utilities.ConnectionChangedRequiresReload(theForm.oleDbConnection1, theForm.oleDbDataAdapter1, null))
                {
                    theForm.LoadDataSet();
                    return theForm;
                }
                return theForm;
            }
        }

        /// <summary>
        /// Only drops the reference, so the next GetInstance builds and loads a new form.
        /// </summary>
        public static void DisposeFrm()
        {
            if (theForm != null)
            {
                theForm = null;
            }
        }

        /// <summary>
        /// The duplicate check formats both numbers into a filter. For example, 3 and 42 give
        /// "GCGroupID = 3 and GCID = 42". An existing pair returns false without saving. On
        /// failure, RejectChanges reverts all unsaved changes in the table, not just this row, and
        /// false is returned instead of an exception.
        /// </summary>
        public static bool AddRow(short GCGroupID, int GCID)
        {
            bool added = false;
            try
            {
                if (Table.Select(string.Format("GCGroupID = {0} and GCID = {1}", GCGroupID, GCID)).Length > 0)
                {
                    return false;
                }
                Table.AddtblGCGroupLookupRow(GCGroupID, GCID);
                GetInstance.UpdateDataSet();
                added = true;
            }
            catch (Exception exception)
            {
                Utilities.ReportError(exception);
                Table.RejectChanges();
                Trace.WriteLine(exception.ToString());
            }
            return added;
        }

        /// <summary>
        /// Looks the row up by the two-column key. A missing pair returns false, and a failed save
        /// reverts the table and also returns false.
        /// </summary>
        public static bool DeleteRow(short GCGroupID, int GCID)
        {
            bool deleted = false;
            try
            {
                GCGroupLookupData.tblGCGroupLookupRow row = Table.FindByGCGroupIDGCID(GCGroupID, GCID);
                if (row != null)
                {
                    row.Delete();
                    GetInstance.UpdateDataSet();
                    deleted = true;
                }
                return deleted;
            }
            catch (Exception exception)
            {
                Utilities.ReportError(exception);
                Table.RejectChanges();
                Trace.WriteLine(exception.ToString());
            }
            return deleted;
        }
    }
}
