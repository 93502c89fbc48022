namespace InventoryGroupTools
{
    partial class InventoryGroupDialog
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(InventoryGroupDialog));
            this.label3 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.labelMessage = new System.Windows.Forms.Label();
            this.buttonOK = new System.Windows.Forms.Button();
            this.buttonCancel = new System.Windows.Forms.Button();
            this.TextBoxGroupName = new System.Windows.Forms.TextBox();
            this.TextBoxGroupDescription = new System.Windows.Forms.TextBox();
            this.label5 = new System.Windows.Forms.Label();
            this.Label9 = new System.Windows.Forms.Label();
            this.checkedListBoxClassifiers = new System.Windows.Forms.CheckedListBox();
            this.checkBoxbyLandClass = new System.Windows.Forms.CheckBox();
            this.progressBar1 = new System.Windows.Forms.ProgressBar();
            this.timer1 = new System.Windows.Forms.Timer(this.components);
            this.textBoxExcludedLandclasses = new System.Windows.Forms.TextBox();
            this.label4 = new System.Windows.Forms.Label();
            this.rangePartitionAreas = new InventoryGroupTools.RangePartition();
            this.rangePartitionAges = new InventoryGroupTools.RangePartition();
            this.SuspendLayout();
            // 
            // label3
            // 
            resources.ApplyResources(this.label3, "label3");
            this.label3.Name = "label3";
            // 
            // label2
            // 
            resources.ApplyResources(this.label2, "label2");
            this.label2.Name = "label2";
            // 
            // label1
            // 
            resources.ApplyResources(this.label1, "label1");
            this.label1.Name = "label1";
            // 
            // labelMessage
            // 
            resources.ApplyResources(this.labelMessage, "labelMessage");
            this.labelMessage.Name = "labelMessage";
            // 
            // buttonOK
            // 
            resources.ApplyResources(this.buttonOK, "buttonOK");
            this.buttonOK.Name = "buttonOK";
            this.buttonOK.UseVisualStyleBackColor = true;
            this.buttonOK.Click += new System.EventHandler(this.buttonOK_Click);
            // 
            // buttonCancel
            // 
            resources.ApplyResources(this.buttonCancel, "buttonCancel");
            this.buttonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.buttonCancel.Name = "buttonCancel";
            this.buttonCancel.UseVisualStyleBackColor = true;
            this.buttonCancel.Click += new System.EventHandler(this.buttonCancel_Click);
            // 
            // TextBoxGroupName
            // 
            resources.ApplyResources(this.TextBoxGroupName, "TextBoxGroupName");
            this.TextBoxGroupName.Name = "TextBoxGroupName";
            // 
            // TextBoxGroupDescription
            // 
            resources.ApplyResources(this.TextBoxGroupDescription, "TextBoxGroupDescription");
            this.TextBoxGroupDescription.Name = "TextBoxGroupDescription";
            // 
            // label5
            // 
            resources.ApplyResources(this.label5, "label5");
            this.label5.Name = "label5";
            // 
            // Label9
            // 
            resources.ApplyResources(this.Label9, "Label9");
            this.Label9.Name = "Label9";
            // 
            // checkedListBoxClassifiers
            // 
            resources.ApplyResources(this.checkedListBoxClassifiers, "checkedListBoxClassifiers");
            this.checkedListBoxClassifiers.FormattingEnabled = true;
            this.checkedListBoxClassifiers.Name = "checkedListBoxClassifiers";
            this.checkedListBoxClassifiers.ItemCheck += new System.Windows.Forms.ItemCheckEventHandler(this.checkedListBoxClassifiers_ItemCheck);
            // 
            // checkBoxbyLandClass
            // 
            resources.ApplyResources(this.checkBoxbyLandClass, "checkBoxbyLandClass");
            this.checkBoxbyLandClass.Name = "checkBoxbyLandClass";
            this.checkBoxbyLandClass.UseVisualStyleBackColor = true;
            this.checkBoxbyLandClass.CheckedChanged += new System.EventHandler(this.checkBoxbyLandClass_CheckedChanged);
            // 
            // progressBar1
            // 
            resources.ApplyResources(this.progressBar1, "progressBar1");
            this.progressBar1.Name = "progressBar1";
            // 
            // timer1
            // 
            this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
            // 
            // textBoxExcludedLandclasses
            // 
            resources.ApplyResources(this.textBoxExcludedLandclasses, "textBoxExcludedLandclasses");
            this.textBoxExcludedLandclasses.Name = "textBoxExcludedLandclasses";
            // 
            // label4
            // 
            resources.ApplyResources(this.label4, "label4");
            this.label4.Name = "label4";
            // 
            // rangePartitionAreas
            // 
            resources.ApplyResources(this.rangePartitionAreas, "rangePartitionAreas");
            this.rangePartitionAreas.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.rangePartitionAreas.Name = "rangePartitionAreas";
            this.rangePartitionAreas.VariableName = "Area";
            // 
            // rangePartitionAges
            // 
            resources.ApplyResources(this.rangePartitionAges, "rangePartitionAges");
            this.rangePartitionAges.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.rangePartitionAges.Name = "rangePartitionAges";
            this.rangePartitionAges.VariableName = "Age";
            // 
            // InventoryGroupDialog
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.label4);
            this.Controls.Add(this.textBoxExcludedLandclasses);
            this.Controls.Add(this.progressBar1);
            this.Controls.Add(this.checkBoxbyLandClass);
            this.Controls.Add(this.checkedListBoxClassifiers);
            this.Controls.Add(this.TextBoxGroupName);
            this.Controls.Add(this.TextBoxGroupDescription);
            this.Controls.Add(this.label5);
            this.Controls.Add(this.Label9);
            this.Controls.Add(this.buttonCancel);
            this.Controls.Add(this.buttonOK);
            this.Controls.Add(this.labelMessage);
            this.Controls.Add(this.label3);
            this.Controls.Add(this.label2);
            this.Controls.Add(this.rangePartitionAreas);
            this.Controls.Add(this.label1);
            this.Controls.Add(this.rangePartitionAges);
            this.Name = "InventoryGroupDialog";
            this.Load += new System.EventHandler(this.InventoryGroupDialog_Load);
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.Label label2;
        private RangePartition rangePartitionAreas;
        private System.Windows.Forms.Label label1;
        private RangePartition rangePartitionAges;
        private System.Windows.Forms.Label labelMessage;
        private System.Windows.Forms.Button buttonOK;
        private System.Windows.Forms.Button buttonCancel;
        internal System.Windows.Forms.TextBox TextBoxGroupName;
        internal System.Windows.Forms.TextBox TextBoxGroupDescription;
        internal System.Windows.Forms.Label label5;
        internal System.Windows.Forms.Label Label9;
        private System.Windows.Forms.CheckedListBox checkedListBoxClassifiers;
        private System.Windows.Forms.CheckBox checkBoxbyLandClass;
        private System.Windows.Forms.ProgressBar progressBar1;
        private System.Windows.Forms.Timer timer1;
        private System.Windows.Forms.TextBox textBoxExcludedLandclasses;
        private System.Windows.Forms.Label label4;
    }
}
