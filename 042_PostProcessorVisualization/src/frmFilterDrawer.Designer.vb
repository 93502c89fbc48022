Partial Class frmFilterDrawer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents tabFilterSelection As System.Windows.Forms.TabPage
    Friend WithEvents grbFilterValues As System.Windows.Forms.GroupBox
    Friend WithEvents btnOrFilterValues As System.Windows.Forms.Button
    Friend WithEvents btnSumFilterValues As System.Windows.Forms.Button
    Friend WithEvents btnAndFilterValues As System.Windows.Forms.Button
    Friend WithEvents clbFilterValues As System.Windows.Forms.CheckedListBox
    Friend WithEvents grbFilterCategory As System.Windows.Forms.GroupBox
    Friend WithEvents lblFilterSelection As System.Windows.Forms.Label
    Friend WithEvents ListBox1 As System.Windows.Forms.ListBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFilterDrawer))
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.tabFilterSelection = New System.Windows.Forms.TabPage
        Me.grbFilterValues = New System.Windows.Forms.GroupBox
        Me.btnOrFilterValues = New System.Windows.Forms.Button
        Me.btnSumFilterValues = New System.Windows.Forms.Button
        Me.btnAndFilterValues = New System.Windows.Forms.Button
        Me.clbFilterValues = New System.Windows.Forms.CheckedListBox
        Me.grbFilterCategory = New System.Windows.Forms.GroupBox
        Me.lblFilterSelection = New System.Windows.Forms.Label
        Me.Button1 = New System.Windows.Forms.Button
        Me.ListBox1 = New System.Windows.Forms.ListBox
        Me.TabControl1.SuspendLayout()
        Me.tabFilterSelection.SuspendLayout()
        Me.grbFilterValues.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.tabFilterSelection)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        '
        'TabPage2
        '
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        '
        'TabPage3
        '
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        '
        'tabFilterSelection
        '
        resources.ApplyResources(Me.tabFilterSelection, "tabFilterSelection")
        Me.tabFilterSelection.Controls.Add(Me.grbFilterValues)
        Me.tabFilterSelection.Controls.Add(Me.grbFilterCategory)
        Me.tabFilterSelection.Controls.Add(Me.lblFilterSelection)
        Me.tabFilterSelection.Name = "tabFilterSelection"
        '
        'grbFilterValues
        '
        resources.ApplyResources(Me.grbFilterValues, "grbFilterValues")
        Me.grbFilterValues.Controls.Add(Me.btnOrFilterValues)
        Me.grbFilterValues.Controls.Add(Me.btnSumFilterValues)
        Me.grbFilterValues.Controls.Add(Me.btnAndFilterValues)
        Me.grbFilterValues.Controls.Add(Me.clbFilterValues)
        Me.grbFilterValues.Name = "grbFilterValues"
        Me.grbFilterValues.TabStop = False
        '
        'btnOrFilterValues
        '
        resources.ApplyResources(Me.btnOrFilterValues, "btnOrFilterValues")
        Me.btnOrFilterValues.Name = "btnOrFilterValues"
        '
        'btnSumFilterValues
        '
        resources.ApplyResources(Me.btnSumFilterValues, "btnSumFilterValues")
        Me.btnSumFilterValues.Name = "btnSumFilterValues"
        '
        'btnAndFilterValues
        '
        resources.ApplyResources(Me.btnAndFilterValues, "btnAndFilterValues")
        Me.btnAndFilterValues.Name = "btnAndFilterValues"
        '
        'clbFilterValues
        '
        resources.ApplyResources(Me.clbFilterValues, "clbFilterValues")
        Me.clbFilterValues.CheckOnClick = True
        Me.clbFilterValues.Name = "clbFilterValues"
        '
        'grbFilterCategory
        '
        resources.ApplyResources(Me.grbFilterCategory, "grbFilterCategory")
        Me.grbFilterCategory.Name = "grbFilterCategory"
        Me.grbFilterCategory.TabStop = False
        '
        'lblFilterSelection
        '
        resources.ApplyResources(Me.lblFilterSelection, "lblFilterSelection")
        Me.lblFilterSelection.Name = "lblFilterSelection"
        '
        'Button1
        '
        resources.ApplyResources(Me.Button1, "Button1")
        Me.Button1.Name = "Button1"
        '
        'ListBox1
        '
        resources.ApplyResources(Me.ListBox1, "ListBox1")
        Me.ListBox1.Name = "ListBox1"
        '
        'frmFilterDrawer
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.ListBox1)
        Me.Name = "frmFilterDrawer"
        Me.TabControl1.ResumeLayout(False)
        Me.tabFilterSelection.ResumeLayout(False)
        Me.grbFilterValues.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
