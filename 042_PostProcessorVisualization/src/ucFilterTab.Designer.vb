Partial Class ucFilterTab
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ' Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cmbFilterCategories As System.Windows.Forms.ComboBox
    Friend WithEvents grbFilterValues As System.Windows.Forms.GroupBox
    Friend WithEvents chkNot As System.Windows.Forms.CheckBox
    Friend WithEvents chkSelectAll As System.Windows.Forms.CheckBox
    Friend WithEvents grbFilterCategories As System.Windows.Forms.GroupBox
    Friend WithEvents tt As System.Windows.Forms.ToolTip
    Friend WithEvents clbFilterValues As System.Windows.Forms.CheckedListBox
    Friend WithEvents llblSelectRRDB As System.Windows.Forms.LinkLabel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucFilterTab))
        Me.grbFilterCategories = New System.Windows.Forms.GroupBox
        Me.cmbFilterCategories = New System.Windows.Forms.ComboBox
        Me.grbFilterValues = New System.Windows.Forms.GroupBox
        Me.chkSelectAll = New System.Windows.Forms.CheckBox
        Me.clbFilterValues = New System.Windows.Forms.CheckedListBox
        Me.chkNot = New System.Windows.Forms.CheckBox
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.llblSelectRRDB = New System.Windows.Forms.LinkLabel
        Me.grbFilterCategories.SuspendLayout()
        Me.grbFilterValues.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbFilterCategories
        '
        resources.ApplyResources(Me.grbFilterCategories, "grbFilterCategories")
        Me.grbFilterCategories.Controls.Add(Me.cmbFilterCategories)
        Me.grbFilterCategories.Name = "grbFilterCategories"
        Me.grbFilterCategories.TabStop = False
        Me.tt.SetToolTip(Me.grbFilterCategories, resources.GetString("grbFilterCategories.ToolTip"))
        '
        'cmbFilterCategories
        '
        resources.ApplyResources(Me.cmbFilterCategories, "cmbFilterCategories")
        Me.cmbFilterCategories.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFilterCategories.Name = "cmbFilterCategories"
        Me.tt.SetToolTip(Me.cmbFilterCategories, resources.GetString("cmbFilterCategories.ToolTip"))
        '
        'grbFilterValues
        '
        resources.ApplyResources(Me.grbFilterValues, "grbFilterValues")
        Me.grbFilterValues.Controls.Add(Me.chkSelectAll)
        Me.grbFilterValues.Controls.Add(Me.clbFilterValues)
        Me.grbFilterValues.Controls.Add(Me.chkNot)
        Me.grbFilterValues.Name = "grbFilterValues"
        Me.grbFilterValues.TabStop = False
        Me.tt.SetToolTip(Me.grbFilterValues, resources.GetString("grbFilterValues.ToolTip"))
        '
        'chkSelectAll
        '
        resources.ApplyResources(Me.chkSelectAll, "chkSelectAll")
        Me.chkSelectAll.Name = "chkSelectAll"
        Me.tt.SetToolTip(Me.chkSelectAll, resources.GetString("chkSelectAll.ToolTip"))
        '
        'clbFilterValues
        '
        resources.ApplyResources(Me.clbFilterValues, "clbFilterValues")
        Me.clbFilterValues.CheckOnClick = True
        Me.clbFilterValues.Name = "clbFilterValues"
        Me.tt.SetToolTip(Me.clbFilterValues, resources.GetString("clbFilterValues.ToolTip"))
        '
        'chkNot
        '
        resources.ApplyResources(Me.chkNot, "chkNot")
        Me.chkNot.Name = "chkNot"
        Me.tt.SetToolTip(Me.chkNot, resources.GetString("chkNot.ToolTip"))
        '
        'tt
        '
        Me.tt.ShowAlways = True
        '
        'llblSelectRRDB
        '
        resources.ApplyResources(Me.llblSelectRRDB, "llblSelectRRDB")
        Me.llblSelectRRDB.Name = "llblSelectRRDB"
        Me.tt.SetToolTip(Me.llblSelectRRDB, resources.GetString("llblSelectRRDB.ToolTip"))
        '
        'ucFilterTab
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.grbFilterCategories)
        Me.Controls.Add(Me.grbFilterValues)
        Me.Controls.Add(Me.llblSelectRRDB)
        Me.Name = "ucFilterTab"
        Me.tt.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.grbFilterCategories.ResumeLayout(False)
        Me.grbFilterValues.ResumeLayout(False)
        Me.grbFilterValues.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
