using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace DefaultParameterUpdater
{
	/// <summary>
	/// Summary description for frmProgress.
	/// </summary>
	public class frmProgress : System.Windows.Forms.Form
	{
		private System.Windows.Forms.ProgressBar progressBar1;
		private System.Windows.Forms.Label labeltask;
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public string task
		{
			get{return labeltask.Text;}
			set{labeltask.Text = value;}
		}

		public int Progress
		{
			//update the progress bar, and append the percent to text
			get{return progressBar1.Value;}
			set
			{
				// Only 0 to 100 is accepted. Anything else resets the bar to 0 and leaves the
				// title unchanged, so an out-of-range value never reaches ProgressBar.Value.
				if (value <= 100 && value >= 0)
				{
					progressBar1.Value = value;
					// The title shows the percentage through a localized format string. A value of
					// 42 is passed in as the string "42".
					this.Text = string.Format(Global.StringUtilities.GetStringResource("PM_UpdaterProgressPercent"), value.ToString());
				}
				else
				{
					progressBar1.Value = 0;
				}
			}
		}

		public frmProgress()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
		}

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

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmProgress));
			this.progressBar1 = new System.Windows.Forms.ProgressBar();
			this.labeltask = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// progressBar1
			// 
			resources.ApplyResources(this.progressBar1, "progressBar1");
			this.progressBar1.Name = "progressBar1";
			// 
			// labeltask
			// 
			resources.ApplyResources(this.labeltask, "labeltask");
			this.labeltask.Name = "labeltask";
			// 
			// frmProgress
			// 
			resources.ApplyResources(this, "$this");
			this.Controls.Add(this.labeltask);
			this.Controls.Add(this.progressBar1);
			this.Name = "frmProgress";
			this.ResumeLayout(false);

		}
		#endregion
	}
}
