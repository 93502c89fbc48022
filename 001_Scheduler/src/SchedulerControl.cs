/*
 * Shows one scheduler record in mostly read-only text boxes plus a status combo bound to a shared
 * status table, and serves as a base class whose virtual hooks subclasses fill in. The Load and
 * Update buttons go through LoadDataSet and UpdateDataSet to the empty LoadTransactional and
 * UpdateTransactional hooks. After a load, SetPosition moves the binding manager to the row whose
 * key equals the id in editSchedulerID. ConvertZeroDateTimeToNull runs SQL directly on its own
 * connection. Static TraceState helpers write controls or rows to trace output, and DataSetUpdated
 * is an event with locked accessors, raised by OnDataSetUpdated.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Windows.Forms;
using System.Data.OleDb;
using System.Diagnostics;
using System.Threading;

using ArchiveIndexDataset;
using Global;

namespace Scheduler
{
	/// <summary>
	/// Contract for record-editing controls: button handlers, debug visibility, and the load,
	/// position and update steps they call.
	/// </summary>
	public interface IArchiveIndexControl
	{
		void btnLoad_Click(object sender, EventArgs e);
		void btnUpdate_Click(object sender, EventArgs e);
		void ShowDebuggingControls();
		void LoadDataSet();
		int SetPosition();
		void UpdateDataSet();
	}

	/// <summary>
	/// Signature of the DataSetUpdated event.
	/// </summary>
	public delegate void UpdateEventHandler(object sender, EventArgs e);

	/// <summary>
	/// Summary description for SchedulerControl.
	/// </summary>
	public class SchedulerControl 
		: UserControl, IArchiveIndexControl
	{
		private StatusForm statusForm;
		private StatusData statusDataSet1;

		public enum Format
		{
			PANEL_HEIGHT = 700
		}
		protected System.Windows.Forms.TextBox editAuthor;
		protected System.Windows.Forms.Button btnLoad;
		protected System.Windows.Forms.Button btnUpdate;
		protected System.Windows.Forms.Label lblAuthor;
		protected System.Windows.Forms.Label lblCompletedAt;
		protected System.Windows.Forms.Label lblDescription;
		protected System.Windows.Forms.Label lblName;
		protected System.Windows.Forms.TextBox editName;
		protected System.Windows.Forms.TextBox editCompletedAt;
		protected System.Windows.Forms.TextBox editDescription;
		protected System.Windows.Forms.Label lblSchedulerID;
		protected System.Windows.Forms.Label lblStatus;
		protected System.Windows.Forms.Label lblStartedAt;
		protected System.Windows.Forms.TextBox editSchedulerID;
		protected System.Windows.Forms.TextBox editStartedAt;
		protected System.Windows.Forms.Panel panel1;
	
		/// <summary> 
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;
		protected System.Data.OleDb.OleDbCommand oleDbSelectCommandMain;
		protected System.Data.OleDb.OleDbCommand oleDbInsertCommandMain;
		protected System.Data.OleDb.OleDbCommand oleDbUpdateCommandMain;
		protected System.Data.OleDb.OleDbCommand oleDbDeleteCommandMain;
		protected System.Data.OleDb.OleDbConnection oleDbConnectionMain;
		protected System.Data.OleDb.OleDbDataAdapter oleDbDataAdapterMain;
		protected System.Windows.Forms.ComboBox cboStatus;
		/// <summary>
		/// Set by subclasses; UpdateTableName reads its first table, so it must hold at least one
		/// table before ConvertZeroDateTimeToNull runs.
		/// </summary>
		protected System.Data.DataSet schedulerDataSet;
		protected System.Windows.Forms.BindingManagerBase SchedulerBindingBase;
		protected System.Data.DataView schedulerView = new DataView();
		protected int _previousSchedulerId = 1;

		public SchedulerControl()
		{
			try
			{
				//
				// Required for Windows.Forms Class Composition Designer support
				//

				Thread.CurrentThread.CurrentUICulture = StringUtilities.ci;
				InitializeComponent();

				// The status table is loaded once here and bound to cboStatus, with name shown and
				// id stored as the value. Any failure is only traced, so the control still gets
				// built, just with an unbound combo.
				statusForm = StatusController.theForm;
				statusForm.LoadDataSet();
				statusDataSet1 = StatusController.DataSet;
				cboStatus.DataSource = statusDataSet1.tblStatus;
				cboStatus.DisplayMember = StatusController.NameColumnName;
				cboStatus.ValueMember = StatusController.StatusIDColumnName;
			}
			catch(Exception e)
			{
				Trace.WriteLine(e.ToString());
			}
		}

		public void LoadDataSet()
		{
			LoadTransactional();
		}

		/// <summary>
		/// Empty hook that subclasses override to fill the data set; LoadDataSet only delegates to
		/// it.
		/// </summary>
		public virtual void LoadTransactional()
		{
		}

		public void UpdateDataSet()
		{
			UpdateTransactional();
		}

		/// <summary>
		/// Empty hook that subclasses override to write changes back; UpdateDataSet only delegates
		/// to it.
		/// </summary>
		public virtual void UpdateTransactional()
		{
		}

		protected virtual string PrimaryKeyName
		{
			get
			{
				return null;
			}
		}
		public virtual void ShowDebuggingControls()
		{
			btnLoad.Visible = true;
			btnUpdate.Visible = true;
			lblSchedulerID.Visible = true;
			editSchedulerID.Visible = true;
		}

		/// <summary> 
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			try
			{
				if( disposing )
				{
					if( components != null )
						components.Dispose();
				}
				base.Dispose( disposing );
			}
			catch(Exception e)
			{
				Trace.WriteLine("error: " + e.ToString());
			}
		}

		/// <summary>
		/// Saves the adapter's UpdateCommand, runs an UPDATE that sets the given column to NULL
		/// where it equals the fixed date literal, then puts the saved command back. The statement
		/// uses a new connection built from the main connection string, so the main connection's
		/// state is left alone.
		/// </summary>
		protected virtual void ConvertZeroDateTimeToNull(DataColumn column)
		{
			OleDbCommand tempCommand = oleDbDataAdapterMain.UpdateCommand;
			OleDbCommand legitCommand = new OleDbCommand();

			legitCommand.Connection = new OleDbConnection();
			legitCommand.Connection.ConnectionString = this.oleDbConnectionMain.ConnectionString;

			legitCommand.Connection.Open();
	
			legitCommand.CommandText = "UPDATE " + UpdateTableName + " SET " + column.ColumnName + " = NULL WHERE " + column.ColumnName + " = #1/1/2001#";
			Trace.WriteLine(legitCommand.CommandText); 
			legitCommand.ExecuteNonQuery();
			
			oleDbDataAdapterMain.UpdateCommand = tempCommand;
			legitCommand.Connection.Close();		
		}

		protected virtual string UpdateTableName
		{
			get
			{
				return schedulerDataSet.Tables[0].TableName;
			}
		}

		/// <summary>
		/// Sorts the view on the subclass key column and finds the row for the id in
		/// editSchedulerID. For example, id 7 at sorted index 3 moves the binding to position 3.
		/// Exceptions are logged and rethrown, so btnLoad_Click shows them in a message box.
		/// </summary>
		public virtual int SetPosition() 
		{ 
			int row_pos = 0;
			try
			{
				Trace.WriteLine("set position: scheduler id: " + SchedulerId.ToString());
				
				schedulerView.Sort = PrimaryKeyName;

				row_pos = schedulerView.Find(SchedulerId);

				SchedulerBindingBase.Position = row_pos;
			}
			catch(Exception e)
			{
				row_pos = -1;
				Trace.WriteLine("caught exception while setting position: " + e.ToString());
				throw e;
			}
			return row_pos;
		}

		public virtual int SchedulerId
		{
			get
			{
				// Goes through GetTextAsInt, so an empty or non-numeric box reads as 1.
				return GetTextAsInt(editSchedulerID);
			}
			set
			{
				editSchedulerID.Text = value.ToString();
				Trace.WriteLine("setting selected scheduler id to: " + value.ToString());
			}
		}
		
		/// <summary>
		/// Assumes the first child control is the container, which for this control is panel1. Only
		/// children whose type name is exactly TextBox are logged, as name and text, so subclasses
		/// of TextBox are skipped.
		/// </summary>
		public static void TraceState(Control control)
		{
			Trace.WriteLine(control.GetType().ToString());
			Trace.Indent();
			Control container = control.Controls[0];
			foreach(Control child in container.Controls)
			{
				try
				{
					Type childType = child.GetType();
					if(childType.ToString() == "System.Windows.Forms.TextBox")
					{
						Trace.WriteLine(child.Name + ": " + child.Text);
					}
				}
				catch(System.TypeLoadException e)
				{
					System.Console.WriteLine(e.Message);
				}
			}
			Trace.Unindent();
		}

		#region Component Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(SchedulerControl));
			this.panel1 = new System.Windows.Forms.Panel();
			this.cboStatus = new System.Windows.Forms.ComboBox();
			this.editAuthor = new System.Windows.Forms.TextBox();
			this.btnLoad = new System.Windows.Forms.Button();
			this.btnUpdate = new System.Windows.Forms.Button();
			this.lblAuthor = new System.Windows.Forms.Label();
			this.lblCompletedAt = new System.Windows.Forms.Label();
			this.lblDescription = new System.Windows.Forms.Label();
			this.lblName = new System.Windows.Forms.Label();
			this.editName = new System.Windows.Forms.TextBox();
			this.editCompletedAt = new System.Windows.Forms.TextBox();
			this.editDescription = new System.Windows.Forms.TextBox();
			this.lblSchedulerID = new System.Windows.Forms.Label();
			this.lblStatus = new System.Windows.Forms.Label();
			this.lblStartedAt = new System.Windows.Forms.Label();
			this.editSchedulerID = new System.Windows.Forms.TextBox();
			this.editStartedAt = new System.Windows.Forms.TextBox();
			this.panel1.SuspendLayout();
			this.SuspendLayout();
			// 
			// panel1
			// 
			resources.ApplyResources(this.panel1, "panel1");
			this.panel1.Controls.Add(this.cboStatus);
			this.panel1.Controls.Add(this.editAuthor);
			this.panel1.Controls.Add(this.btnLoad);
			this.panel1.Controls.Add(this.btnUpdate);
			this.panel1.Controls.Add(this.lblAuthor);
			this.panel1.Controls.Add(this.lblCompletedAt);
			this.panel1.Controls.Add(this.lblDescription);
			this.panel1.Controls.Add(this.lblName);
			this.panel1.Controls.Add(this.editName);
			this.panel1.Controls.Add(this.editCompletedAt);
			this.panel1.Controls.Add(this.editDescription);
			this.panel1.Controls.Add(this.lblSchedulerID);
			this.panel1.Controls.Add(this.lblStatus);
			this.panel1.Controls.Add(this.lblStartedAt);
			this.panel1.Controls.Add(this.editSchedulerID);
			this.panel1.Controls.Add(this.editStartedAt);
			this.panel1.Name = "panel1";
			// 
			// cboStatus
			// 
			resources.ApplyResources(this.cboStatus, "cboStatus");
			this.cboStatus.Name = "cboStatus";
			// 
			// editAuthor
			// 
			resources.ApplyResources(this.editAuthor, "editAuthor");
			this.editAuthor.Name = "editAuthor";
			this.editAuthor.ReadOnly = true;
			// 
			// btnLoad
			// 
			resources.ApplyResources(this.btnLoad, "btnLoad");
			this.btnLoad.Name = "btnLoad";
			this.btnLoad.Click += new System.EventHandler(this.btnLoad_Click);
			// 
			// btnUpdate
			// 
			resources.ApplyResources(this.btnUpdate, "btnUpdate");
			this.btnUpdate.Name = "btnUpdate";
			this.btnUpdate.Click += new System.EventHandler(this.btnUpdate_Click);
			// 
			// lblAuthor
			// 
			resources.ApplyResources(this.lblAuthor, "lblAuthor");
			this.lblAuthor.Name = "lblAuthor";
			// 
			// lblCompletedAt
			// 
			resources.ApplyResources(this.lblCompletedAt, "lblCompletedAt");
			this.lblCompletedAt.Name = "lblCompletedAt";
			// 
			// lblDescription
			// 
			resources.ApplyResources(this.lblDescription, "lblDescription");
			this.lblDescription.Name = "lblDescription";
			// 
			// lblName
			// 
			resources.ApplyResources(this.lblName, "lblName");
			this.lblName.Name = "lblName";
			// 
			// editName
			// 
			resources.ApplyResources(this.editName, "editName");
			this.editName.Name = "editName";
			this.editName.ReadOnly = true;
			// 
			// editCompletedAt
			// 
			resources.ApplyResources(this.editCompletedAt, "editCompletedAt");
			this.editCompletedAt.Name = "editCompletedAt";
			this.editCompletedAt.ReadOnly = true;
			// 
			// editDescription
			// 
			resources.ApplyResources(this.editDescription, "editDescription");
			this.editDescription.Name = "editDescription";
			this.editDescription.ReadOnly = true;
			// 
			// lblSchedulerID
			// 
			resources.ApplyResources(this.lblSchedulerID, "lblSchedulerID");
			this.lblSchedulerID.Name = "lblSchedulerID";
			// 
			// lblStatus
			// 
			resources.ApplyResources(this.lblStatus, "lblStatus");
			this.lblStatus.Name = "lblStatus";
			// 
			// lblStartedAt
			// 
			resources.ApplyResources(this.lblStartedAt, "lblStartedAt");
			this.lblStartedAt.Name = "lblStartedAt";
			// 
			// editSchedulerID
			// 
			resources.ApplyResources(this.editSchedulerID, "editSchedulerID");
			this.editSchedulerID.Cursor = System.Windows.Forms.Cursors.Default;
			this.editSchedulerID.Name = "editSchedulerID";
			// 
			// editStartedAt
			// 
			resources.ApplyResources(this.editStartedAt, "editStartedAt");
			this.editStartedAt.Name = "editStartedAt";
			this.editStartedAt.ReadOnly = true;
			// 
			// SchedulerControl
			// 
			resources.ApplyResources(this, "$this");
			this.Controls.Add(this.panel1);
			this.Name = "SchedulerControl";
			this.panel1.ResumeLayout(false);
			this.panel1.PerformLayout();
			this.ResumeLayout(false);

		}
		#endregion

		public static void TraceState(DataRow row)
		{
			Trace.WriteLine(row.Table.TableName);
			
			Trace.Indent();
			foreach(DataColumn column in row.Table.Columns)
			{
				// Reads each value through ItemArray at the column's ordinal, one line per column.
				Trace.WriteLine(column.ColumnName + ": " + row.ItemArray[column.Ordinal]);
			}
			Trace.Unindent();
		}

		protected virtual DataSet DataSet
		{
			get
			{
				return null;
			}
		}

		/// <summary>
		/// converts a textbox with an int in it into an int
		/// accounting for the fact that if the text box is empty
		/// it cannot be converted with int.Parse() because
		/// it will cause runtime errors.
		/// </summary>
		public static int GetTextAsInt(TextBox box)
		{
			// Every path overwrites this start value. "42" gives 42; an empty box, a null box, or
			// text that int.Parse rejects (such as "abc", which is logged) gives 1.
			int return_val = -1;
			try
			{
				if(box != null)
				{
					if(box.Text.Length > 0)
					{
						return_val = int.Parse(box.Text);
					}
					else
					{
						return_val = 1;
					}
				}
				else
				{
					return_val = 1;
				}
			}
			catch(Exception e)
			{
				Trace.WriteLine("caught exception while converting simulation id text to int: " + e.ToString());
				return_val = 1;
			}

			return return_val;
		}

		/// <summary> 
		/// When the Load button is clicked, load the data from the database.
		/// </summary>
		public void btnLoad_Click(object sender, System.EventArgs e)
		{
			try
			{
				LoadDataSet();
				// Runs after the load so the binding can land on the reloaded row that matches the
				// current id.
				SetPosition();
			}
			catch(Exception err)
			{
				MessageBox.Show(err.Message);
			}
		}

	
		/// <summary> 
		/// When the Update button is clicked, update the database with what is in
		/// memory.
		/// </summary>
		public void btnUpdate_Click(object sender, System.EventArgs e)
		{
			try
			{
				UpdateDataSet();
				
				// A successful update is followed by a full reload and reposition. If the update
				// throws, the reload is skipped. The load handler catches its own errors and shows
				// them.
				btnLoad_Click(sender, e);
			}
			catch(Exception err)
			{
				MessageBox.Show(err.Message);
			}
		}

		private event UpdateEventHandler DataSetUpdatedEvent;
		public event UpdateEventHandler DataSetUpdated
		{
			add
			{
				// Locking makes Combine and Remove act as one step when subscribers are added or
				// removed from several threads.
				lock(this)
				{
					DataSetUpdatedEvent = (UpdateEventHandler) System.Delegate.Combine(
						DataSetUpdatedEvent, value);
				}
			}
			remove
			{
				lock(this)
				{
					DataSetUpdatedEvent = (UpdateEventHandler) System.Delegate.Remove(
						DataSetUpdatedEvent, value );
				}
			}
		}

		public virtual void OnDataSetUpdated( System.EventArgs e) 
		{
			// A null check is made because the delegate is null while no handler is subscribed.
			if(DataSetUpdatedEvent != null)
				DataSetUpdatedEvent( this, e);
		}

		/// <summary>
		/// Empty hook for subclasses to override.
		/// </summary>
		public virtual void ThrowNoRowsExistException()
		{
		}
	}
}
