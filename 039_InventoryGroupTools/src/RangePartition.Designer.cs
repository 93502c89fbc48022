namespace InventoryGroupTools
{
    partial class RangePartition
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;
        private System.Windows.Forms.Panel panelRanges;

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

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.panelRanges = new System.Windows.Forms.Panel();
            this.SuspendLayout();
            // 
            // panelRanges
            // 
            this.panelRanges.AutoScroll = true;
            this.panelRanges.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panelRanges.Location = new System.Drawing.Point(0, 0);
            this.panelRanges.Name = "panelRanges";
            this.panelRanges.Size = new System.Drawing.Size(351, 53);
            this.panelRanges.TabIndex = 0;
            // 
            // RangePartition
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.panelRanges);
            this.Size = new System.Drawing.Size(351, 53);
            this.ResumeLayout(false);

        }

        #endregion
    }
}
