// Model run details of the simulation scheduler: the qryCBMRunJoin row of the chosen simulation.
using System.Data;
using System.Windows.Forms;
using Global;
using ArchiveIndexDataset;

namespace Scheduler
{
	/// <summary>
	/// Shows the qryCBMRunJoin data through the bindings of the scheduler base control, adding
	/// read-only input DB and CBM executable fields.
	/// </summary>
	public class CbmRunControl : Scheduler.SchedulerControl
	{
		private System.Windows.Forms.Label lblInputDB;
		private System.Windows.Forms.TextBox editInputDB;
		private System.Windows.Forms.Label lblCBMExecutable;
		private System.Windows.Forms.TextBox editCBMExecutable;

		public CbmRunControl()
		{
			System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci;
			InitializeComponent();
			try
			{
				// Errors here are only traced, so the control is still built, without a binding
				// manager.
				schedulerDataSet = this.DataSet;
				this.SchedulerBindingBase = this.BindingContext[schedulerDataSet, CbmRunJoinController.Table.TableName];
			}
			catch (System.Exception ex)
			{
				System.Diagnostics.Trace.WriteLine(ex.ToString());
			}
		}

		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(CbmRunControl));
			CbmRunJoinData data = CbmRunJoinController.DataSet;
			this.lblInputDB = new System.Windows.Forms.Label();
			this.editInputDB = new System.Windows.Forms.TextBox();
			this.lblCBMExecutable = new System.Windows.Forms.Label();
			this.editCBMExecutable = new System.Windows.Forms.TextBox();
			this.panel1.SuspendLayout();
			this.SuspendLayout();
			this.panel1.Controls.Add(this.lblInputDB);
			this.panel1.Controls.Add(this.editInputDB);
			this.panel1.Controls.Add(this.lblCBMExecutable);
			this.panel1.Controls.Add(this.editCBMExecutable);
			this.editAuthor.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryCBMRunJoin.Author", true));
			this.editName.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryCBMRunJoin.Name", true));
			this.editDescription.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryCBMRunJoin.Description", true));
			this.editStartedAt.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryCBMRunJoin.StartedAt", true));
			this.editCompletedAt.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryCBMRunJoin.CompletedAt", true));
			this.cboStatus.DataBindings.Add(new System.Windows.Forms.Binding("SelectedValue", data, "qryCBMRunJoin.Status", true));
			resources.ApplyResources(this.lblInputDB, "lblInputDB");
			this.lblInputDB.Name = "lblInputDB";
			resources.ApplyResources(this.editInputDB, "editInputDB");
			this.editInputDB.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryCBMRunJoin.InputDB", true));
			this.editInputDB.Name = "editInputDB";
			this.editInputDB.ReadOnly = true;
			resources.ApplyResources(this.lblCBMExecutable, "lblCBMExecutable");
			this.lblCBMExecutable.Name = "lblCBMExecutable";
			resources.ApplyResources(this.editCBMExecutable, "editCBMExecutable");
			this.editCBMExecutable.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryCBMRunJoin.CBMExecutable", true));
			this.editCBMExecutable.Name = "editCBMExecutable";
			this.editCBMExecutable.ReadOnly = true;
			resources.ApplyResources(this, "$this");
			this.Name = "CbmRunControl";
			this.panel1.ResumeLayout(false);
			this.panel1.PerformLayout();
			this.ResumeLayout(false);
		}

		/// <summary>
		/// The join data is reloaded first and the position is set on that fresh table; only then
		/// is the CbmRun controller's data reloaded.
		/// </summary>
		public override void LoadTransactional()
		{
			CbmRunJoinController.LoadDataSet();
			SetPosition();
			CbmRunController.LoadDataSet();
		}

		public override int SetPosition()
		{
			// The view points at the join table before the base class sets the position.
			schedulerView.Table = CbmRunJoinController.Table;
			return base.SetPosition();
		}

		protected override string PrimaryKeyName
		{
			// This literal must match the CBMRunID column of qryCBMRunJoin, the same column GetCbm
			// looks up.
			get { return "CBMRunID"; }
		}

		protected override DataSet DataSet
		{
			// Reading this goes through CbmRunJoinController, which builds the controller and its
			// form on first use.
			get { return CbmRunJoinController.DataSet; }
		}
	}
}
