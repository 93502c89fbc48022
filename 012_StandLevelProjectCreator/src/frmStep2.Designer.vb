Partial Public Class frmStep2
  Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

  ' NOTE: The following procedure is required by the Windows Form Designer
  ' It can be modified using the Windows Form Designer.  
  ' Do not modify it using the code editor.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents gbOptionalClassifiers As System.Windows.Forms.GroupBox
  Friend WithEvents btnAddClassifiers As System.Windows.Forms.Button
  Friend WithEvents lblOptionalClassifiers As System.Windows.Forms.Label
  Friend WithEvents gbStandInitOptions As System.Windows.Forms.GroupBox
  Friend WithEvents unTimeSteps As System.Windows.Forms.NumericUpDown
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents udNumberOfStands As System.Windows.Forms.NumericUpDown
  Friend WithEvents lblNumberofStands As System.Windows.Forms.Label
  Friend WithEvents Label3 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents cbYieldCurveInterval As System.Windows.Forms.ComboBox
  Friend WithEvents udMaxYieldCurveAge As System.Windows.Forms.NumericUpDown
  Friend WithEvents tips As System.Windows.Forms.ToolTip
  Friend WithEvents btnBackStep2 As System.Windows.Forms.Button
  Friend WithEvents btnNextStep2 As System.Windows.Forms.Button

  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStep2))
    Me.btnNextStep2 = New System.Windows.Forms.Button
    Me.btnCancel = New System.Windows.Forms.Button
    Me.gbOptionalClassifiers = New System.Windows.Forms.GroupBox
    Me.btnAddClassifiers = New System.Windows.Forms.Button
    Me.lblOptionalClassifiers = New System.Windows.Forms.Label
    Me.gbStandInitOptions = New System.Windows.Forms.GroupBox
    Me.unTimeSteps = New System.Windows.Forms.NumericUpDown
    Me.Label4 = New System.Windows.Forms.Label
    Me.udNumberOfStands = New System.Windows.Forms.NumericUpDown
    Me.lblNumberofStands = New System.Windows.Forms.Label
    Me.Label3 = New System.Windows.Forms.Label
    Me.Label2 = New System.Windows.Forms.Label
    Me.cbYieldCurveInterval = New System.Windows.Forms.ComboBox
    Me.udMaxYieldCurveAge = New System.Windows.Forms.NumericUpDown
    Me.tips = New System.Windows.Forms.ToolTip(Me.components)
    Me.btnBackStep2 = New System.Windows.Forms.Button
    Me.gbOptionalClassifiers.SuspendLayout()
    Me.gbStandInitOptions.SuspendLayout()
    CType(Me.unTimeSteps, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.udNumberOfStands, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.udMaxYieldCurveAge, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'btnNextStep2
    '
    resources.ApplyResources(Me.btnNextStep2, "btnNextStep2")
    Me.btnNextStep2.Name = "btnNextStep2"
    Me.tips.SetToolTip(Me.btnNextStep2, resources.GetString("btnNextStep2.ToolTip"))
    '
    'btnCancel
    '
    resources.ApplyResources(Me.btnCancel, "btnCancel")
    Me.btnCancel.Name = "btnCancel"
    Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
    '
    'gbOptionalClassifiers
    '
    resources.ApplyResources(Me.gbOptionalClassifiers, "gbOptionalClassifiers")
    Me.gbOptionalClassifiers.Controls.Add(Me.btnAddClassifiers)
    Me.gbOptionalClassifiers.Controls.Add(Me.lblOptionalClassifiers)
    Me.gbOptionalClassifiers.Name = "gbOptionalClassifiers"
    Me.gbOptionalClassifiers.TabStop = False
    Me.tips.SetToolTip(Me.gbOptionalClassifiers, resources.GetString("gbOptionalClassifiers.ToolTip"))
    '
    'btnAddClassifiers
    '
    resources.ApplyResources(Me.btnAddClassifiers, "btnAddClassifiers")
    Me.btnAddClassifiers.Name = "btnAddClassifiers"
    Me.tips.SetToolTip(Me.btnAddClassifiers, resources.GetString("btnAddClassifiers.ToolTip"))
    '
    'lblOptionalClassifiers
    '
    resources.ApplyResources(Me.lblOptionalClassifiers, "lblOptionalClassifiers")
    Me.lblOptionalClassifiers.Name = "lblOptionalClassifiers"
    Me.tips.SetToolTip(Me.lblOptionalClassifiers, resources.GetString("lblOptionalClassifiers.ToolTip"))
    '
    'gbStandInitOptions
    '
    resources.ApplyResources(Me.gbStandInitOptions, "gbStandInitOptions")
    Me.gbStandInitOptions.Controls.Add(Me.unTimeSteps)
    Me.gbStandInitOptions.Controls.Add(Me.Label4)
    Me.gbStandInitOptions.Controls.Add(Me.udNumberOfStands)
    Me.gbStandInitOptions.Controls.Add(Me.lblNumberofStands)
    Me.gbStandInitOptions.Controls.Add(Me.Label3)
    Me.gbStandInitOptions.Controls.Add(Me.Label2)
    Me.gbStandInitOptions.Controls.Add(Me.cbYieldCurveInterval)
    Me.gbStandInitOptions.Controls.Add(Me.udMaxYieldCurveAge)
    Me.gbStandInitOptions.Name = "gbStandInitOptions"
    Me.gbStandInitOptions.TabStop = False
    Me.tips.SetToolTip(Me.gbStandInitOptions, resources.GetString("gbStandInitOptions.ToolTip"))
    '
    'unTimeSteps
    '
    resources.ApplyResources(Me.unTimeSteps, "unTimeSteps")
    Me.unTimeSteps.Maximum = New Decimal(New Integer() {2000, 0, 0, 0})
    Me.unTimeSteps.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.unTimeSteps.Name = "unTimeSteps"
    Me.tips.SetToolTip(Me.unTimeSteps, resources.GetString("unTimeSteps.ToolTip"))
    Me.unTimeSteps.Value = New Decimal(New Integer() {100, 0, 0, 0})
    '
    'Label4
    '
    resources.ApplyResources(Me.Label4, "Label4")
    Me.Label4.Name = "Label4"
    Me.tips.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
    '
    'udNumberOfStands
    '
    resources.ApplyResources(Me.udNumberOfStands, "udNumberOfStands")
    Me.udNumberOfStands.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
    Me.udNumberOfStands.Name = "udNumberOfStands"
    Me.tips.SetToolTip(Me.udNumberOfStands, resources.GetString("udNumberOfStands.ToolTip"))
    Me.udNumberOfStands.Value = New Decimal(New Integer() {1, 0, 0, 0})
    '
    'lblNumberofStands
    '
    resources.ApplyResources(Me.lblNumberofStands, "lblNumberofStands")
    Me.lblNumberofStands.Name = "lblNumberofStands"
    Me.tips.SetToolTip(Me.lblNumberofStands, resources.GetString("lblNumberofStands.ToolTip"))
    '
    'Label3
    '
    resources.ApplyResources(Me.Label3, "Label3")
    Me.Label3.Name = "Label3"
    Me.tips.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.Name = "Label2"
    Me.tips.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
    '
    'cbYieldCurveInterval
    '
    resources.ApplyResources(Me.cbYieldCurveInterval, "cbYieldCurveInterval")
    Me.cbYieldCurveInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbYieldCurveInterval.Items.AddRange(New Object() {resources.GetString("cbYieldCurveInterval.Items"), resources.GetString("cbYieldCurveInterval.Items1"), resources.GetString("cbYieldCurveInterval.Items2")})
    Me.cbYieldCurveInterval.Name = "cbYieldCurveInterval"
    Me.tips.SetToolTip(Me.cbYieldCurveInterval, resources.GetString("cbYieldCurveInterval.ToolTip"))
    '
    'udMaxYieldCurveAge
    '
    resources.ApplyResources(Me.udMaxYieldCurveAge, "udMaxYieldCurveAge")
    Me.udMaxYieldCurveAge.Increment = New Decimal(New Integer() {10, 0, 0, 0})
    Me.udMaxYieldCurveAge.Maximum = New Decimal(New Integer() {400, 0, 0, 0})
    Me.udMaxYieldCurveAge.Name = "udMaxYieldCurveAge"
    Me.tips.SetToolTip(Me.udMaxYieldCurveAge, resources.GetString("udMaxYieldCurveAge.ToolTip"))
    Me.udMaxYieldCurveAge.Value = New Decimal(New Integer() {200, 0, 0, 0})
    '
    'btnBackStep2
    '
    resources.ApplyResources(Me.btnBackStep2, "btnBackStep2")
    Me.btnBackStep2.Name = "btnBackStep2"
    Me.tips.SetToolTip(Me.btnBackStep2, resources.GetString("btnBackStep2.ToolTip"))
    '
    'frmStep2
    '
    resources.ApplyResources(Me, "$this")
    Me.Controls.Add(Me.btnBackStep2)
    Me.Controls.Add(Me.gbOptionalClassifiers)
    Me.Controls.Add(Me.gbStandInitOptions)
    Me.Controls.Add(Me.btnNextStep2)
    Me.Controls.Add(Me.btnCancel)
    Me.MaximizeBox = False
    Me.Name = "frmStep2"
    Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
    Me.gbOptionalClassifiers.ResumeLayout(False)
    Me.gbStandInitOptions.ResumeLayout(False)
    CType(Me.unTimeSteps, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.udNumberOfStands, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.udMaxYieldCurveAge, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

#End Region

End Class
