<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucGcAss
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucGcAss))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbGcSpuGa = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lstGCs = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkGCFilteredBySPUGrpAssumption = New System.Windows.Forms.CheckBox()
        Me.btnUpdateSelected = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkStandsFilterBySPUGrpAssumption = New System.Windows.Forms.CheckBox()
        Me.lstCSets = New System.Windows.Forms.ListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnUseDefault = New System.Windows.Forms.Button()
        Me.btnRmvAll = New System.Windows.Forms.Button()
        Me.btnRemoveSelected = New System.Windows.Forms.Button()
        Me.tip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.cbGcSpuGa)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = Nothing
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        Me.tip.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'cbGcSpuGa
        '
        Me.cbGcSpuGa.AccessibleDescription = Nothing
        Me.cbGcSpuGa.AccessibleName = Nothing
        resources.ApplyResources(Me.cbGcSpuGa, "cbGcSpuGa")
        Me.cbGcSpuGa.BackgroundImage = Nothing
        Me.cbGcSpuGa.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbGcSpuGa.Font = Nothing
        Me.cbGcSpuGa.Name = "cbGcSpuGa"
        Me.tip.SetToolTip(Me.cbGcSpuGa, resources.GetString("cbGcSpuGa.ToolTip"))
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Font = Nothing
        Me.Label2.Name = "Label2"
        Me.tip.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'GroupBox2
        '
        Me.GroupBox2.AccessibleDescription = Nothing
        Me.GroupBox2.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.BackgroundImage = Nothing
        Me.GroupBox2.Controls.Add(Me.lstGCs)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.chkGCFilteredBySPUGrpAssumption)
        Me.GroupBox2.Font = Nothing
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        Me.tip.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        '
        'lstGCs
        '
        Me.lstGCs.AccessibleDescription = Nothing
        Me.lstGCs.AccessibleName = Nothing
        resources.ApplyResources(Me.lstGCs, "lstGCs")
        Me.lstGCs.BackgroundImage = Nothing
        Me.lstGCs.Font = Nothing
        Me.lstGCs.Name = "lstGCs"
        Me.tip.SetToolTip(Me.lstGCs, resources.GetString("lstGCs.ToolTip"))
        '
        'Label1
        '
        Me.Label1.AccessibleDescription = Nothing
        Me.Label1.AccessibleName = Nothing
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Font = Nothing
        Me.Label1.Name = "Label1"
        Me.tip.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'chkGCFilteredBySPUGrpAssumption
        '
        Me.chkGCFilteredBySPUGrpAssumption.AccessibleDescription = Nothing
        Me.chkGCFilteredBySPUGrpAssumption.AccessibleName = Nothing
        resources.ApplyResources(Me.chkGCFilteredBySPUGrpAssumption, "chkGCFilteredBySPUGrpAssumption")
        Me.chkGCFilteredBySPUGrpAssumption.BackgroundImage = Nothing
        Me.chkGCFilteredBySPUGrpAssumption.Font = Nothing
        Me.chkGCFilteredBySPUGrpAssumption.Name = "chkGCFilteredBySPUGrpAssumption"
        Me.tip.SetToolTip(Me.chkGCFilteredBySPUGrpAssumption, resources.GetString("chkGCFilteredBySPUGrpAssumption.ToolTip"))
        '
        'btnUpdateSelected
        '
        Me.btnUpdateSelected.AccessibleDescription = Nothing
        Me.btnUpdateSelected.AccessibleName = Nothing
        resources.ApplyResources(Me.btnUpdateSelected, "btnUpdateSelected")
        Me.btnUpdateSelected.BackgroundImage = Nothing
        Me.btnUpdateSelected.Font = Nothing
        Me.btnUpdateSelected.Name = "btnUpdateSelected"
        Me.tip.SetToolTip(Me.btnUpdateSelected, resources.GetString("btnUpdateSelected.ToolTip"))
        '
        'GroupBox3
        '
        Me.GroupBox3.AccessibleDescription = Nothing
        Me.GroupBox3.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.BackgroundImage = Nothing
        Me.GroupBox3.Controls.Add(Me.chkStandsFilterBySPUGrpAssumption)
        Me.GroupBox3.Controls.Add(Me.lstCSets)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Font = Nothing
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        Me.tip.SetToolTip(Me.GroupBox3, resources.GetString("GroupBox3.ToolTip"))
        '
        'chkStandsFilterBySPUGrpAssumption
        '
        Me.chkStandsFilterBySPUGrpAssumption.AccessibleDescription = Nothing
        Me.chkStandsFilterBySPUGrpAssumption.AccessibleName = Nothing
        resources.ApplyResources(Me.chkStandsFilterBySPUGrpAssumption, "chkStandsFilterBySPUGrpAssumption")
        Me.chkStandsFilterBySPUGrpAssumption.BackgroundImage = Nothing
        Me.chkStandsFilterBySPUGrpAssumption.Font = Nothing
        Me.chkStandsFilterBySPUGrpAssumption.Name = "chkStandsFilterBySPUGrpAssumption"
        Me.tip.SetToolTip(Me.chkStandsFilterBySPUGrpAssumption, resources.GetString("chkStandsFilterBySPUGrpAssumption.ToolTip"))
        '
        'lstCSets
        '
        Me.lstCSets.AccessibleDescription = Nothing
        Me.lstCSets.AccessibleName = Nothing
        resources.ApplyResources(Me.lstCSets, "lstCSets")
        Me.lstCSets.BackgroundImage = Nothing
        Me.lstCSets.Font = Nothing
        Me.lstCSets.Name = "lstCSets"
        Me.lstCSets.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.tip.SetToolTip(Me.lstCSets, resources.GetString("lstCSets.ToolTip"))
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Font = Nothing
        Me.Label3.Name = "Label3"
        Me.tip.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'btnUseDefault
        '
        Me.btnUseDefault.AccessibleDescription = Nothing
        Me.btnUseDefault.AccessibleName = Nothing
        resources.ApplyResources(Me.btnUseDefault, "btnUseDefault")
        Me.btnUseDefault.BackgroundImage = Nothing
        Me.btnUseDefault.Font = Nothing
        Me.btnUseDefault.Name = "btnUseDefault"
        Me.tip.SetToolTip(Me.btnUseDefault, resources.GetString("btnUseDefault.ToolTip"))
        '
        'btnRmvAll
        '
        Me.btnRmvAll.AccessibleDescription = Nothing
        Me.btnRmvAll.AccessibleName = Nothing
        resources.ApplyResources(Me.btnRmvAll, "btnRmvAll")
        Me.btnRmvAll.BackgroundImage = Nothing
        Me.btnRmvAll.Font = Nothing
        Me.btnRmvAll.Name = "btnRmvAll"
        Me.tip.SetToolTip(Me.btnRmvAll, resources.GetString("btnRmvAll.ToolTip"))
        '
        'btnRemoveSelected
        '
        Me.btnRemoveSelected.AccessibleDescription = Nothing
        Me.btnRemoveSelected.AccessibleName = Nothing
        resources.ApplyResources(Me.btnRemoveSelected, "btnRemoveSelected")
        Me.btnRemoveSelected.BackgroundImage = Nothing
        Me.btnRemoveSelected.Font = Nothing
        Me.btnRemoveSelected.Name = "btnRemoveSelected"
        Me.tip.SetToolTip(Me.btnRemoveSelected, resources.GetString("btnRemoveSelected.ToolTip"))
        '
        'ucGcAss
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.btnRemoveSelected)
        Me.Controls.Add(Me.btnRmvAll)
        Me.Controls.Add(Me.btnUseDefault)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnUpdateSelected)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Font = Nothing
        Me.Name = "ucGcAss"
        Me.tip.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbGcSpuGa As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstGCs As System.Windows.Forms.ListBox
    Friend WithEvents lstCSets As System.Windows.Forms.ListBox
    Friend WithEvents chkGCFilteredBySPUGrpAssumption As System.Windows.Forms.CheckBox
    Friend WithEvents chkStandsFilterBySPUGrpAssumption As System.Windows.Forms.CheckBox
    Friend WithEvents btnUpdateSelected As System.Windows.Forms.Button
    Friend WithEvents btnUseDefault As System.Windows.Forms.Button
    Friend WithEvents btnRmvAll As System.Windows.Forms.Button
    Friend WithEvents btnRemoveSelected As System.Windows.Forms.Button
    Friend WithEvents tip As System.Windows.Forms.ToolTip

End Class
