<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBioTurnoverComposer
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

    Friend WithEvents ContainerControl1 As System.Windows.Forms.ContainerControl
    Friend WithEvents grpBtns As System.Windows.Forms.GroupBox
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents err As System.Windows.Forms.ErrorProvider
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents lstBioTurn As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ContainerControl2 As System.Windows.Forms.ContainerControl
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SlopeRootToTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FineRootTurnPropSlope As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents InterceptRootToTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents FineRootTurnPropIntercept As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cbSpecies As System.Windows.Forms.ComboBox
    Friend WithEvents btnEditPar As System.Windows.Forms.Button
    Friend WithEvents btnUpdate As System.Windows.Forms.Button
    Friend WithEvents BranchesToBranchSnag As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents HwoodDecayMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CoarseRootTurnProp As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBioTurnoverComposer))
        Me.ContainerControl1 = New System.Windows.Forms.ContainerControl()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.InterceptRootToTotal = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.FineRootTurnPropIntercept = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btnEditPar = New System.Windows.Forms.Button()
        Me.btnUpdate = New System.Windows.Forms.Button()
        Me.BranchesToBranchSnag = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.HwoodDecayMultiplier = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CoarseRootTurnProp = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbSpecies = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDesc = New System.Windows.Forms.TextBox()
        Me.grpBtns = New System.Windows.Forms.GroupBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.SlopeRootToTotal = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.FineRootTurnPropSlope = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ContainerControl2 = New System.Windows.Forms.ContainerControl()
        Me.lstBioTurn = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.ContainerControl1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.grpBtns.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.ContainerControl2.SuspendLayout()
        CType(Me.err, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContainerControl1
        '
        resources.ApplyResources(Me.ContainerControl1, "ContainerControl1")
        Me.ContainerControl1.Controls.Add(Me.TabControl1)
        Me.ContainerControl1.Controls.Add(Me.ContainerControl2)
        Me.err.SetError(Me.ContainerControl1, resources.GetString("ContainerControl1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl1, resources.GetString("ContainerControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl1, resources.GetString("ContainerControl1.HelpString"))
        Me.err.SetIconAlignment(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconPadding"), Integer))
        Me.ContainerControl1.Name = "ContainerControl1"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ContainerControl1, resources.GetString("ContainerControl1.ToolTip"))
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.err.SetError(Me.TabControl1, resources.GetString("TabControl1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.TabControl1, resources.GetString("TabControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabControl1, CType(resources.GetObject("TabControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabControl1, resources.GetString("TabControl1.HelpString"))
        Me.err.SetIconAlignment(Me.TabControl1, CType(resources.GetObject("TabControl1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.TabControl1, CType(resources.GetObject("TabControl1.IconPadding"), Integer))
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.TabControl1, CType(resources.GetObject("TabControl1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.TabControl1, resources.GetString("TabControl1.ToolTip"))
        '
        'TabPage1
        '
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtDesc)
        Me.TabPage1.Controls.Add(Me.grpBtns)
        Me.TabPage1.Controls.Add(Me.txtName)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.HelpProvider1.SetHelpKeyword(Me.TabPage1, resources.GetString("TabPage1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabPage1, CType(resources.GetObject("TabPage1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabPage1, resources.GetString("TabPage1.HelpString"))
        Me.TabPage1.Name = "TabPage1"
        Me.HelpProvider1.SetShowHelp(Me.TabPage1, CType(resources.GetObject("TabPage1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.TabPage1, resources.GetString("TabPage1.ToolTip"))
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.InterceptRootToTotal)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.FineRootTurnPropIntercept)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.err.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.err.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'InterceptRootToTotal
        '
        resources.ApplyResources(Me.InterceptRootToTotal, "InterceptRootToTotal")
        Me.InterceptRootToTotal.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.InterceptRootToTotal, resources.GetString("InterceptRootToTotal.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.InterceptRootToTotal, resources.GetString("InterceptRootToTotal.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.InterceptRootToTotal, CType(resources.GetObject("InterceptRootToTotal.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.InterceptRootToTotal, resources.GetString("InterceptRootToTotal.HelpString"))
        Me.err.SetIconAlignment(Me.InterceptRootToTotal, CType(resources.GetObject("InterceptRootToTotal.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.InterceptRootToTotal, CType(resources.GetObject("InterceptRootToTotal.IconPadding"), Integer))
        Me.InterceptRootToTotal.Name = "InterceptRootToTotal"
        Me.InterceptRootToTotal.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.InterceptRootToTotal, CType(resources.GetObject("InterceptRootToTotal.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.InterceptRootToTotal, resources.GetString("InterceptRootToTotal.ToolTip"))
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.err.SetError(Me.Label7, resources.GetString("Label7.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label7, resources.GetString("Label7.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label7, CType(resources.GetObject("Label7.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label7, resources.GetString("Label7.HelpString"))
        Me.err.SetIconAlignment(Me.Label7, CType(resources.GetObject("Label7.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label7, CType(resources.GetObject("Label7.IconPadding"), Integer))
        Me.Label7.Name = "Label7"
        Me.HelpProvider1.SetShowHelp(Me.Label7, CType(resources.GetObject("Label7.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label7, resources.GetString("Label7.ToolTip"))
        '
        'FineRootTurnPropIntercept
        '
        resources.ApplyResources(Me.FineRootTurnPropIntercept, "FineRootTurnPropIntercept")
        Me.FineRootTurnPropIntercept.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.FineRootTurnPropIntercept, resources.GetString("FineRootTurnPropIntercept.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.FineRootTurnPropIntercept, resources.GetString("FineRootTurnPropIntercept.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.FineRootTurnPropIntercept, CType(resources.GetObject("FineRootTurnPropIntercept.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.FineRootTurnPropIntercept, resources.GetString("FineRootTurnPropIntercept.HelpString"))
        Me.err.SetIconAlignment(Me.FineRootTurnPropIntercept, CType(resources.GetObject("FineRootTurnPropIntercept.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.FineRootTurnPropIntercept, CType(resources.GetObject("FineRootTurnPropIntercept.IconPadding"), Integer))
        Me.FineRootTurnPropIntercept.Name = "FineRootTurnPropIntercept"
        Me.FineRootTurnPropIntercept.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.FineRootTurnPropIntercept, CType(resources.GetObject("FineRootTurnPropIntercept.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.FineRootTurnPropIntercept, resources.GetString("FineRootTurnPropIntercept.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.err.SetError(Me.Label5, resources.GetString("Label5.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label5, resources.GetString("Label5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label5, CType(resources.GetObject("Label5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label5, resources.GetString("Label5.HelpString"))
        Me.err.SetIconAlignment(Me.Label5, CType(resources.GetObject("Label5.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label5, CType(resources.GetObject("Label5.IconPadding"), Integer))
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.btnEditPar)
        Me.GroupBox4.Controls.Add(Me.btnUpdate)
        Me.GroupBox4.Controls.Add(Me.BranchesToBranchSnag)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.HwoodDecayMultiplier)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.CoarseRootTurnProp)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.cbSpecies)
        Me.err.SetError(Me.GroupBox4, resources.GetString("GroupBox4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox4, resources.GetString("GroupBox4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox4, CType(resources.GetObject("GroupBox4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox4, resources.GetString("GroupBox4.HelpString"))
        Me.err.SetIconAlignment(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconPadding"), Integer))
        Me.GroupBox4.Name = "GroupBox4"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'btnEditPar
        '
        resources.ApplyResources(Me.btnEditPar, "btnEditPar")
        Me.err.SetError(Me.btnEditPar, resources.GetString("btnEditPar.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEditPar, resources.GetString("btnEditPar.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEditPar, CType(resources.GetObject("btnEditPar.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEditPar, resources.GetString("btnEditPar.HelpString"))
        Me.err.SetIconAlignment(Me.btnEditPar, CType(resources.GetObject("btnEditPar.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnEditPar, CType(resources.GetObject("btnEditPar.IconPadding"), Integer))
        Me.btnEditPar.Name = "btnEditPar"
        Me.HelpProvider1.SetShowHelp(Me.btnEditPar, CType(resources.GetObject("btnEditPar.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEditPar, resources.GetString("btnEditPar.ToolTip"))
        '
        'btnUpdate
        '
        resources.ApplyResources(Me.btnUpdate, "btnUpdate")
        Me.err.SetError(Me.btnUpdate, resources.GetString("btnUpdate.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnUpdate, resources.GetString("btnUpdate.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnUpdate, CType(resources.GetObject("btnUpdate.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnUpdate, resources.GetString("btnUpdate.HelpString"))
        Me.err.SetIconAlignment(Me.btnUpdate, CType(resources.GetObject("btnUpdate.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnUpdate, CType(resources.GetObject("btnUpdate.IconPadding"), Integer))
        Me.btnUpdate.Name = "btnUpdate"
        Me.HelpProvider1.SetShowHelp(Me.btnUpdate, CType(resources.GetObject("btnUpdate.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnUpdate, resources.GetString("btnUpdate.ToolTip"))
        '
        'BranchesToBranchSnag
        '
        resources.ApplyResources(Me.BranchesToBranchSnag, "BranchesToBranchSnag")
        Me.BranchesToBranchSnag.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.BranchesToBranchSnag, resources.GetString("BranchesToBranchSnag.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.BranchesToBranchSnag, resources.GetString("BranchesToBranchSnag.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.BranchesToBranchSnag, CType(resources.GetObject("BranchesToBranchSnag.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.BranchesToBranchSnag, resources.GetString("BranchesToBranchSnag.HelpString"))
        Me.err.SetIconAlignment(Me.BranchesToBranchSnag, CType(resources.GetObject("BranchesToBranchSnag.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.BranchesToBranchSnag, CType(resources.GetObject("BranchesToBranchSnag.IconPadding"), Integer))
        Me.BranchesToBranchSnag.Name = "BranchesToBranchSnag"
        Me.BranchesToBranchSnag.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.BranchesToBranchSnag, CType(resources.GetObject("BranchesToBranchSnag.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.BranchesToBranchSnag, resources.GetString("BranchesToBranchSnag.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.err.SetError(Me.Label10, resources.GetString("Label10.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label10, resources.GetString("Label10.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label10, CType(resources.GetObject("Label10.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label10, resources.GetString("Label10.HelpString"))
        Me.err.SetIconAlignment(Me.Label10, CType(resources.GetObject("Label10.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label10, CType(resources.GetObject("Label10.IconPadding"), Integer))
        Me.Label10.Name = "Label10"
        Me.HelpProvider1.SetShowHelp(Me.Label10, CType(resources.GetObject("Label10.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'HwoodDecayMultiplier
        '
        resources.ApplyResources(Me.HwoodDecayMultiplier, "HwoodDecayMultiplier")
        Me.HwoodDecayMultiplier.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.HwoodDecayMultiplier, resources.GetString("HwoodDecayMultiplier.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.HwoodDecayMultiplier, resources.GetString("HwoodDecayMultiplier.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.HwoodDecayMultiplier, CType(resources.GetObject("HwoodDecayMultiplier.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.HwoodDecayMultiplier, resources.GetString("HwoodDecayMultiplier.HelpString"))
        Me.err.SetIconAlignment(Me.HwoodDecayMultiplier, CType(resources.GetObject("HwoodDecayMultiplier.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.HwoodDecayMultiplier, CType(resources.GetObject("HwoodDecayMultiplier.IconPadding"), Integer))
        Me.HwoodDecayMultiplier.Name = "HwoodDecayMultiplier"
        Me.HwoodDecayMultiplier.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.HwoodDecayMultiplier, CType(resources.GetObject("HwoodDecayMultiplier.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.HwoodDecayMultiplier, resources.GetString("HwoodDecayMultiplier.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.err.SetError(Me.Label6, resources.GetString("Label6.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label6, resources.GetString("Label6.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label6, CType(resources.GetObject("Label6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label6, resources.GetString("Label6.HelpString"))
        Me.err.SetIconAlignment(Me.Label6, CType(resources.GetObject("Label6.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label6, CType(resources.GetObject("Label6.IconPadding"), Integer))
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label6, resources.GetString("Label6.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.err.SetError(Me.Label4, resources.GetString("Label4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, resources.GetString("Label4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, resources.GetString("Label4.HelpString"))
        Me.err.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label4, CType(resources.GetObject("Label4.IconPadding"), Integer))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'CoarseRootTurnProp
        '
        resources.ApplyResources(Me.CoarseRootTurnProp, "CoarseRootTurnProp")
        Me.CoarseRootTurnProp.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.CoarseRootTurnProp, resources.GetString("CoarseRootTurnProp.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.CoarseRootTurnProp, resources.GetString("CoarseRootTurnProp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.CoarseRootTurnProp, CType(resources.GetObject("CoarseRootTurnProp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.CoarseRootTurnProp, resources.GetString("CoarseRootTurnProp.HelpString"))
        Me.err.SetIconAlignment(Me.CoarseRootTurnProp, CType(resources.GetObject("CoarseRootTurnProp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.CoarseRootTurnProp, CType(resources.GetObject("CoarseRootTurnProp.IconPadding"), Integer))
        Me.CoarseRootTurnProp.Name = "CoarseRootTurnProp"
        Me.CoarseRootTurnProp.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.CoarseRootTurnProp, CType(resources.GetObject("CoarseRootTurnProp.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.CoarseRootTurnProp, resources.GetString("CoarseRootTurnProp.ToolTip"))
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.err.SetError(Me.Label16, resources.GetString("Label16.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label16, resources.GetString("Label16.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label16, CType(resources.GetObject("Label16.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label16, resources.GetString("Label16.HelpString"))
        Me.err.SetIconAlignment(Me.Label16, CType(resources.GetObject("Label16.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label16, CType(resources.GetObject("Label16.IconPadding"), Integer))
        Me.Label16.Name = "Label16"
        Me.HelpProvider1.SetShowHelp(Me.Label16, CType(resources.GetObject("Label16.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label16, resources.GetString("Label16.ToolTip"))
        '
        'cbSpecies
        '
        resources.ApplyResources(Me.cbSpecies, "cbSpecies")
        Me.cbSpecies.BackColor = System.Drawing.SystemColors.Window
        Me.cbSpecies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbSpecies, resources.GetString("cbSpecies.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbSpecies, resources.GetString("cbSpecies.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSpecies, CType(resources.GetObject("cbSpecies.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSpecies, resources.GetString("cbSpecies.HelpString"))
        Me.err.SetIconAlignment(Me.cbSpecies, CType(resources.GetObject("cbSpecies.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbSpecies, CType(resources.GetObject("cbSpecies.IconPadding"), Integer))
        Me.cbSpecies.Name = "cbSpecies"
        Me.HelpProvider1.SetShowHelp(Me.cbSpecies, CType(resources.GetObject("cbSpecies.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbSpecies, resources.GetString("cbSpecies.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.err.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.err.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"), Integer))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'txtDesc
        '
        resources.ApplyResources(Me.txtDesc, "txtDesc")
        Me.txtDesc.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.txtDesc, resources.GetString("txtDesc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtDesc, resources.GetString("txtDesc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtDesc, CType(resources.GetObject("txtDesc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtDesc, resources.GetString("txtDesc.HelpString"))
        Me.err.SetIconAlignment(Me.txtDesc, CType(resources.GetObject("txtDesc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtDesc, CType(resources.GetObject("txtDesc.IconPadding"), Integer))
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtDesc, CType(resources.GetObject("txtDesc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtDesc, resources.GetString("txtDesc.ToolTip"))
        '
        'grpBtns
        '
        resources.ApplyResources(Me.grpBtns, "grpBtns")
        Me.grpBtns.Controls.Add(Me.btnCancel)
        Me.grpBtns.Controls.Add(Me.btnAdd)
        Me.grpBtns.Controls.Add(Me.btnCopy)
        Me.grpBtns.Controls.Add(Me.btnEdit)
        Me.grpBtns.Controls.Add(Me.btnDelete)
        Me.grpBtns.Controls.Add(Me.btnSave)
        Me.err.SetError(Me.grpBtns, resources.GetString("grpBtns.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.grpBtns, resources.GetString("grpBtns.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grpBtns, CType(resources.GetObject("grpBtns.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grpBtns, resources.GetString("grpBtns.HelpString"))
        Me.err.SetIconAlignment(Me.grpBtns, CType(resources.GetObject("grpBtns.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.grpBtns, CType(resources.GetObject("grpBtns.IconPadding"), Integer))
        Me.grpBtns.Name = "grpBtns"
        Me.HelpProvider1.SetShowHelp(Me.grpBtns, CType(resources.GetObject("grpBtns.ShowHelp"), Boolean))
        Me.grpBtns.TabStop = False
        Me.tips.SetToolTip(Me.grpBtns, resources.GetString("grpBtns.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.err.SetError(Me.btnCancel, resources.GetString("btnCancel.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancel, resources.GetString("btnCancel.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancel, CType(resources.GetObject("btnCancel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancel, resources.GetString("btnCancel.HelpString"))
        Me.err.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnCancel, CType(resources.GetObject("btnCancel.IconPadding"), Integer))
        Me.btnCancel.Name = "btnCancel"
        Me.HelpProvider1.SetShowHelp(Me.btnCancel, CType(resources.GetObject("btnCancel.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.err.SetError(Me.btnAdd, resources.GetString("btnAdd.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAdd, resources.GetString("btnAdd.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAdd, CType(resources.GetObject("btnAdd.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAdd, resources.GetString("btnAdd.HelpString"))
        Me.err.SetIconAlignment(Me.btnAdd, CType(resources.GetObject("btnAdd.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnAdd, CType(resources.GetObject("btnAdd.IconPadding"), Integer))
        Me.btnAdd.Name = "btnAdd"
        Me.HelpProvider1.SetShowHelp(Me.btnAdd, CType(resources.GetObject("btnAdd.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnAdd, resources.GetString("btnAdd.ToolTip"))
        '
        'btnCopy
        '
        resources.ApplyResources(Me.btnCopy, "btnCopy")
        Me.err.SetError(Me.btnCopy, resources.GetString("btnCopy.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCopy, resources.GetString("btnCopy.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCopy, CType(resources.GetObject("btnCopy.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCopy, resources.GetString("btnCopy.HelpString"))
        Me.err.SetIconAlignment(Me.btnCopy, CType(resources.GetObject("btnCopy.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnCopy, CType(resources.GetObject("btnCopy.IconPadding"), Integer))
        Me.btnCopy.Name = "btnCopy"
        Me.HelpProvider1.SetShowHelp(Me.btnCopy, CType(resources.GetObject("btnCopy.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCopy, resources.GetString("btnCopy.ToolTip"))
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.err.SetError(Me.btnEdit, resources.GetString("btnEdit.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEdit, resources.GetString("btnEdit.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEdit, CType(resources.GetObject("btnEdit.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEdit, resources.GetString("btnEdit.HelpString"))
        Me.err.SetIconAlignment(Me.btnEdit, CType(resources.GetObject("btnEdit.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnEdit, CType(resources.GetObject("btnEdit.IconPadding"), Integer))
        Me.btnEdit.Name = "btnEdit"
        Me.HelpProvider1.SetShowHelp(Me.btnEdit, CType(resources.GetObject("btnEdit.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEdit, resources.GetString("btnEdit.ToolTip"))
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.err.SetError(Me.btnDelete, resources.GetString("btnDelete.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelete, resources.GetString("btnDelete.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelete, CType(resources.GetObject("btnDelete.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelete, resources.GetString("btnDelete.HelpString"))
        Me.err.SetIconAlignment(Me.btnDelete, CType(resources.GetObject("btnDelete.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnDelete, CType(resources.GetObject("btnDelete.IconPadding"), Integer))
        Me.btnDelete.Name = "btnDelete"
        Me.HelpProvider1.SetShowHelp(Me.btnDelete, CType(resources.GetObject("btnDelete.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnDelete, resources.GetString("btnDelete.ToolTip"))
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.err.SetError(Me.btnSave, resources.GetString("btnSave.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnSave, resources.GetString("btnSave.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSave, CType(resources.GetObject("btnSave.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSave, resources.GetString("btnSave.HelpString"))
        Me.err.SetIconAlignment(Me.btnSave, CType(resources.GetObject("btnSave.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnSave, CType(resources.GetObject("btnSave.IconPadding"), Integer))
        Me.btnSave.Name = "btnSave"
        Me.HelpProvider1.SetShowHelp(Me.btnSave, CType(resources.GetObject("btnSave.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnSave, resources.GetString("btnSave.ToolTip"))
        '
        'txtName
        '
        resources.ApplyResources(Me.txtName, "txtName")
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.txtName, resources.GetString("txtName.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtName, resources.GetString("txtName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtName, CType(resources.GetObject("txtName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtName, resources.GetString("txtName.HelpString"))
        Me.err.SetIconAlignment(Me.txtName, CType(resources.GetObject("txtName.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtName, CType(resources.GetObject("txtName.IconPadding"), Integer))
        Me.txtName.Name = "txtName"
        Me.txtName.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtName, CType(resources.GetObject("txtName.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtName, resources.GetString("txtName.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.err.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, resources.GetString("Label3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, resources.GetString("Label3.HelpString"))
        Me.err.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"), Integer))
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.SlopeRootToTotal)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.FineRootTurnPropSlope)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.err.SetError(Me.GroupBox2, resources.GetString("GroupBox2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox2, resources.GetString("GroupBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox2, CType(resources.GetObject("GroupBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox2, resources.GetString("GroupBox2.HelpString"))
        Me.err.SetIconAlignment(Me.GroupBox2, CType(resources.GetObject("GroupBox2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox2, CType(resources.GetObject("GroupBox2.IconPadding"), Integer))
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        '
        'SlopeRootToTotal
        '
        resources.ApplyResources(Me.SlopeRootToTotal, "SlopeRootToTotal")
        Me.SlopeRootToTotal.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.SlopeRootToTotal, resources.GetString("SlopeRootToTotal.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.SlopeRootToTotal, resources.GetString("SlopeRootToTotal.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SlopeRootToTotal, CType(resources.GetObject("SlopeRootToTotal.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SlopeRootToTotal, resources.GetString("SlopeRootToTotal.HelpString"))
        Me.err.SetIconAlignment(Me.SlopeRootToTotal, CType(resources.GetObject("SlopeRootToTotal.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.SlopeRootToTotal, CType(resources.GetObject("SlopeRootToTotal.IconPadding"), Integer))
        Me.SlopeRootToTotal.Name = "SlopeRootToTotal"
        Me.SlopeRootToTotal.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.SlopeRootToTotal, CType(resources.GetObject("SlopeRootToTotal.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.SlopeRootToTotal, resources.GetString("SlopeRootToTotal.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.err.SetError(Me.Label9, resources.GetString("Label9.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label9, resources.GetString("Label9.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label9, CType(resources.GetObject("Label9.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label9, resources.GetString("Label9.HelpString"))
        Me.err.SetIconAlignment(Me.Label9, CType(resources.GetObject("Label9.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label9, CType(resources.GetObject("Label9.IconPadding"), Integer))
        Me.Label9.Name = "Label9"
        Me.HelpProvider1.SetShowHelp(Me.Label9, CType(resources.GetObject("Label9.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'FineRootTurnPropSlope
        '
        resources.ApplyResources(Me.FineRootTurnPropSlope, "FineRootTurnPropSlope")
        Me.FineRootTurnPropSlope.BackColor = System.Drawing.SystemColors.Window
        Me.err.SetError(Me.FineRootTurnPropSlope, resources.GetString("FineRootTurnPropSlope.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.FineRootTurnPropSlope, resources.GetString("FineRootTurnPropSlope.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.FineRootTurnPropSlope, CType(resources.GetObject("FineRootTurnPropSlope.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.FineRootTurnPropSlope, resources.GetString("FineRootTurnPropSlope.HelpString"))
        Me.err.SetIconAlignment(Me.FineRootTurnPropSlope, CType(resources.GetObject("FineRootTurnPropSlope.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.FineRootTurnPropSlope, CType(resources.GetObject("FineRootTurnPropSlope.IconPadding"), Integer))
        Me.FineRootTurnPropSlope.Name = "FineRootTurnPropSlope"
        Me.FineRootTurnPropSlope.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.FineRootTurnPropSlope, CType(resources.GetObject("FineRootTurnPropSlope.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.FineRootTurnPropSlope, resources.GetString("FineRootTurnPropSlope.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.err.SetError(Me.Label8, resources.GetString("Label8.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label8, resources.GetString("Label8.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label8, CType(resources.GetObject("Label8.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label8, resources.GetString("Label8.HelpString"))
        Me.err.SetIconAlignment(Me.Label8, CType(resources.GetObject("Label8.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label8, CType(resources.GetObject("Label8.IconPadding"), Integer))
        Me.Label8.Name = "Label8"
        Me.HelpProvider1.SetShowHelp(Me.Label8, CType(resources.GetObject("Label8.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'ContainerControl2
        '
        resources.ApplyResources(Me.ContainerControl2, "ContainerControl2")
        Me.ContainerControl2.Controls.Add(Me.lstBioTurn)
        Me.ContainerControl2.Controls.Add(Me.Label1)
        Me.err.SetError(Me.ContainerControl2, resources.GetString("ContainerControl2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl2, resources.GetString("ContainerControl2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl2, resources.GetString("ContainerControl2.HelpString"))
        Me.err.SetIconAlignment(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconPadding"), Integer))
        Me.ContainerControl2.Name = "ContainerControl2"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ContainerControl2, resources.GetString("ContainerControl2.ToolTip"))
        '
        'lstBioTurn
        '
        resources.ApplyResources(Me.lstBioTurn, "lstBioTurn")
        Me.err.SetError(Me.lstBioTurn, resources.GetString("lstBioTurn.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstBioTurn, resources.GetString("lstBioTurn.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstBioTurn, CType(resources.GetObject("lstBioTurn.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstBioTurn, resources.GetString("lstBioTurn.HelpString"))
        Me.err.SetIconAlignment(Me.lstBioTurn, CType(resources.GetObject("lstBioTurn.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.lstBioTurn, CType(resources.GetObject("lstBioTurn.IconPadding"), Integer))
        Me.lstBioTurn.Name = "lstBioTurn"
        Me.HelpProvider1.SetShowHelp(Me.lstBioTurn, CType(resources.GetObject("lstBioTurn.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstBioTurn, resources.GetString("lstBioTurn.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.err.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.err.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"), Integer))
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'err
        '
        Me.err.ContainerControl = Me
        resources.ApplyResources(Me.err, "err")
        '
        'tips
        '
        Me.tips.ShowAlways = True
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'FrmBioTurnoverComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.ContainerControl1)
        Me.err.SetError(Me, resources.GetString("$this.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.err.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "FrmBioTurnoverComposer"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ContainerControl1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.grpBtns.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ContainerControl2.ResumeLayout(False)
        CType(Me.err, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
