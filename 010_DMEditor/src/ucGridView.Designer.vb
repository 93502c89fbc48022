Partial Public Class ucGridView
    Inherits System.Windows.Forms.UserControl
#Region " Windows Form Designer generated code "

    'UserControl1 overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dmLookupGrid As dgUtil.DataGridWithDeletingRowOption
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucGridView))
        Me.dmLookupGrid = New dgUtil.DataGridWithDeletingRowOption
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        CType(Me.dmLookupGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dmLookupGrid
        '
        Me.dmLookupGrid.AllowDelete = False
        Me.dmLookupGrid.AllowSorting = False
        Me.dmLookupGrid.DataMember = ""
        resources.ApplyResources(Me.dmLookupGrid, "dmLookupGrid")
        Me.dmLookupGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpNavigator(Me.dmLookupGrid, CType(resources.GetObject("dmLookupGrid.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.dmLookupGrid.Name = "dmLookupGrid"
        Me.dmLookupGrid.ReadOnly = True
        Me.dmLookupGrid.RowHeaderWidth = 250
        Me.HelpProvider1.SetShowHelp(Me.dmLookupGrid, CType(resources.GetObject("dmLookupGrid.ShowHelp"), Boolean))
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSave.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.btnSave.Name = "btnSave"
        Me.HelpProvider1.SetShowHelp(Me.btnSave, CType(resources.GetObject("btnSave.ShowHelp"), Boolean))
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnEdit.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.btnEdit.Name = "btnEdit"
        Me.HelpProvider1.SetShowHelp(Me.btnEdit, CType(resources.GetObject("btnEdit.ShowHelp"), Boolean))
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'ucGridView
        '
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.dmLookupGrid)
        Me.Name = "ucGridView"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        resources.ApplyResources(Me, "$this")
        CType(Me.dmLookupGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
