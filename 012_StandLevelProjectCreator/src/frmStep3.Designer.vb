<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStep3
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents gbStandAttributes As System.Windows.Forms.GroupBox
    Friend WithEvents lblStands As System.Windows.Forms.Label
    Friend WithEvents txtStandAge As System.Windows.Forms.TextBox
    Friend WithEvents lblStandAge As System.Windows.Forms.Label
    Friend WithEvents lblStandArea As System.Windows.Forms.Label
    Friend WithEvents txtStandArea As System.Windows.Forms.TextBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlFTC As System.Windows.Forms.Panel
    Friend WithEvents btnSetStand As System.Windows.Forms.Button
    Friend WithEvents lstStands As System.Windows.Forms.ListBox
    Friend WithEvents lbForestTypeCheck As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dgStandAttributes As System.Windows.Forms.DataGrid
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents btnBackStep3 As System.Windows.Forms.Button
    Friend WithEvents btnNextStep3 As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStep3))
        Me.gbStandAttributes = New System.Windows.Forms.GroupBox
        Me.pnlFTC = New System.Windows.Forms.Panel
        Me.txtStandArea = New System.Windows.Forms.TextBox
        Me.lblStandArea = New System.Windows.Forms.Label
        Me.lblStandAge = New System.Windows.Forms.Label
        Me.txtStandAge = New System.Windows.Forms.TextBox
        Me.btnSetStand = New System.Windows.Forms.Button
        Me.lblStands = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnNextStep3 = New System.Windows.Forms.Button
        Me.lstStands = New System.Windows.Forms.ListBox
        Me.lbForestTypeCheck = New System.Windows.Forms.Label
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.dgStandAttributes = New System.Windows.Forms.DataGrid
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBackStep3 = New System.Windows.Forms.Button
        Me.gbStandAttributes.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgStandAttributes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbStandAttributes
        '
        Me.gbStandAttributes.Controls.Add(Me.pnlFTC)
        Me.gbStandAttributes.Controls.Add(Me.txtStandArea)
        Me.gbStandAttributes.Controls.Add(Me.lblStandArea)
        Me.gbStandAttributes.Controls.Add(Me.lblStandAge)
        Me.gbStandAttributes.Controls.Add(Me.txtStandAge)
        resources.ApplyResources(Me.gbStandAttributes, "gbStandAttributes")
        Me.gbStandAttributes.Name = "gbStandAttributes"
        Me.gbStandAttributes.TabStop = False
        '
        'pnlFTC
        '
        resources.ApplyResources(Me.pnlFTC, "pnlFTC")
        Me.pnlFTC.Name = "pnlFTC"
        '
        'txtStandArea
        '
        resources.ApplyResources(Me.txtStandArea, "txtStandArea")
        Me.txtStandArea.Name = "txtStandArea"
        '
        'lblStandArea
        '
        resources.ApplyResources(Me.lblStandArea, "lblStandArea")
        Me.lblStandArea.Name = "lblStandArea"
        '
        'lblStandAge
        '
        resources.ApplyResources(Me.lblStandAge, "lblStandAge")
        Me.lblStandAge.Name = "lblStandAge"
        '
        'txtStandAge
        '
        resources.ApplyResources(Me.txtStandAge, "txtStandAge")
        Me.txtStandAge.Name = "txtStandAge"
        '
        'btnSetStand
        '
        resources.ApplyResources(Me.btnSetStand, "btnSetStand")
        Me.btnSetStand.Name = "btnSetStand"
        '
        'lblStands
        '
        resources.ApplyResources(Me.lblStands, "lblStands")
        Me.lblStands.Name = "lblStands"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnNextStep3
        '
        resources.ApplyResources(Me.btnNextStep3, "btnNextStep3")
        Me.btnNextStep3.Name = "btnNextStep3"
        '
        'lstStands
        '
        resources.ApplyResources(Me.lstStands, "lstStands")
        Me.lstStands.Name = "lstStands"
        Me.lstStands.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'lbForestTypeCheck
        '
        resources.ApplyResources(Me.lbForestTypeCheck, "lbForestTypeCheck")
        Me.lbForestTypeCheck.Name = "lbForestTypeCheck"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.lstStands)
        Me.TabPage1.Controls.Add(Me.lbForestTypeCheck)
        Me.TabPage1.Controls.Add(Me.btnSetStand)
        Me.TabPage1.Controls.Add(Me.gbStandAttributes)
        Me.TabPage1.Controls.Add(Me.lblStands)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgStandAttributes)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        '
        'dgStandAttributes
        '
        Me.dgStandAttributes.AlternatingBackColor = System.Drawing.Color.GhostWhite
        Me.dgStandAttributes.CaptionVisible = False
        Me.dgStandAttributes.DataMember = ""
        resources.ApplyResources(Me.dgStandAttributes, "dgStandAttributes")
        Me.dgStandAttributes.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgStandAttributes.Name = "dgStandAttributes"
        Me.dgStandAttributes.PreferredColumnWidth = 85
        Me.dgStandAttributes.ReadOnly = True
        '
        'btnBackStep3
        '
        resources.ApplyResources(Me.btnBackStep3, "btnBackStep3")
        Me.btnBackStep3.Name = "btnBackStep3"
        '
        'frmStep3
        '
        Me.AcceptButton = Me.btnNextStep3
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnBackStep3)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnNextStep3)
        Me.Controls.Add(Me.btnCancel)
        Me.MaximizeBox = False
        Me.Name = "frmStep3"
        Me.gbStandAttributes.ResumeLayout(False)
        Me.gbStandAttributes.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgStandAttributes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
