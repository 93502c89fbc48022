' Layout of the simulation composer.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSim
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
        Me.lstSims = New System.Windows.Forms.ListBox
        Me.ButtonAddNew = New System.Windows.Forms.Button
        Me.ButtonDelete = New System.Windows.Forms.Button
        Me.GroupBoxSimulationAssumption = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtDes = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cbStandInit = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbRun = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.nudYearsInTimestep = New System.Windows.Forms.NumericUpDown
        Me.ButtonSave = New System.Windows.Forms.Button
        Me.tipSim = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.nudYearsInTimestep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxSimulationAssumption.SuspendLayout()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Size = New System.Drawing.Size(200, 16)
        Me.Label1.Text = "Simulation assumptions"
        Me.lstSims.Location = New System.Drawing.Point(8, 28)
        Me.lstSims.Size = New System.Drawing.Size(200, 355)
        Me.lstSims.Name = "lstSims"
        Me.ButtonAddNew.Location = New System.Drawing.Point(8, 392)
        Me.ButtonAddNew.Size = New System.Drawing.Size(95, 25)
        Me.ButtonAddNew.Name = "ButtonAddNew"
        Me.ButtonAddNew.Text = "Add New"
        Me.ButtonDelete.Location = New System.Drawing.Point(113, 392)
        Me.ButtonDelete.Size = New System.Drawing.Size(95, 25)
        Me.ButtonDelete.Name = "ButtonDelete"
        Me.ButtonDelete.Text = "Delete"
        Me.GroupBoxSimulationAssumption.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label3, Me.txtName, Me.Label4, Me.txtDes, Me.Label5, Me.cbStandInit, Me.Label6, Me.cbRun, Me.Label7, Me.nudYearsInTimestep, Me.ButtonSave})
        Me.GroupBoxSimulationAssumption.Location = New System.Drawing.Point(220, 8)
        Me.GroupBoxSimulationAssumption.Size = New System.Drawing.Size(430, 215)
        Me.GroupBoxSimulationAssumption.Name = "GroupBoxSimulationAssumption"
        Me.GroupBoxSimulationAssumption.Text = "Simulation Assumption"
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
        Me.Label5.Text = "Stand initialization"
        Me.cbStandInit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbStandInit.Location = New System.Drawing.Point(160, 79)
        Me.cbStandInit.Size = New System.Drawing.Size(255, 21)
        Me.cbStandInit.Name = "cbStandInit"
        Me.Label6.Location = New System.Drawing.Point(10, 110)
        Me.Label6.Size = New System.Drawing.Size(140, 16)
        Me.Label6.Text = "Run"
        Me.cbRun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbRun.Location = New System.Drawing.Point(160, 107)
        Me.cbRun.Size = New System.Drawing.Size(255, 21)
        Me.cbRun.Name = "cbRun"
        Me.Label7.Location = New System.Drawing.Point(10, 138)
        Me.Label7.Size = New System.Drawing.Size(140, 16)
        Me.Label7.Text = "Years in a time step"
        Me.nudYearsInTimestep.Location = New System.Drawing.Point(160, 135)
        Me.nudYearsInTimestep.Size = New System.Drawing.Size(80, 20)
        Me.nudYearsInTimestep.Minimum = New Decimal(1)
        Me.nudYearsInTimestep.Maximum = New Decimal(100)
        Me.nudYearsInTimestep.Value = New Decimal(1)
        Me.nudYearsInTimestep.Name = "nudYearsInTimestep"
        Me.ButtonSave.Location = New System.Drawing.Point(320, 178)
        Me.ButtonSave.Size = New System.Drawing.Size(95, 25)
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.Text = "Save"
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.lstSims, Me.ButtonAddNew, Me.ButtonDelete, Me.GroupBoxSimulationAssumption})
        Me.Name = "FrmSim"
        Me.Size = New System.Drawing.Size(660, 425)
        CType(Me.nudYearsInTimestep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxSimulationAssumption.ResumeLayout(False)
        Me.GroupBoxSimulationAssumption.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstSims As System.Windows.Forms.ListBox
    Friend WithEvents ButtonAddNew As System.Windows.Forms.Button
    Friend WithEvents ButtonDelete As System.Windows.Forms.Button
    Friend WithEvents GroupBoxSimulationAssumption As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDes As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbStandInit As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbRun As System.Windows.Forms.ComboBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents nudYearsInTimestep As System.Windows.Forms.NumericUpDown
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents tipSim As System.Windows.Forms.ToolTip

End Class
