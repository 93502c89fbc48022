namespace CBMRunClient
{
    partial class FormServerConfig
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
            this.groupBoxServiceDiscovery = new System.Windows.Forms.GroupBox();
            this.progressBarSearch = new System.Windows.Forms.ProgressBar();
            this.buttonSearchHosts = new System.Windows.Forms.Button();
            this.textBoxUpperHostBound = new System.Windows.Forms.TextBox();
            this.label3 = new System.Windows.Forms.Label();
            this.textBoxLowerHostBound = new System.Windows.Forms.TextBox();
            this.label2 = new System.Windows.Forms.Label();
            this.listBoxHosts = new System.Windows.Forms.ListBox();
            this.listBoxSimulations = new System.Windows.Forms.ListBox();
            this.buttonMap = new System.Windows.Forms.Button();
            this.label1 = new System.Windows.Forms.Label();
            this.label4 = new System.Windows.Forms.Label();
            this.buttonDone = new System.Windows.Forms.Button();
            this.groupBoxServiceMapping = new System.Windows.Forms.GroupBox();
            this.radioButtonScheduleManually = new System.Windows.Forms.RadioButton();
            this.radioButtonAutoSchedule = new System.Windows.Forms.RadioButton();
            this.listBoxAutoScheduleHosts = new System.Windows.Forms.ListBox();
            this.groupBoxAutoSchedule = new System.Windows.Forms.GroupBox();
            this.label5 = new System.Windows.Forms.Label();
            this.groupBoxServiceDiscovery.SuspendLayout();
            this.groupBoxServiceMapping.SuspendLayout();
            this.groupBoxAutoSchedule.SuspendLayout();
            this.SuspendLayout();
            // 
            // groupBoxServiceDiscovery
            // 
            this.groupBoxServiceDiscovery.Controls.Add(this.progressBarSearch);
            this.groupBoxServiceDiscovery.Controls.Add(this.buttonSearchHosts);
            this.groupBoxServiceDiscovery.Controls.Add(this.textBoxUpperHostBound);
            this.groupBoxServiceDiscovery.Controls.Add(this.label3);
            this.groupBoxServiceDiscovery.Controls.Add(this.textBoxLowerHostBound);
            this.groupBoxServiceDiscovery.Controls.Add(this.label2);
            this.groupBoxServiceDiscovery.Location = new System.Drawing.Point(12, 12);
            this.groupBoxServiceDiscovery.Name = "groupBoxServiceDiscovery";
            this.groupBoxServiceDiscovery.Size = new System.Drawing.Size(709, 83);
            this.groupBoxServiceDiscovery.TabIndex = 6;
            this.groupBoxServiceDiscovery.TabStop = false;
            this.groupBoxServiceDiscovery.Text = "Service Discovery";
            // 
            // progressBarSearch
            // 
            this.progressBarSearch.Location = new System.Drawing.Point(14, 48);
            this.progressBarSearch.Name = "progressBarSearch";
            this.progressBarSearch.Size = new System.Drawing.Size(623, 22);
            this.progressBarSearch.TabIndex = 7;
            // 
            // buttonSearchHosts
            // 
            this.buttonSearchHosts.Location = new System.Drawing.Point(643, 48);
            this.buttonSearchHosts.Name = "buttonSearchHosts";
            this.buttonSearchHosts.Size = new System.Drawing.Size(60, 23);
            this.buttonSearchHosts.TabIndex = 4;
            this.buttonSearchHosts.Text = "Search";
            this.buttonSearchHosts.UseVisualStyleBackColor = true;
            this.buttonSearchHosts.Click += new System.EventHandler(this.buttonSearchHosts_Click_1);
            // 
            // textBoxUpperHostBound
            // 
            this.textBoxUpperHostBound.Location = new System.Drawing.Point(315, 22);
            this.textBoxUpperHostBound.Name = "textBoxUpperHostBound";
            this.textBoxUpperHostBound.Size = new System.Drawing.Size(140, 20);
            this.textBoxUpperHostBound.TabIndex = 3;
            this.textBoxUpperHostBound.Text = "192.168.0.115";
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(239, 25);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(70, 13);
            this.label3.TabIndex = 2;
            this.label3.Text = "Upper Bound";
            // 
            // textBoxLowerHostBound
            // 
            this.textBoxLowerHostBound.Location = new System.Drawing.Point(87, 22);
            this.textBoxLowerHostBound.Name = "textBoxLowerHostBound";
            this.textBoxLowerHostBound.Size = new System.Drawing.Size(140, 20);
            this.textBoxLowerHostBound.TabIndex = 1;
            this.textBoxLowerHostBound.Text = "192.168.0.101";
            // 
            // label2
            // 
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(11, 25);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(70, 13);
            this.label2.TabIndex = 0;
            this.label2.Text = "Lower Bound";
            // 
            // listBoxHosts
            // 
            this.listBoxHosts.FormattingEnabled = true;
            this.listBoxHosts.Location = new System.Drawing.Point(360, 32);
            this.listBoxHosts.Name = "listBoxHosts";
            this.listBoxHosts.Size = new System.Drawing.Size(98, 355);
            this.listBoxHosts.TabIndex = 7;
            // 
            // listBoxSimulations
            // 
            this.listBoxSimulations.FormattingEnabled = true;
            this.listBoxSimulations.HorizontalScrollbar = true;
            this.listBoxSimulations.Location = new System.Drawing.Point(17, 32);
            this.listBoxSimulations.Name = "listBoxSimulations";
            this.listBoxSimulations.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended;
            this.listBoxSimulations.Size = new System.Drawing.Size(287, 355);
            this.listBoxSimulations.TabIndex = 8;
            this.listBoxSimulations.SelectedIndexChanged += new System.EventHandler(this.listBoxSimulations_SelectedIndexChanged);
            // 
            // buttonMap
            // 
            this.buttonMap.Location = new System.Drawing.Point(310, 206);
            this.buttonMap.Name = "buttonMap";
            this.buttonMap.Size = new System.Drawing.Size(44, 23);
            this.buttonMap.TabIndex = 9;
            this.buttonMap.Text = "Map";
            this.buttonMap.UseVisualStyleBackColor = true;
            this.buttonMap.Click += new System.EventHandler(this.buttonMap_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(14, 16);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(55, 13);
            this.label1.TabIndex = 10;
            this.label1.Text = "Simulation";
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(360, 16);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(29, 13);
            this.label4.TabIndex = 11;
            this.label4.Text = "Host";
            // 
            // buttonDone
            // 
            this.buttonDone.Location = new System.Drawing.Point(661, 534);
            this.buttonDone.Name = "buttonDone";
            this.buttonDone.Size = new System.Drawing.Size(60, 23);
            this.buttonDone.TabIndex = 12;
            this.buttonDone.Text = "Done";
            this.buttonDone.UseVisualStyleBackColor = true;
            this.buttonDone.Click += new System.EventHandler(this.buttonDone_Click);
            // 
            // groupBoxServiceMapping
            // 
            this.groupBoxServiceMapping.Controls.Add(this.label1);
            this.groupBoxServiceMapping.Controls.Add(this.listBoxSimulations);
            this.groupBoxServiceMapping.Controls.Add(this.buttonMap);
            this.groupBoxServiceMapping.Controls.Add(this.label4);
            this.groupBoxServiceMapping.Controls.Add(this.listBoxHosts);
            this.groupBoxServiceMapping.Location = new System.Drawing.Point(248, 124);
            this.groupBoxServiceMapping.Name = "groupBoxServiceMapping";
            this.groupBoxServiceMapping.Size = new System.Drawing.Size(473, 404);
            this.groupBoxServiceMapping.TabIndex = 14;
            this.groupBoxServiceMapping.TabStop = false;
            this.groupBoxServiceMapping.Text = "Service Mapping";
            // 
            // radioButtonScheduleManually
            // 
            this.radioButtonScheduleManually.AutoSize = true;
            this.radioButtonScheduleManually.Location = new System.Drawing.Point(248, 101);
            this.radioButtonScheduleManually.Name = "radioButtonScheduleManually";
            this.radioButtonScheduleManually.Size = new System.Drawing.Size(114, 17);
            this.radioButtonScheduleManually.TabIndex = 15;
            this.radioButtonScheduleManually.TabStop = true;
            this.radioButtonScheduleManually.Text = "Schedule manually";
            this.radioButtonScheduleManually.UseVisualStyleBackColor = true;
            // 
            // radioButtonAutoSchedule
            // 
            this.radioButtonAutoSchedule.AutoSize = true;
            this.radioButtonAutoSchedule.Location = new System.Drawing.Point(12, 101);
            this.radioButtonAutoSchedule.Name = "radioButtonAutoSchedule";
            this.radioButtonAutoSchedule.Size = new System.Drawing.Size(119, 17);
            this.radioButtonAutoSchedule.TabIndex = 16;
            this.radioButtonAutoSchedule.TabStop = true;
            this.radioButtonAutoSchedule.Text = "Use autoscheduling";
            this.radioButtonAutoSchedule.UseVisualStyleBackColor = true;
            this.radioButtonAutoSchedule.CheckedChanged += new System.EventHandler(this.radioButton2_CheckedChanged);
            // 
            // listBoxAutoScheduleHosts
            // 
            this.listBoxAutoScheduleHosts.FormattingEnabled = true;
            this.listBoxAutoScheduleHosts.Location = new System.Drawing.Point(6, 32);
            this.listBoxAutoScheduleHosts.Name = "listBoxAutoScheduleHosts";
            this.listBoxAutoScheduleHosts.Size = new System.Drawing.Size(215, 355);
            this.listBoxAutoScheduleHosts.TabIndex = 17;
            // 
            // groupBoxAutoSchedule
            // 
            this.groupBoxAutoSchedule.Controls.Add(this.label5);
            this.groupBoxAutoSchedule.Controls.Add(this.listBoxAutoScheduleHosts);
            this.groupBoxAutoSchedule.Location = new System.Drawing.Point(12, 124);
            this.groupBoxAutoSchedule.Name = "groupBoxAutoSchedule";
            this.groupBoxAutoSchedule.Size = new System.Drawing.Size(227, 404);
            this.groupBoxAutoSchedule.TabIndex = 18;
            this.groupBoxAutoSchedule.TabStop = false;
            this.groupBoxAutoSchedule.Text = "AutoSchedule";
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(6, 16);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(34, 13);
            this.label5.TabIndex = 18;
            this.label5.Text = "Hosts";
            // 
            // FormServerConfig
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(733, 560);
            this.Controls.Add(this.groupBoxAutoSchedule);
            this.Controls.Add(this.radioButtonAutoSchedule);
            this.Controls.Add(this.radioButtonScheduleManually);
            this.Controls.Add(this.groupBoxServiceMapping);
            this.Controls.Add(this.buttonDone);
            this.Controls.Add(this.groupBoxServiceDiscovery);
            this.Name = "FormServerConfig";
            this.Text = "Server Configuration";
            this.groupBoxServiceDiscovery.ResumeLayout(false);
            this.groupBoxServiceDiscovery.PerformLayout();
            this.groupBoxServiceMapping.ResumeLayout(false);
            this.groupBoxServiceMapping.PerformLayout();
            this.groupBoxAutoSchedule.ResumeLayout(false);
            this.groupBoxAutoSchedule.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.GroupBox groupBoxServiceDiscovery;
        private System.Windows.Forms.ProgressBar progressBarSearch;
        private System.Windows.Forms.Button buttonSearchHosts;
        private System.Windows.Forms.TextBox textBoxUpperHostBound;
        private System.Windows.Forms.Label label3;
        private System.Windows.Forms.TextBox textBoxLowerHostBound;
        private System.Windows.Forms.Label label2;
        private System.Windows.Forms.ListBox listBoxHosts;
        private System.Windows.Forms.ListBox listBoxSimulations;
        private System.Windows.Forms.Button buttonMap;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label label4;
        private System.Windows.Forms.Button buttonDone;
        private System.Windows.Forms.GroupBox groupBoxServiceMapping;
        private System.Windows.Forms.RadioButton radioButtonScheduleManually;
        private System.Windows.Forms.RadioButton radioButtonAutoSchedule;
        private System.Windows.Forms.ListBox listBoxAutoScheduleHosts;
        private System.Windows.Forms.GroupBox groupBoxAutoSchedule;
        private System.Windows.Forms.Label label5;
        private SimulationManager manager;
    }
}
