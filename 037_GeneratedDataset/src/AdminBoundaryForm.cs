/*
 * Provides an interactive editing form and a static single-instance data-access point for the
 * tblAdminBoundary table over OLE DB. One data adapter with select, insert, update and delete
 * commands fills a typed dataset, and the text boxes are bound to that dataset. Button handlers
 * move the binding position, add, delete or cancel rows, reload, and save. Loads fill a temporary
 * dataset and merge it into the bound one; saves send only GetChanges() rows, then merge them back
 * and accept them. GetInstance builds the form lazily and loads it, and AddRow, UpdateRow and
 * DeleteRow edit the table and save at once.
 */
using System;
using System.Drawing;
using System.Diagnostics;
using System.ComponentModel;
using System.Windows.Forms;
using System.Data.OleDb;

namespace GeneratedDataset
{
    /// <summary>
    /// Used both as a visible form and, through its static members, as a shared in-memory cache of
    /// the table.
    /// </summary>
    public class AdminBoundaryForm : System.Windows.Forms.Form
    {
        private System.Data.OleDb.OleDbCommand oleDbSelectCommand1;
        private System.Data.OleDb.OleDbCommand oleDbInsertCommand1;
        private System.Data.OleDb.OleDbCommand oleDbUpdateCommand1;
        private System.Data.OleDb.OleDbCommand oleDbDeleteCommand1;
        private AdminBoundaryData objAdminBoundaryData;
        private System.Data.OleDb.OleDbConnection oleDbConnection1;
        private System.Data.OleDb.OleDbDataAdapter oleDbDataAdapter1;
        private System.Windows.Forms.Button btnLoad;
        private System.Windows.Forms.Button btnUpdate;
        private System.Windows.Forms.Button btnCancelAll;
        private System.Windows.Forms.Label lblAdminBoundaryID;
        private System.Windows.Forms.Label lblAdminBoundaryName;
        private System.Windows.Forms.TextBox editAdminBoundaryID;
        private System.Windows.Forms.TextBox editAdminBoundaryName;
        private System.Windows.Forms.Label lblDefaultAdminBoundaryID;
        private System.Windows.Forms.TextBox editDefaultAdminBoundaryID;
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
        /// Shared instance returned by GetInstance; DisposeFrm sets it to null so the next access
        /// builds and loads a fresh one.
        /// </summary>
        private static AdminBoundaryForm theForm;

