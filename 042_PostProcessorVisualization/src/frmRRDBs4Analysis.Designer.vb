Partial Class frmRRDBs4Analysis
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grbAvailableRRDBs As System.Windows.Forms.GroupBox
    Friend WithEvents grbRRDB2Use As System.Windows.Forms.GroupBox
    Friend WithEvents lstAvailableRRDBs As System.Windows.Forms.ListBox
    Friend WithEvents rtbRRDBDescription As System.Windows.Forms.RichTextBox
    Friend WithEvents btnUseThisResult As System.Windows.Forms.Button
    Friend WithEvents btnAddToRRDBs As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRRDBs4Analysis))
        Me.grbAvailableRRDBs = New System.Windows.Forms.GroupBox
        Me.lstAvailableRRDBs = New System.Windows.Forms.ListBox
        Me.grbRRDB2Use = New System.Windows.Forms.GroupBox
        Me.rtbRRDBDescription = New System.Windows.Forms.RichTextBox
        Me.btnUseThisResult = New System.Windows.Forms.Button
        Me.btnAddToRRDBs = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grbAvailableRRDBs.SuspendLayout()
        Me.grbRRDB2Use.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbAvailableRRDBs
        '
        resources.ApplyResources(Me.grbAvailableRRDBs, "grbAvailableRRDBs")
        Me.grbAvailableRRDBs.Controls.Add(Me.lstAvailableRRDBs)
        Me.grbAvailableRRDBs.Name = "grbAvailableRRDBs"
        Me.grbAvailableRRDBs.TabStop = False
        '
        'lstAvailableRRDBs
        '
        resources.ApplyResources(Me.lstAvailableRRDBs, "lstAvailableRRDBs")
        Me.lstAvailableRRDBs.Name = "lstAvailableRRDBs"
        '
        'grbRRDB2Use
        '
        resources.ApplyResources(Me.grbRRDB2Use, "grbRRDB2Use")
        Me.grbRRDB2Use.Controls.Add(Me.rtbRRDBDescription)
        Me.grbRRDB2Use.Name = "grbRRDB2Use"
        Me.grbRRDB2Use.TabStop = False
        '
        'rtbRRDBDescription
        '
        resources.ApplyResources(Me.rtbRRDBDescription, "rtbRRDBDescription")
        Me.rtbRRDBDescription.Name = "rtbRRDBDescription"
        Me.rtbRRDBDescription.ReadOnly = True
        '
        'btnUseThisResult
        '
        resources.ApplyResources(Me.btnUseThisResult, "btnUseThisResult")
        Me.btnUseThisResult.Name = "btnUseThisResult"
        '
        'btnAddToRRDBs
        '
        resources.ApplyResources(Me.btnAddToRRDBs, "btnAddToRRDBs")
        Me.btnAddToRRDBs.Name = "btnAddToRRDBs"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'frmRRDBs4Analysis
        '
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.grbAvailableRRDBs)
        Me.Controls.Add(Me.grbRRDB2Use)
        Me.Controls.Add(Me.btnUseThisResult)
        Me.Controls.Add(Me.btnAddToRRDBs)
        Me.Name = "frmRRDBs4Analysis"
        Me.grbAvailableRRDBs.ResumeLayout(False)
        Me.grbRRDB2Use.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
