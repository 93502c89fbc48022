' Layout of the run composer.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmRun
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstRuns = New System.Windows.Forms.ListBox
        Me.ButtonAddNew = New System.Windows.Forms.Button
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.GroupBoxRunAssumption = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDes = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbBioConv = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbBioTurnover = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.cbClimate = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbDisturbance = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbDistMult = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbDm = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cbDom = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbGrowth = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cbGrowthMultiplier = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.nudRunLength = New System.Windows.Forms.NumericUpDown
        Me.ButtonMerging = New System.Windows.Forms.Button
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.tipRun = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.nudRunLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxRunAssumption.SuspendLayout()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(200, 16)
        Me.Label1.Text = "Run assumptions"
        Me.lstRuns.Location = New System.Drawing.Point(8, 28)
        Me.lstRuns.Size = New System.Drawing.Size(200, 378)
        Me.lstRuns.Name = "lstRuns"
        Me.ButtonAddNew.Location = New System.Drawing.Point(8, 426)
        Me.ButtonAddNew.Size = New System.Drawing.Size(95, 25)
        Me.ButtonAddNew.Name = "ButtonAddNew"
        Me.ButtonAddNew.Text = "Add New"
        Me.ButtonDelete.Location = New System.Drawing.Point(113, 426)
        Me.ButtonDelete.Size = New System.Drawing.Size(95, 25)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Text = "Delete"
        Me.GroupBoxRunAssumption.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.txtName, Me.Label4, Me.txtDes, Me.Label5, Me.cbBioConv, Me.Label6, Me.cbBioTurnover, Me.Label7, Me.cbClimate, Me.Label8, Me.cbDisturbance, Me.Label9, Me.cbDistMult, Me.Label10, Me.cbDm, Me.Label11, Me.cbDom, Me.Label12, Me.cbGrowth, Me.Label13, Me.cbGrowthMultiplier, Me.Label14, Me.nudRunLength, Me.ButtonMerging, Me.ButtonSave})
        Me.GroupBoxRunAssumption.Location = New System.Drawing.Point(220, 8)
        Me.GroupBoxRunAssumption.Size = New System.Drawing.Size(430, 411)
        Me.GroupBoxRunAssumption.Name = "GroupBoxRunAssumption"
        Me.GroupBoxRunAssumption.Text = "Run Assumption"
        Me.Label3.Location = New System.Drawing.Point(10, 26)
        Me.Label3.Size = New System.Drawing.Size(140, 16)
        Me.Label3.Text = "Name"
        Me.txtName.Location = New System.Drawing.Point(160, 23)
        Me.txtName.Size = New System.Drawing.Size(255, 20)
        Me.txtName.Name = "txtName"
        Me.Label4.Location = New System.Drawing.Point(10, 54)
        Me.Label4.Size = New System.Drawing.Size(140, 16)
        Me.Label4.Text = "Description"
        Me.txtDes.Location = New System.Drawing.Point(160, 51)
        Me.txtDes.Size = New System.Drawing.Size(255, 20)
        Me.txtDes.Name = "txtDes"
        Me.Label5.Location = New System.Drawing.Point(10, 82)
        Me.Label5.Size = New System.Drawing.Size(140, 16)
        Me.Label5.Text = "Volume to biomass"
        Me.cbBioConv.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBioConv.Location = New System.Drawing.Point(160, 79)
        Me.cbBioConv.Size = New System.Drawing.Size(255, 21)
        Me.cbBioConv.Name = "cbBioConv"
        Me.Label6.Location = New System.Drawing.Point(10, 110)
        Me.Label6.Size = New System.Drawing.Size(140, 16)
        Me.Label6.Text = "Biomass turnover"
        Me.cbBioTurnover.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBioTurnover.Location = New System.Drawing.Point(160, 107)
        Me.cbBioTurnover.Size = New System.Drawing.Size(255, 21)
        Me.cbBioTurnover.Name = "cbBioTurnover"
        Me.Label7.Location = New System.Drawing.Point(10, 138)
        Me.Label7.Size = New System.Drawing.Size(140, 16)
        Me.Label7.Text = "Climate"
        Me.cbClimate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbClimate.Location = New System.Drawing.Point(160, 135)
        Me.cbClimate.Size = New System.Drawing.Size(255, 21)
        Me.cbClimate.Name = "cbClimate"
        Me.Label8.Location = New System.Drawing.Point(10, 166)
        Me.Label8.Size = New System.Drawing.Size(140, 16)
        Me.Label8.Text = "Disturbance events"
        Me.cbDisturbance.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDisturbance.Location = New System.Drawing.Point(160, 163)
        Me.cbDisturbance.Size = New System.Drawing.Size(255, 21)
        Me.cbDisturbance.Name = "cbDisturbance"
        Me.Label9.Location = New System.Drawing.Point(10, 194)
        Me.Label9.Size = New System.Drawing.Size(140, 16)
        Me.Label9.Text = "Disturbance multipliers"
        Me.cbDistMult.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDistMult.Location = New System.Drawing.Point(160, 191)
        Me.cbDistMult.Size = New System.Drawing.Size(255, 21)
        Me.cbDistMult.Name = "cbDistMult"
        Me.Label10.Location = New System.Drawing.Point(10, 222)
        Me.Label10.Size = New System.Drawing.Size(140, 16)
        Me.Label10.Text = "Disturbance matrices"
        Me.cbDm.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDm.Location = New System.Drawing.Point(160, 219)
        Me.cbDm.Size = New System.Drawing.Size(255, 21)
        Me.cbDm.Name = "cbDm"
        Me.Label11.Location = New System.Drawing.Point(10, 250)
        Me.Label11.Size = New System.Drawing.Size(140, 16)
        Me.Label11.Text = "DOM turnover"
        Me.cbDom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDom.Location = New System.Drawing.Point(160, 247)
        Me.cbDom.Size = New System.Drawing.Size(255, 21)
        Me.cbDom.Name = "cbDom"
        Me.Label12.Location = New System.Drawing.Point(10, 278)
        Me.Label12.Size = New System.Drawing.Size(140, 16)
        Me.Label12.Text = "Growth and yield"
        Me.cbGrowth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrowth.Location = New System.Drawing.Point(160, 275)
        Me.cbGrowth.Size = New System.Drawing.Size(255, 21)
        Me.cbGrowth.Name = "cbGrowth"
        Me.Label13.Location = New System.Drawing.Point(10, 306)
        Me.Label13.Size = New System.Drawing.Size(140, 16)
        Me.Label13.Text = "Growth multipliers"
        Me.cbGrowthMultiplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGrowthMultiplier.Location = New System.Drawing.Point(160, 303)
        Me.cbGrowthMultiplier.Size = New System.Drawing.Size(255, 21)
        Me.cbGrowthMultiplier.Name = "cbGrowthMultiplier"
        Me.Label14.Location = New System.Drawing.Point(10, 334)
        Me.Label14.Size = New System.Drawing.Size(140, 16)
        Me.Label14.Text = "Run length (time steps)"
        Me.nudRunLength.Location = New System.Drawing.Point(160, 331)
        Me.nudRunLength.Size = New System.Drawing.Size(80, 20)
        Me.nudRunLength.Minimum = New Decimal(1)
        Me.nudRunLength.Maximum = New Decimal(10000)
        Me.nudRunLength.Value = New Decimal(1)
        Me.nudRunLength.Name = "nudRunLength"
        Me.ButtonMerging.Location = New System.Drawing.Point(10, 371)
        Me.ButtonMerging.Size = New System.Drawing.Size(150, 25)
        Me.ButtonMerging.Name = "ButtonMerging"
        Me.ButtonMerging.Text = "SVO Merging Settings..."
        Me.ButtonSave.Location = New System.Drawing.Point(320, 371)
        Me.ButtonSave.Size = New System.Drawing.Size(95, 25)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Text = "Save"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.lstRuns, Me.ButtonAddNew, Me.ButtonDelete, Me.GroupBoxRunAssumption})
        Me.Name = "FrmRun"
        Me.Size = New System.Drawing.Size(660, 461)
        CType(Me.nudRunLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxRunAssumption.ResumeLayout(False)
        Me.GroupBoxRunAssumption.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstRuns As System.Windows.Forms.ListBox
    Friend WithEvents ButtonAddNew As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents GroupBoxRunAssumption As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDes As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbBioConv As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbBioTurnover As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents cbClimate As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cbDisturbance As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbDistMult As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbDm As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbDom As System.Windows.Forms.ComboBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbGrowth As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents cbGrowthMultiplier As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents nudRunLength As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonMerging As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents tipRun As System.Windows.Forms.ToolTip

End Class