        #region Dispose

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null) components.Dispose();
            base.Dispose(disposing);
        }

        #endregion

        #region Component Designer generated code

        /// <summary>
        /// All four commands share oleDbConnection1. OLE DB parameters are positional, so each
        /// Parameters.Add order must match the order of the ? placeholders. The update and delete
        /// WHERE clauses compare original row values, so a row changed in the database since
        /// loading affects zero rows. The Original_DefaultAdminBoundaryID and ...ID1 pair feed "= ?
        /// OR ? IS NULL", which lets a null original value match a null column.
        /// </summary>
        private void InitializeComponent()
        {
            oleDbSelectCommand1 = new System.Data.OleDb.OleDbCommand();
            oleDbInsertCommand1 = new System.Data.OleDb.OleDbCommand();
            oleDbUpdateCommand1 = new System.Data.OleDb.OleDbCommand();
            oleDbDeleteCommand1 = new System.Data.OleDb.OleDbCommand();
            objAdminBoundaryData = new AdminBoundaryData();
            oleDbConnection1 = new System.Data.OleDb.OleDbConnection();
            oleDbDataAdapter1 = new System.Data.OleDb.OleDbDataAdapter();
            btnLoad = new System.Windows.Forms.Button();
            btnUpdate = new System.Windows.Forms.Button();
            btnCancelAll = new System.Windows.Forms.Button();
            lblAdminBoundaryID = new System.Windows.Forms.Label();
            lblAdminBoundaryName = new System.Windows.Forms.Label();
            editAdminBoundaryID = new System.Windows.Forms.TextBox();
            editAdminBoundaryName = new System.Windows.Forms.TextBox();
            lblDefaultAdminBoundaryID = new System.Windows.Forms.Label();
            editDefaultAdminBoundaryID = new System.Windows.Forms.TextBox();
            btnNavFirst = new System.Windows.Forms.Button();
            btnNavPrev = new System.Windows.Forms.Button();
            lblNavLocation = new System.Windows.Forms.Label();
            btnNavNext = new System.Windows.Forms.Button();
            btnLast = new System.Windows.Forms.Button();
            btnAdd = new System.Windows.Forms.Button();
            btnDelete = new System.Windows.Forms.Button();
            btnCancel = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(objAdminBoundaryData)).BeginInit();
            this.SuspendLayout();
            // 
            // oleDbSelectCommand1
            // 
            oleDbSelectCommand1.CommandText = "SELECT AdminBoundaryID, AdminBoundaryName, DefaultAdminBoundaryID FROM tblAdmin" +
                "Boundary";
            oleDbSelectCommand1.Connection = oleDbConnection1;
            // 
            // oleDbInsertCommand1
            // 
            oleDbInsertCommand1.CommandText = "INSERT INTO tblAdminBoundary(AdminBoundaryID, AdminBoundaryName, DefaultAdminBou" +
                "ndaryID) VALUES (?, ?, ?)";
            oleDbInsertCommand1.Connection = oleDbConnection1;
            oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("AdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(5)), ((System.Byte)(0)), "AdminBoundaryID", System.Data.DataRowVersion.Current, null));
            oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("AdminBoundaryName", System.Data.OleDb.OleDbType.VarWChar, 150, "AdminBoundaryName"));
            oleDbInsertCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DefaultAdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(5)), ((System.Byte)(0)), "DefaultAdminBoundaryID", System.Data.DataRowVersion.Current, null));
            // 
            // oleDbUpdateCommand1
            // 
            oleDbUpdateCommand1.CommandText = @"UPDATE tblAdminBoundary SET AdminBoundaryID = ?, AdminBoundaryName = ?, DefaultAdminBoundaryID = ? WHERE (AdminBoundaryID = ?) AND (AdminBoundaryName = ?) AND (DefaultAdminBoundaryID = ? OR ? IS NULL AND DefaultAdminBoundaryID IS NULL)";
            oleDbUpdateCommand1.Connection = oleDbConnection1;
            oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("AdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(5)), ((System.Byte)(0)), "AdminBoundaryID", System.Data.DataRowVersion.Current, null));
            oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("AdminBoundaryName", System.Data.OleDb.OleDbType.VarWChar, 150, "AdminBoundaryName"));
            oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("DefaultAdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(5)), ((System.Byte)(0)), "DefaultAdminBoundaryID", System.Data.DataRowVersion.Current, null));
            oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_AdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(5)), ((System.Byte)(0)), "AdminBoundaryID", System.Data.DataRowVersion.Original, null));
            oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_AdminBoundaryName", System.Data.OleDb.OleDbType.VarWChar, 150, System.Data.ParameterDirection.Input, false, ((System.Byte)(0)), ((System.Byte)(0)), "AdminBoundaryName", System.Data.DataRowVersion.Original, null));
            oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_DefaultAdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(5)), ((System.Byte)(0)), "DefaultAdminBoundaryID", System.Data.DataRowVersion.Original, null));
            oleDbUpdateCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_DefaultAdminBoundaryID1", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(5)), ((System.Byte)(0)), "DefaultAdminBoundaryID", System.Data.DataRowVersion.Original, null));
            // 
            // oleDbDeleteCommand1
            // 
            oleDbDeleteCommand1.CommandText = "DELETE FROM tblAdminBoundary WHERE (AdminBoundaryID = ?) AND (AdminBoundaryName " +
                "= ?) AND (DefaultAdminBoundaryID = ? OR ? IS NULL AND DefaultAdminBoundaryID IS" +
                " NULL)";
            oleDbDeleteCommand1.Connection = oleDbConnection1;
            oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_AdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(5)), ((System.Byte)(0)), "AdminBoundaryID", System.Data.DataRowVersion.Original, null));
            oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_AdminBoundaryName", System.Data.OleDb.OleDbType.VarWChar, 150, System.Data.ParameterDirection.Input, false, ((System.Byte)(0)), ((System.Byte)(0)), "AdminBoundaryName", System.Data.DataRowVersion.Original, null));
            oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_DefaultAdminBoundaryID", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(5)), ((System.Byte)(0)), "DefaultAdminBoundaryID", System.Data.DataRowVersion.Original, null));
            oleDbDeleteCommand1.Parameters.Add(new System.Data.OleDb.OleDbParameter("Original_DefaultAdminBoundaryID1", System.Data.OleDb.OleDbType.SmallInt, 0, System.Data.ParameterDirection.Input, false, ((System.Byte)(5)), ((System.Byte)(0)), "DefaultAdminBoundaryID", System.Data.DataRowVersion.Original, null));
            // 
            // objAdminBoundaryData
            // 
            objAdminBoundaryData.DataSetName = "AdminBoundaryData";
            objAdminBoundaryData.Locale = new System.Globalization.CultureInfo("en-US");
            objAdminBoundaryData.Namespace = "http://www.tempuri.org/AdminBoundaryData.xsd";
            // 
            // oleDbConnection1
            // 
            oleDbConnection1.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Password=\"\";User ID=Admin;Data Source=C:\\Progr" +
                "am Files\\CBM\\Tutorials\\Tutorial 2\\CBM Standard Input\\Sample Project\\Tutorial2_S" +
                "tandard.mdb;Mode=Share Deny None;Extended Properties=\"\";Jet OLEDB:System databa" +
                "se=\"\";Jet OLEDB:Registry Path=\"\";Jet OLEDB:Database Password=\"\";Jet OLEDB:Engin" +
                "e Type=5;Jet OLEDB:Database Locking Mode=1;Jet OLEDB:Global Partial Bulk Ops=2;J" +
                "et OLEDB:Global Bulk Transactions=1;Jet OLEDB:New Database Password=\"\";Jet OLEDB" +
                ":Create System Database=False;Jet OLEDB:Encrypt Database=False;Jet OLEDB:Don\'t " +
                "Copy Locale on Compact=False;Jet OLEDB:Compact Without Replica Repair=False;Jet " +
                "OLEDB:SFP=False";
            // 
            // oleDbDataAdapter1
            // 
            oleDbDataAdapter1.DeleteCommand = oleDbDeleteCommand1;
            oleDbDataAdapter1.InsertCommand = oleDbInsertCommand1;
            oleDbDataAdapter1.SelectCommand = oleDbSelectCommand1;
            oleDbDataAdapter1.TableMappings.AddRange(new System.Data.Common.DataTableMapping[] {
                                                                                                   new System.Data.Common.DataTableMapping("Table", "tblAdminBoundary", new System.Data.Common.DataColumnMapping[] {
                                                                                                                                                                                                        new System.Data.Common.DataColumnMapping("AdminBoundaryID", "AdminBoundaryID"),
                                                                                                                                                                                                        new System.Data.Common.DataColumnMapping("AdminBoundaryName", "AdminBoundaryName"),
                                                                                                                                                                                                        new System.Data.Common.DataColumnMapping("DefaultAdminBoundaryID", "DefaultAdminBoundaryID")})});
            oleDbDataAdapter1.UpdateCommand = oleDbUpdateCommand1;
            // 
            // btnLoad
            // 
            btnLoad.Location = new System.Drawing.Point(10, 10);
            btnLoad.Name = "btnLoad";
            btnLoad.TabIndex = 0;
            btnLoad.Text = "&Load";
            btnLoad.Click += new System.EventHandler(this.btnLoad_Click);
            // 
            // btnUpdate
            // 
            btnUpdate.Location = new System.Drawing.Point(365, 10);
            btnUpdate.Name = "btnUpdate";
            btnUpdate.TabIndex = 1;
            btnUpdate.Text = "&Update";
            btnUpdate.Click += new System.EventHandler(this.btnUpdate_Click);
            // 
            // btnCancelAll
            // 
            btnCancelAll.Location = new System.Drawing.Point(365, 43);
            btnCancelAll.Name = "btnCancelAll";
            btnCancelAll.TabIndex = 2;
            btnCancelAll.Text = "Ca&ncel All";
            btnCancelAll.Click += new System.EventHandler(this.btnCancelAll_Click);
            // 
            // lblAdminBoundaryID
            // 
            lblAdminBoundaryID.Location = new System.Drawing.Point(10, 76);
            lblAdminBoundaryID.Name = "lblAdminBoundaryID";
            lblAdminBoundaryID.TabIndex = 3;
            lblAdminBoundaryID.Text = "AdminBoundaryID";
            // 
            // lblAdminBoundaryName
            // 
            lblAdminBoundaryName.Location = new System.Drawing.Point(10, 109);
            lblAdminBoundaryName.Name = "lblAdminBoundaryName";
            lblAdminBoundaryName.TabIndex = 4;
            lblAdminBoundaryName.Text = "AdminBoundaryName";
            // 
            // editAdminBoundaryID
            // 
            editAdminBoundaryID.DataBindings.Add(new System.Windows.Forms.Binding("Text", objAdminBoundaryData, "tblAdminBoundary.AdminBoundaryID"));
            editAdminBoundaryID.Location = new System.Drawing.Point(120, 76);
            editAdminBoundaryID.Name = "editAdminBoundaryID";
            editAdminBoundaryID.TabIndex = 5;
            editAdminBoundaryID.Text = "";
            // 
            // editAdminBoundaryName
            // 
            editAdminBoundaryName.DataBindings.Add(new System.Windows.Forms.Binding("Text", objAdminBoundaryData, "tblAdminBoundary.AdminBoundaryName"));
            editAdminBoundaryName.Location = new System.Drawing.Point(120, 109);
            editAdminBoundaryName.Name = "editAdminBoundaryName";
            editAdminBoundaryName.TabIndex = 6;
            editAdminBoundaryName.Text = "";
            // 
            // lblDefaultAdminBoundaryID
            // 
            lblDefaultAdminBoundaryID.Location = new System.Drawing.Point(230, 76);
            lblDefaultAdminBoundaryID.Name = "lblDefaultAdminBoundaryID";
            lblDefaultAdminBoundaryID.TabIndex = 7;
            lblDefaultAdminBoundaryID.Text = "DefaultAdminBoundaryID";
            // 
            // editDefaultAdminBoundaryID
            // 
            editDefaultAdminBoundaryID.DataBindings.Add(new System.Windows.Forms.Binding("Text", objAdminBoundaryData, "tblAdminBoundary.DefaultAdminBoundaryID"));
            editDefaultAdminBoundaryID.Location = new System.Drawing.Point(340, 76);
            editDefaultAdminBoundaryID.Name = "editDefaultAdminBoundaryID";
            editDefaultAdminBoundaryID.TabIndex = 8;
            editDefaultAdminBoundaryID.Text = "";
            // 
            // btnNavFirst
            // 
            btnNavFirst.Location = new System.Drawing.Point(195, 142);
            btnNavFirst.Name = "btnNavFirst";
            btnNavFirst.Size = new System.Drawing.Size(40, 23);
            btnNavFirst.TabIndex = 9;
            btnNavFirst.Text = "<<";
            btnNavFirst.Click += new System.EventHandler(this.btnNavFirst_Click);
            // 
            // btnNavPrev
            // 
            btnNavPrev.Location = new System.Drawing.Point(235, 142);
            btnNavPrev.Name = "btnNavPrev";
            btnNavPrev.Size = new System.Drawing.Size(35, 23);
            btnNavPrev.TabIndex = 10;
            btnNavPrev.Text = "<";
            btnNavPrev.Click += new System.EventHandler(this.btnNavPrev_Click);
            // 
            // lblNavLocation
            // 
            lblNavLocation.BackColor = System.Drawing.Color.White;
            lblNavLocation.Location = new System.Drawing.Point(270, 142);
            lblNavLocation.Name = "lblNavLocation";
            lblNavLocation.Size = new System.Drawing.Size(95, 23);
            lblNavLocation.TabIndex = 11;
            lblNavLocation.Text = "No Records";
            lblNavLocation.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnNavNext
            // 
            btnNavNext.Location = new System.Drawing.Point(365, 142);
            btnNavNext.Name = "btnNavNext";
            btnNavNext.Size = new System.Drawing.Size(35, 23);
            btnNavNext.TabIndex = 12;
            btnNavNext.Text = ">";
            btnNavNext.Click += new System.EventHandler(this.btnNavNext_Click);
            // 
            // btnLast
            // 
            btnLast.Location = new System.Drawing.Point(400, 142);
            btnLast.Name = "btnLast";
            btnLast.Size = new System.Drawing.Size(40, 23);
            btnLast.TabIndex = 13;
            btnLast.Text = ">>";
            btnLast.Click += new System.EventHandler(this.btnLast_Click);
            // 
            // btnAdd
            // 
            btnAdd.Location = new System.Drawing.Point(195, 175);
            btnAdd.Name = "btnAdd";
            btnAdd.TabIndex = 14;
            btnAdd.Text = "&Add";
            btnAdd.Click += new System.EventHandler(this.btnAdd_Click);
            // 
            // btnDelete
            // 
            btnDelete.Location = new System.Drawing.Point(280, 175);
            btnDelete.Name = "btnDelete";
            btnDelete.TabIndex = 15;
            btnDelete.Text = "&Delete";
            btnDelete.Click += new System.EventHandler(this.btnDelete_Click);
            // 
            // btnCancel
            // 
            btnCancel.Location = new System.Drawing.Point(365, 175);
            btnCancel.Name = "btnCancel";
            btnCancel.TabIndex = 16;
            btnCancel.Text = "&Cancel";
            btnCancel.Click += new System.EventHandler(this.btnCancel_Click);
            // 
            // AutoScaleBaseSize
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(442, 223);
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                          btnLoad,
                                                                          btnUpdate,
                                                                          btnCancelAll,
                                                                          lblAdminBoundaryID,
                                                                          lblAdminBoundaryName,
                                                                          editAdminBoundaryID,
                                                                          editAdminBoundaryName,
                                                                          lblDefaultAdminBoundaryID,
                                                                          editDefaultAdminBoundaryID,
                                                                          btnNavFirst,
                                                                          btnNavPrev,
                                                                          lblNavLocation,
                                                                          btnNavNext,
                                                                          btnLast,
                                                                          btnAdd,
                                                                          btnDelete,
                                                                          btnCancel});
            this.Name = "AdminBoundaryForm";
            this.Text = "AdminBoundaryForm";
            ((System.ComponentModel.ISupportInitialize)(objAdminBoundaryData)).EndInit();
            this.ResumeLayout(false);

        }
        #endregion

        public void FillDataSet(AdminBoundaryData dataSet)
        {
            // Constraints are off while rows arrive. Setting them back on in the finally block
            // checks every constraint at once and can throw there.
            dataSet.EnforceConstraints = false;
            try
            {
                // Opened explicitly because Fill leaves an already-open connection open, which is
                // why the finally block closes it.
                oleDbConnection1.Open();
                oleDbDataAdapter1.Fill(dataSet);
            }
            catch (Exception e)
            {
                Utilities.ReportError(e);
                throw e; //Re-throw for caller to catch
            }
            finally
            {
                dataSet.EnforceConstraints = true;
                oleDbConnection1.Close();
            }
        }

        /// <summary>
        /// A null argument means nothing to save. The adapter runs the insert, update or delete
        /// command per row according to each row's state.
        /// </summary>
        public void UpdateDataSource(AdminBoundaryData ChangedRows)
        {
            try
            {
                if (null != ChangedRows)
                {
                    oleDbConnection1.Open();
                    oleDbDataAdapter1.Update(ChangedRows);
                }
            }
            catch (Exception e)
            {
                Utilities.ReportError(e);
                throw e; //Re-throw for caller to catch
            }
            finally
            {
                oleDbConnection1.Close();
            }
        }

        /// <summary>
        /// Filling a temporary dataset first means a failed fill leaves the bound dataset and the
        /// controls unchanged.
        /// </summary>
        public void LoadDataSet()
        {
            //Load the data from the data source into a temporary dataset
            AdminBoundaryData tempDS = new AdminBoundaryData();
            try
            {
                FillDataSet(tempDS);
            }
            catch (Exception e)
            {
                Utilities.ReportError(e);
                throw e; //Re-throw for caller to catch
            }

            //Clear the actual dataset, then merge the data
            //from the temp dataset into the dataset bound to the controls.
            try
            {
                // Clear then Merge replaces the contents in place, keeping the same dataset object
                // that the controls are bound to.
                objAdminBoundaryData.Clear();
                objAdminBoundaryData.Merge(tempDS);
            }
            catch (Exception e)
            {
                Utilities.ReportError(e);
                throw e; //Re-throw for caller to catch
            }
        }

        /// <summary>
        /// EndCurrentEdit pushes the text box edit in progress into the row; without it the last
        /// typed value would be missing from GetChanges. GetChanges returns null when no row is
        /// added, modified or deleted, which skips the save.
        /// </summary>
        public void UpdateDataSet()
        {
            //Modify the original dataset with any changes from
            //the edit controls.
            this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].EndCurrentEdit();

            //Create a new dataset that contains only the rows
            //that are "dirty".
            AdminBoundaryData changedRows = (AdminBoundaryData)objAdminBoundaryData.GetChanges();
            if (null != changedRows)
            {
                //Send the updated rows to the data source for
                //updating.
                try
                {
                    UpdateDataSource(changedRows);

                    //Merge the data from the datasource into the original
                    //dataset. This is necessary because they should
                    //be in-sync after the update, in case any changes have
                    //been made to the data in the data source (like an
                    //autonumber column).
                    objAdminBoundaryData.Merge(changedRows);

                    //After the update, all rows should have only
                    //"original" version, and not be marked as modified
                    //or deleted. Accept changes to make this happen.
                    objAdminBoundaryData.AcceptChanges();
                }
                catch (Exception e)
                {
                    Utilities.ReportError(e);
                    throw e; //Re-throw for caller to catch
                }
            }
        }

        private void btnCancelAll_Click(object sender, System.EventArgs e)
        {
            // Undoes every change since the last accept: added rows vanish, deleted rows return
            // and edited values revert.
            objAdminBoundaryData.RejectChanges();
        }

        private void objAdminBoundaryData_PositionChanged()
        {
            // Position is zero-based, so 3 rows at position 0 show "1 of  3"; with no rows the
            // position is -1, giving "0 of  0".
            lblNavLocation.Text = (this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].Position + 1).ToString() + " of  " + this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].Count.ToString();
        }

        private void btnNavNext_Click(object sender, System.EventArgs e)
        {
            // The currency manager clamps Position to the valid range, so pressing Next on the
            // last row stays on it.
            this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].Position = this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].Position + 1;
            objAdminBoundaryData_PositionChanged();
        }

        private void btnNavPrev_Click(object sender, System.EventArgs e)
        {
            this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].Position = this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].Position - 1;
            objAdminBoundaryData_PositionChanged();
        }

        private void btnLast_Click(object sender, System.EventArgs e)
        {
            // The last index is the row count minus one, e.g. 5 rows gives position 4.
            this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].Position = this.objAdminBoundaryData.Tables["tblAdminBoundary"].Rows.Count - 1;
            objAdminBoundaryData_PositionChanged();
        }

        private void btnNavFirst_Click(object sender, System.EventArgs e)
        {
            this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].Position = 0;
            objAdminBoundaryData_PositionChanged();
        }

        private void btnLoad_Click(object sender, System.EventArgs e)
        {
            try
            {
                LoadDataSet();
            }
            catch (Exception ex)
            {
                Utilities.ReportError(ex);
                MessageBox.Show(ex.Message);
            }
            // The label is refreshed even when the load failed and the message box was shown.
            objAdminBoundaryData_PositionChanged();
        }

        private void btnUpdate_Click(object sender, System.EventArgs e)
        {
            try
            {
                UpdateDataSet();
            }
            catch (Exception ex)
            {
                Utilities.ReportError(ex);
                MessageBox.Show(ex.Message);
            }
            objAdminBoundaryData_PositionChanged();
        }
        
        private void btnAdd_Click(object sender, System.EventArgs e)
        {
            try
            {
                // Committing the current edit first keeps it from being lost. AddNew then moves
                // the position to the new blank row.
                this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].EndCurrentEdit();
                this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].AddNew();
            }
            catch (Exception ex)
            {
                Utilities.ReportError(ex);
                MessageBox.Show(ex.Message);
            }
            objAdminBoundaryData_PositionChanged();
        }

        private void btnDelete_Click(object sender, System.EventArgs e)
        {
            // Guards RemoveAt, which needs a valid position; an empty list has position -1.
            if (this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].Count > 0)
            {
                this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].RemoveAt(this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].Position);
                objAdminBoundaryData_PositionChanged();
            }
        }

        private void btnCancel_Click(object sender, System.EventArgs e)
        {
            // Discards uncommitted edits to the current row, including a row started by AddNew and
            // not yet ended.
            this.BindingContext[objAdminBoundaryData, "tblAdminBoundary"].CancelCurrentEdit();
            objAdminBoundaryData_PositionChanged();
        }

        /// <summary>
        /// Protected so callers go through GetInstance. The UI culture is set before the controls
        /// are built, and the connection is handed to Utilities only after InitializeComponent has
        /// created it.
        /// </summary>
        protected AdminBoundaryForm()
        {
            System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci;
            InitializeComponent();
            Utilities.ConnectToGlobalInputDb(oleDbConnection1);
        }

        public AdminBoundaryData DataSet
        {
            get { return objAdminBoundaryData; }
        }

        static public OleDbConnection  Connection
        {
            // Going through GetInstance means reading this may create the form and load its data,
            // or reload it.
            get { return GetInstance.oleDbConnection1; }
        }

        static public AdminBoundaryData.tblAdminBoundaryDataTable Table
        {
            get { return GetInstance.DataSet.tblAdminBoundary; }
        }

        static public AdminBoundaryForm GetInstance
        {

            get
            {
                // The first access creates the form and loads the whole table; later accesses
                // reload only when Utilities reports a connection change.
                if (theForm == null)
                {
                    theForm = new AdminBoundaryForm();
                    theForm.LoadDataSet();
                }
                //handle the case where the connection has changed
                //mid-way through running the program.
                else if (Utilities.ConnectionChangedRequiresReload(theForm.oleDbConnection1, theForm.oleDbDataAdapter1, null))
                {
                    theForm.LoadDataSet();
                }

                return theForm; 
            }
        }

        static public void DisposeFrm()
        {
            if (theForm != null)
            {
                theForm = null;
            }
        }

        /// <summary>
        /// The incoming AdminBoundaryID value is ignored. It is replaced by Utilities.GetNextIndex
        /// for the table, cast to Int16, and handed back through the ref parameter. On any failure,
        /// RejectChanges drops every pending change in the table, not only this row, and the method
        /// returns false.
        /// </summary>
        static public bool AddRow(ref Int16 AdminBoundaryID,String AdminBoundaryName,Int16 DefaultAdminBoundaryID)
        {
            bool result = false;
            try
            {
                AdminBoundaryID = (Int16) Utilities.GetNextIndex(GeneratedDataset.AdminBoundaryForm.Table);

                Table.AddtblAdminBoundaryRow(AdminBoundaryID,AdminBoundaryName,
                    DefaultAdminBoundaryID);

                GetInstance.UpdateDataSet();

                result = true;
            }
            catch (Exception ex)
            {
                Utilities.ReportError(ex);
                Table.RejectChanges();
                System.Diagnostics.Trace.WriteLine(ex.ToString());
            }
            return result;
        }
        
        static public bool UpdateRow(Int16 AdminBoundaryID, String AdminBoundaryName, Int16 DefaultAdminBoundaryID)
        {
            bool result = false;
            try
            {
                // Looks up the row by primary key. An ID not found returns false without changing
                // or saving anything.
                AdminBoundaryData.tblAdminBoundaryRow row = Table.FindByAdminBoundaryID(AdminBoundaryID);

                if (null != row)
                {
                    row.AdminBoundaryName = AdminBoundaryName;
                    row.DefaultAdminBoundaryID = DefaultAdminBoundaryID;
                
                    // Saves at once, so the row is written to the database before true is
                    // returned.
                    GetInstance.UpdateDataSet();

                    result = true;
                }
            }
            catch (Exception ex)
            {
                Utilities.ReportError(ex);
                Table.RejectChanges();
                System.Diagnostics.Trace.WriteLine(ex.ToString());
            }
            return result;
        }

        static public bool DeleteRow(Int16 AdminBoundaryID)
        {
            bool result = false;
            try
            {
                AdminBoundaryData.tblAdminBoundaryRow row = Table.FindByAdminBoundaryID(AdminBoundaryID);

                if (null != row)
                {
                    // Delete marks the row as deleted, so the following UpdateDataSet sends the
                    // DELETE command built from its original values.
                    row.Delete();
                    GetInstance.UpdateDataSet();
                    result = true;
                }
            }
            catch (Exception ex)
            {
                Utilities.ReportError(ex);
                // Restores the deleted row and any other pending changes in the table when the
                // save fails.
                Table.RejectChanges();
                System.Diagnostics.Trace.WriteLine(ex.ToString());
            }
            return result;
        }

    }
}
