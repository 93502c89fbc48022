/*
 * Shows one fixed value in a read-only text box beside a combo box of many choices, with one
 * choice preselected either by position or by matching text. Each constructor builds the child
 * controls first, then fills the combo box before setting the selection. Callers read the chosen
 * entry through the public comboBox1 and tell rows apart by the public ID.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;

namespace DefaultParameterUpdater
{
	/// <summary>
	/// Summary description for OneToManyControl.
	/// </summary>
	public class OneToManyControl : System.Windows.Forms.UserControl
	{
		public int ID;
		private string OneValue;
		private string[] ManyValues;
		private int SelectedIndex;
		public ComboBox comboBox1;
		private TextBox txtOne;
		private System.ComponentModel.Container components = null;

		public OneToManyControl(int ID,string OneValue,string[] ManyValues,int SelectedIndex)
		{
			// Must run first, because it creates comboBox1 and txtOne.
			InitializeComponent();
			this.ID = ID;
			this.OneValue = OneValue;
			this.ManyValues = ManyValues;

			// Combo box index i then matches ManyValues[i]; a null array throws in the loop.
			this.comboBox1.Items.Clear();
			foreach(string s in ManyValues)
				this.comboBox1.Items.Add(s);

			// An index outside -1 to Items.Count - 1 throws ArgumentOutOfRangeException.
			this.comboBox1.SelectedIndex = SelectedIndex;
			this.SelectedIndex = SelectedIndex;
			this.txtOne.Text = OneValue;
		}
		public OneToManyControl(int ID,string OneValue,string[] ManyValues,string SelectedValue)
		{
			InitializeComponent();
			this.ID = ID;
			this.OneValue = OneValue;
			this.ManyValues = ManyValues;

			this.comboBox1.Items.Clear();
			foreach(string s in ManyValues)
				this.comboBox1.Items.Add(s);

			// A value not found among the items leaves SelectedIndex unchanged, so nothing is
			// selected after the fresh fill.
			this.comboBox1.SelectedItem = SelectedValue;
			this.txtOne.Text = OneValue;

		}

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

		#region Component Designer generated code
		/// <summary> 
		/// Required method for Designer support - do not modify 
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
			this.txtOne = new TextBox();
			this.comboBox1 = new ComboBox();
			this.SuspendLayout();
			// 
			// txtOne
			// 
			this.txtOne.Location = new Point(0, 0);
			this.txtOne.Name = "txtOne";
			this.txtOne.ReadOnly = true;
			this.txtOne.Size = new Size(296, 20);
			this.txtOne.TabIndex = 0;
			// 
			// comboBox1
			// 
			this.comboBox1.Location = new Point(296, 0);
			this.comboBox1.Name = "comboBox1";
			this.comboBox1.Size = new Size(320, 21);
			this.comboBox1.TabIndex = 1;
			this.comboBox1.SelectedIndexChanged += new EventHandler(this.comboBox1_SelectedIndexChanged);
			// 
			// OneToManyControl
			// 
			this.Controls.Add(this.comboBox1);
			this.Controls.Add(this.txtOne);
			this.Name = "OneToManyControl";
			this.Size = new Size(616, 24);
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion

		private void comboBox1_SelectedIndexChanged(object sender, EventArgs e)
		{
		
		}
	}
}
