<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDefaultInputEditor
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents lstTables As System.Windows.Forms.ListBox
    Friend WithEvents dgDefaults As System.Windows.Forms.DataGrid
    Friend WithEvents btnEditDM As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lstTables = New System.Windows.Forms.ListBox
        Me.dgDefaults = New System.Windows.Forms.DataGrid
        Me.btnEditDM = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        CType(Me.dgDefaults, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lstTables
        '
        Me.lstTables.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.lstTables.Location = New System.Drawing.Point(8, 8)
        Me.lstTables.Name = "lstTables"
        Me.lstTables.Size = New System.Drawing.Size(200, 394)
        '
        'dgDefaults
        '
        Me.dgDefaults.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgDefaults.DataMember = ""
        Me.dgDefaults.Location = New System.Drawing.Point(216, 8)
        Me.dgDefaults.Name = "dgDefaults"
        Me.dgDefaults.Size = New System.Drawing.Size(560, 394)
        '
        'btnEditDM
        '
        Me.btnEditDM.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnEditDM.Location = New System.Drawing.Point(8, 412)
        Me.btnEditDM.Name = "btnEditDM"
        Me.btnEditDM.Size = New System.Drawing.Size(200, 23)
        Me.btnEditDM.Text = "Edit Disturbance Matrices..."
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(620, 412)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.Text = "Save"
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(701, 412)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.Text = "Close"
        '
        'FrmDefaultInputEditor
        '
        Me.ClientSize = New System.Drawing.Size(784, 443)
        Me.Controls.Add(Me.lstTables)
        Me.Controls.Add(Me.dgDefaults)
        Me.Controls.Add(Me.btnEditDM)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnClose)
        Me.Name = "FrmDefaultInputEditor"
        Me.Text = "Default Input Data"
        CType(Me.dgDefaults, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
