<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDMAssociation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbDistType As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lstOrder As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lstLocations As System.Windows.Forms.ListBox
    Friend WithEvents lstDms As System.Windows.Forms.ListBox
    Friend WithEvents btnMap As System.Windows.Forms.Button
    Friend WithEvents ContextMenu1 As System.Windows.Forms.ContextMenu
    Friend WithEvents menuSelectAll As System.Windows.Forms.MenuItem
    Friend WithEvents menuDeselectAll As System.Windows.Forms.MenuItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDMAssociation))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lstDms = New System.Windows.Forms.ListBox
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenu
        Me.menuSelectAll = New System.Windows.Forms.MenuItem
        Me.menuDeselectAll = New System.Windows.Forms.MenuItem
        Me.Label4 = New System.Windows.Forms.Label
        Me.lstOrder = New System.Windows.Forms.ListBox
        Me.btnMap = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbDistType = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstLocations = New System.Windows.Forms.ListBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.lstDms)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.lstOrder)
        Me.GroupBox1.Controls.Add(Me.btnMap)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbDistType)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.lstLocations)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'lstDms
        '
        resources.ApplyResources(Me.lstDms, "lstDms")
        Me.lstDms.ContextMenu = Me.ContextMenu1
        Me.lstDms.Name = "lstDms"
        '
        'ContextMenu1
        '
        Me.ContextMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuSelectAll, Me.menuDeselectAll})
        resources.ApplyResources(Me.ContextMenu1, "ContextMenu1")
        '
        'menuSelectAll
        '
        resources.ApplyResources(Me.menuSelectAll, "menuSelectAll")
        Me.menuSelectAll.Index = 0
        '
        'menuDeselectAll
        '
        resources.ApplyResources(Me.menuDeselectAll, "menuDeselectAll")
        Me.menuDeselectAll.Index = 1
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'lstOrder
        '
        resources.ApplyResources(Me.lstOrder, "lstOrder")
        Me.lstOrder.ContextMenu = Me.ContextMenu1
        Me.lstOrder.Items.AddRange(New Object() {resources.GetString("lstOrder.Items"), resources.GetString("lstOrder.Items1"), resources.GetString("lstOrder.Items2"), resources.GetString("lstOrder.Items3"), resources.GetString("lstOrder.Items4"), resources.GetString("lstOrder.Items5"), resources.GetString("lstOrder.Items6"), resources.GetString("lstOrder.Items7"), resources.GetString("lstOrder.Items8"), resources.GetString("lstOrder.Items9"), resources.GetString("lstOrder.Items10"), resources.GetString("lstOrder.Items11"), resources.GetString("lstOrder.Items12"), resources.GetString("lstOrder.Items13"), resources.GetString("lstOrder.Items14"), resources.GetString("lstOrder.Items15"), resources.GetString("lstOrder.Items16"), resources.GetString("lstOrder.Items17"), resources.GetString("lstOrder.Items18"), resources.GetString("lstOrder.Items19"), resources.GetString("lstOrder.Items20"), resources.GetString("lstOrder.Items21"), resources.GetString("lstOrder.Items22"), resources.GetString("lstOrder.Items23"), resources.GetString("lstOrder.Items24"), resources.GetString("lstOrder.Items25"), resources.GetString("lstOrder.Items26"), resources.GetString("lstOrder.Items27"), resources.GetString("lstOrder.Items28"), resources.GetString("lstOrder.Items29")})
        Me.lstOrder.Name = "lstOrder"
        Me.lstOrder.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'btnMap
        '
        resources.ApplyResources(Me.btnMap, "btnMap")
        Me.btnMap.Name = "btnMap"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'cbDistType
        '
        resources.ApplyResources(Me.cbDistType, "cbDistType")
        Me.cbDistType.Name = "cbDistType"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lstLocations
        '
        resources.ApplyResources(Me.lstLocations, "lstLocations")
        Me.lstLocations.ContextMenu = Me.ContextMenu1
        Me.lstLocations.Name = "lstLocations"
        Me.lstLocations.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.Name = "btnSave"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'frmDMAssociation
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "frmDMAssociation"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
