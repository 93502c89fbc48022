// Stand initialization details of the simulation scheduler: the qryStandInitializationJoin row of the chosen simulation.
using System.Data;
using System.Windows.Forms;
using Global;
using ArchiveIndexDataset;

namespace Scheduler
{
	/// <summary>
	/// Shows the qryStandInitializationJoin data through the scheduler base control's bindings,
	/// adding read-only input DB and Makelist executable fields.
	/// </summary>
	public class StandInitializationControl : Scheduler.SchedulerControl
	{
		private System.Windows.Forms.Label lblInputDB;
		private System.Windows.Forms.TextBox editInputDB;
		private System.Windows.Forms.Label lblMakelistExecutable;
		private System.Windows.Forms.TextBox editMakelistExecutable;

		public StandInitializationControl()
		{
			System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci;
			InitializeComponent();
			try
			{
				// Errors here are only traced, so the control is still built, without a binding
				// manager.
				schedulerDataSet = this.DataSet;
				this.SchedulerBindingBase = this.BindingContext[schedulerDataSet, StandInitJoinController.Table.TableName];
			}
			catch (System.Exception ex)
			{
				System.Diagnostics.Trace.WriteLine(ex.ToString());
			}
		}

		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(StandInitializationControl));
			StandInitJoinData data = StandInitJoinController.DataSet;
			this.lblInputDB = new System.Windows.Forms.Label();
			this.editInputDB = new System.Windows.Forms.TextBox();
			this.lblMakelistExecutable = new System.Windows.Forms.Label();
			this.editMakelistExecutable = new System.Windows.Forms.TextBox();
			this.panel1.SuspendLayout();
			this.SuspendLayout();
			this.panel1.Controls.Add(this.lblInputDB);
			this.panel1.Controls.Add(this.editInputDB);
			this.panel1.Controls.Add(this.lblMakelistExecutable);
			this.panel1.Controls.Add(this.editMakelistExecutable);
			this.editAuthor.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryStandInitializationJoin.Author", true));
			this.editName.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryStandInitializationJoin.Name", true));
			this.editDescription.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryStandInitializationJoin.Description", true));
			this.editStartedAt.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryStandInitializationJoin.StartedAt", true));
			this.editCompletedAt.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryStandInitializationJoin.CompletedAt", true));
			this.cboStatus.DataBindings.Add(new System.Windows.Forms.Binding("SelectedValue", data, "qryStandInitializationJoin.Status", true));
			resources.ApplyResources(this.lblInputDB, "lblInputDB");
			this.lblInputDB.Name = "lblInputDB";
			resources.ApplyResources(this.editInputDB, "editInputDB");
			this.editInputDB.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryStandInitializationJoin.InputDB", true));
			this.editInputDB.Name = "editInputDB";
			this.editInputDB.ReadOnly = true;
			resources.ApplyResources(this.lblMakelistExecutable, "lblMakelistExecutable");
			this.lblMakelistExecutable.Name = "lblMakelistExecutable";
			resources.ApplyResources(this.editMakelistExecutable, "editMakelistExecutable");
			this.editMakelistExecutable.DataBindings.Add(new System.Windows.Forms.Binding("Text", data, "qryStandInitializationJoin.MakelistExecutable", true));
			this.editMakelistExecutable.Name = "editMakelistExecutable";
			this.editMakelistExecutable.ReadOnly = true;
			resources.ApplyResources(this, "$this");
			this.Name = "StandInitializationControl";
			this.panel1.ResumeLayout(false);
			this.panel1.PerformLayout();
			this.ResumeLayout(false);
		}

		public override void LoadTransactional()
		{
			// The join data is reloaded first and the position is set on that table; only then is
			// the StandInit controller's data reloaded.
			StandInitJoinController.LoadDataSet();
			SetPosition();
			StandInitController.LoadDataSet();
		}

		public override int SetPosition()
		{
			// The view points at the join table before the base class sets the position.
			schedulerView.Table = StandInitJoinController.Table;
			return base.SetPosition();
		}

		protected override string PrimaryKeyName
		{
			// Unlike CbmRunControl, the key column name comes from the controller instead of a
			// literal, so it follows the join table's schema.
			get { return StandInitJoinController.StandInitializationIDColumnName; }
		}

		protected override DataSet DataSet
		{
			// Reading this goes through StandInitJoinController, which gets the controller and its
			// form on first use.
			get { return StandInitJoinController.DataSet; }
		}
	}
}
