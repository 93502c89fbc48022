<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _ 
Partial Class FrmGCAssumptionComposer
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ContainerControl1 As System.Windows.Forms.ContainerControl
    Friend WithEvents ContainerControl2 As System.Windows.Forms.ContainerControl
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents trvGrowth As System.Windows.Forms.TreeView
    Friend WithEvents tbCtlGrowthScenario As System.Windows.Forms.TabControl
    Friend WithEvents tpRGS As System.Windows.Forms.TabPage
    Friend WithEvents tpSpuGS As System.Windows.Forms.TabPage
    Friend WithEvents btnAssignGc As System.Windows.Forms.Button
    Friend WithEvents dgGcTab_2 As System.Windows.Forms.DataGrid
    Friend WithEvents errPro As System.Windows.Forms.ErrorProvider
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnDelRgc As System.Windows.Forms.Button
    Friend WithEvents btnEditRgc As System.Windows.Forms.Button
    Friend WithEvents btnAddRgc As System.Windows.Forms.Button
    Friend WithEvents btnCopyRgc As System.Windows.Forms.Button
    Friend WithEvents btnSaveRgc As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnEditSgs As System.Windows.Forms.Button
    Friend WithEvents btnAddSgs As System.Windows.Forms.Button
    Friend WithEvents btnCopySgs As System.Windows.Forms.Button
    Friend WithEvents btnSaveSgs As System.Windows.Forms.Button
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents conMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents txtGMulGcTab_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblGroMulGcTab_1 As System.Windows.Forms.Label
    Friend WithEvents txtRgsDesGcTab_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblRgsDesGcTab_1 As System.Windows.Forms.Label
    Friend WithEvents txtRgsNameGcTab_1 As System.Windows.Forms.TextBox
    Friend WithEvents lblRgsNameGcTab_1 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lblAvaSpuGrpGcTab_1 As System.Windows.Forms.Label
    Friend WithEvents lblAppSpuGrpGcTab_1 As System.Windows.Forms.Label
    Friend WithEvents btnRmvApp As System.Windows.Forms.Button
    Friend WithEvents btnAddAva As System.Windows.Forms.Button
    Friend WithEvents cbSpuGrpGcTab_2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtSpuGsDesGcTab_2 As System.Windows.Forms.TextBox
    Friend WithEvents lblDesSpuGrpGcTab_2 As System.Windows.Forms.Label
    Friend WithEvents txtSpuGcNameGcTab_2 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents btnDelSgs As System.Windows.Forms.Button
    Friend WithEvents txtSpuIds As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lstSpuGa As System.Windows.Forms.ListBox
    Friend WithEvents btnCancelRgc As System.Windows.Forms.Button
    Friend WithEvents btnCancelSgs As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lstAvaSgs As System.Windows.Forms.ListBox
    Friend WithEvents lstAppSgs As System.Windows.Forms.ListBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGCAssumptionComposer))
        Me.ContainerControl1 = New System.Windows.Forms.ContainerControl
        Me.tbCtlGrowthScenario = New System.Windows.Forms.TabControl
        Me.tpRGS = New System.Windows.Forms.TabPage
        Me.txtSpuIds = New System.Windows.Forms.Label
        Me.btnAddAva = New System.Windows.Forms.Button
        Me.btnRmvApp = New System.Windows.Forms.Button
        Me.lstAvaSgs = New System.Windows.Forms.ListBox
        Me.lstAppSgs = New System.Windows.Forms.ListBox
        Me.lblAvaSpuGrpGcTab_1 = New System.Windows.Forms.Label
        Me.lblAppSpuGrpGcTab_1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txtRgsDesGcTab_1 = New System.Windows.Forms.TextBox
        Me.lblRgsDesGcTab_1 = New System.Windows.Forms.Label
        Me.txtRgsNameGcTab_1 = New System.Windows.Forms.TextBox
        Me.lblRgsNameGcTab_1 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btnCancelRgc = New System.Windows.Forms.Button
        Me.btnDelRgc = New System.Windows.Forms.Button
        Me.btnEditRgc = New System.Windows.Forms.Button
        Me.btnAddRgc = New System.Windows.Forms.Button
        Me.btnCopyRgc = New System.Windows.Forms.Button
        Me.btnSaveRgc = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.txtGMulGcTab_1 = New System.Windows.Forms.TextBox
        Me.lblGroMulGcTab_1 = New System.Windows.Forms.Label
        Me.tpSpuGS = New System.Windows.Forms.TabPage
        Me.Label2 = New System.Windows.Forms.Label
        Me.lstSpuGa = New System.Windows.Forms.ListBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btnCancelSgs = New System.Windows.Forms.Button
        Me.btnDelSgs = New System.Windows.Forms.Button
        Me.btnEditSgs = New System.Windows.Forms.Button
        Me.btnAddSgs = New System.Windows.Forms.Button
        Me.btnCopySgs = New System.Windows.Forms.Button
        Me.btnSaveSgs = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btnAssignGc = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.lblDesSpuGrpGcTab_2 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.txtSpuGcNameGcTab_2 = New System.Windows.Forms.TextBox
        Me.txtSpuGsDesGcTab_2 = New System.Windows.Forms.TextBox
        Me.cbSpuGrpGcTab_2 = New System.Windows.Forms.ComboBox
        Me.dgGcTab_2 = New System.Windows.Forms.DataGrid
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.ContainerControl2 = New System.Windows.Forms.ContainerControl
        Me.trvGrowth = New System.Windows.Forms.TreeView
        Me.conMenu = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.Label33 = New System.Windows.Forms.Label
        Me.errPro = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.ContainerControl1.SuspendLayout()
        Me.tbCtlGrowthScenario.SuspendLayout()
        Me.tpRGS.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tpSpuGS.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.dgGcTab_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContainerControl2.SuspendLayout()
        CType(Me.errPro, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ContainerControl1
        '
        resources.ApplyResources(Me.ContainerControl1, "ContainerControl1")
        Me.ContainerControl1.Controls.Add(Me.tbCtlGrowthScenario)
        Me.ContainerControl1.Controls.Add(Me.Splitter1)
        Me.ContainerControl1.Controls.Add(Me.ContainerControl2)
        Me.errPro.SetError(Me.ContainerControl1, resources.GetString("ContainerControl1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl1, resources.GetString("ContainerControl1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl1, resources.GetString("ContainerControl1.HelpString"))
        Me.errPro.SetIconAlignment(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.IconPadding"), Integer))
        Me.ContainerControl1.Name = "ContainerControl1"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl1, CType(resources.GetObject("ContainerControl1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ContainerControl1, resources.GetString("ContainerControl1.ToolTip"))
        '
        'tbCtlGrowthScenario
        '
        resources.ApplyResources(Me.tbCtlGrowthScenario, "tbCtlGrowthScenario")
        Me.tbCtlGrowthScenario.Controls.Add(Me.tpRGS)
        Me.tbCtlGrowthScenario.Controls.Add(Me.tpSpuGS)
        Me.errPro.SetError(Me.tbCtlGrowthScenario, resources.GetString("tbCtlGrowthScenario.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.tbCtlGrowthScenario, resources.GetString("tbCtlGrowthScenario.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tbCtlGrowthScenario, CType(resources.GetObject("tbCtlGrowthScenario.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tbCtlGrowthScenario, resources.GetString("tbCtlGrowthScenario.HelpString"))
        Me.errPro.SetIconAlignment(Me.tbCtlGrowthScenario, CType(resources.GetObject("tbCtlGrowthScenario.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.tbCtlGrowthScenario, CType(resources.GetObject("tbCtlGrowthScenario.IconPadding"), Integer))
        Me.tbCtlGrowthScenario.Name = "tbCtlGrowthScenario"
        Me.tbCtlGrowthScenario.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.tbCtlGrowthScenario, CType(resources.GetObject("tbCtlGrowthScenario.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.tbCtlGrowthScenario, resources.GetString("tbCtlGrowthScenario.ToolTip"))
        '
        'tpRGS
        '
        resources.ApplyResources(Me.tpRGS, "tpRGS")
        Me.tpRGS.Controls.Add(Me.txtSpuIds)
        Me.tpRGS.Controls.Add(Me.btnAddAva)
        Me.tpRGS.Controls.Add(Me.btnRmvApp)
        Me.tpRGS.Controls.Add(Me.lstAvaSgs)
        Me.tpRGS.Controls.Add(Me.lstAppSgs)
        Me.tpRGS.Controls.Add(Me.lblAvaSpuGrpGcTab_1)
        Me.tpRGS.Controls.Add(Me.lblAppSpuGrpGcTab_1)
        Me.tpRGS.Controls.Add(Me.GroupBox3)
        Me.tpRGS.Controls.Add(Me.txtRgsDesGcTab_1)
        Me.tpRGS.Controls.Add(Me.lblRgsDesGcTab_1)
        Me.tpRGS.Controls.Add(Me.txtRgsNameGcTab_1)
        Me.tpRGS.Controls.Add(Me.lblRgsNameGcTab_1)
        Me.tpRGS.Controls.Add(Me.Label1)
        Me.tpRGS.Controls.Add(Me.GroupBox1)
        Me.tpRGS.Controls.Add(Me.PictureBox2)
        Me.tpRGS.Controls.Add(Me.PictureBox1)
        Me.tpRGS.Controls.Add(Me.txtGMulGcTab_1)
        Me.tpRGS.Controls.Add(Me.lblGroMulGcTab_1)
        Me.HelpProvider1.SetHelpKeyword(Me.tpRGS, resources.GetString("tpRGS.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tpRGS, CType(resources.GetObject("tpRGS.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpRGS, resources.GetString("tpRGS.HelpString"))
        Me.tpRGS.Name = "tpRGS"
        Me.HelpProvider1.SetShowHelp(Me.tpRGS, CType(resources.GetObject("tpRGS.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.tpRGS, resources.GetString("tpRGS.ToolTip"))
        Me.tpRGS.UseVisualStyleBackColor = True
        '
        'txtSpuIds
        '
        resources.ApplyResources(Me.txtSpuIds, "txtSpuIds")
        Me.txtSpuIds.BackColor = System.Drawing.SystemColors.Window
        Me.txtSpuIds.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.errPro.SetError(Me.txtSpuIds, resources.GetString("txtSpuIds.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtSpuIds, resources.GetString("txtSpuIds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtSpuIds, CType(resources.GetObject("txtSpuIds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtSpuIds, resources.GetString("txtSpuIds.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtSpuIds, CType(resources.GetObject("txtSpuIds.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtSpuIds, CType(resources.GetObject("txtSpuIds.IconPadding"), Integer))
        Me.txtSpuIds.Name = "txtSpuIds"
        Me.HelpProvider1.SetShowHelp(Me.txtSpuIds, CType(resources.GetObject("txtSpuIds.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtSpuIds, resources.GetString("txtSpuIds.ToolTip"))
        '
        'btnAddAva
        '
        resources.ApplyResources(Me.btnAddAva, "btnAddAva")
        Me.errPro.SetError(Me.btnAddAva, resources.GetString("btnAddAva.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddAva, resources.GetString("btnAddAva.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddAva, CType(resources.GetObject("btnAddAva.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddAva, resources.GetString("btnAddAva.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnAddAva, CType(resources.GetObject("btnAddAva.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnAddAva, CType(resources.GetObject("btnAddAva.IconPadding"), Integer))
        Me.btnAddAva.Name = "btnAddAva"
        Me.HelpProvider1.SetShowHelp(Me.btnAddAva, CType(resources.GetObject("btnAddAva.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnAddAva, resources.GetString("btnAddAva.ToolTip"))
        '
        'btnRmvApp
        '
        resources.ApplyResources(Me.btnRmvApp, "btnRmvApp")
        Me.errPro.SetError(Me.btnRmvApp, resources.GetString("btnRmvApp.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnRmvApp, resources.GetString("btnRmvApp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnRmvApp, CType(resources.GetObject("btnRmvApp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnRmvApp, resources.GetString("btnRmvApp.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnRmvApp, CType(resources.GetObject("btnRmvApp.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnRmvApp, CType(resources.GetObject("btnRmvApp.IconPadding"), Integer))
        Me.btnRmvApp.Name = "btnRmvApp"
        Me.HelpProvider1.SetShowHelp(Me.btnRmvApp, CType(resources.GetObject("btnRmvApp.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnRmvApp, resources.GetString("btnRmvApp.ToolTip"))
        '
        'lstAvaSgs
        '
        resources.ApplyResources(Me.lstAvaSgs, "lstAvaSgs")
        Me.errPro.SetError(Me.lstAvaSgs, resources.GetString("lstAvaSgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstAvaSgs, resources.GetString("lstAvaSgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstAvaSgs, CType(resources.GetObject("lstAvaSgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstAvaSgs, resources.GetString("lstAvaSgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.lstAvaSgs, CType(resources.GetObject("lstAvaSgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lstAvaSgs, CType(resources.GetObject("lstAvaSgs.IconPadding"), Integer))
        Me.lstAvaSgs.Name = "lstAvaSgs"
        Me.HelpProvider1.SetShowHelp(Me.lstAvaSgs, CType(resources.GetObject("lstAvaSgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstAvaSgs, resources.GetString("lstAvaSgs.ToolTip"))
        '
        'lstAppSgs
        '
        resources.ApplyResources(Me.lstAppSgs, "lstAppSgs")
        Me.errPro.SetError(Me.lstAppSgs, resources.GetString("lstAppSgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstAppSgs, resources.GetString("lstAppSgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstAppSgs, CType(resources.GetObject("lstAppSgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstAppSgs, resources.GetString("lstAppSgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.lstAppSgs, CType(resources.GetObject("lstAppSgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lstAppSgs, CType(resources.GetObject("lstAppSgs.IconPadding"), Integer))
        Me.lstAppSgs.Name = "lstAppSgs"
        Me.HelpProvider1.SetShowHelp(Me.lstAppSgs, CType(resources.GetObject("lstAppSgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstAppSgs, resources.GetString("lstAppSgs.ToolTip"))
        '
        'lblAvaSpuGrpGcTab_1
        '
        resources.ApplyResources(Me.lblAvaSpuGrpGcTab_1, "lblAvaSpuGrpGcTab_1")
        Me.errPro.SetError(Me.lblAvaSpuGrpGcTab_1, resources.GetString("lblAvaSpuGrpGcTab_1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblAvaSpuGrpGcTab_1, resources.GetString("lblAvaSpuGrpGcTab_1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblAvaSpuGrpGcTab_1, CType(resources.GetObject("lblAvaSpuGrpGcTab_1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblAvaSpuGrpGcTab_1, resources.GetString("lblAvaSpuGrpGcTab_1.HelpString"))
        Me.errPro.SetIconAlignment(Me.lblAvaSpuGrpGcTab_1, CType(resources.GetObject("lblAvaSpuGrpGcTab_1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lblAvaSpuGrpGcTab_1, CType(resources.GetObject("lblAvaSpuGrpGcTab_1.IconPadding"), Integer))
        Me.lblAvaSpuGrpGcTab_1.Name = "lblAvaSpuGrpGcTab_1"
        Me.HelpProvider1.SetShowHelp(Me.lblAvaSpuGrpGcTab_1, CType(resources.GetObject("lblAvaSpuGrpGcTab_1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lblAvaSpuGrpGcTab_1, resources.GetString("lblAvaSpuGrpGcTab_1.ToolTip"))
        '
        'lblAppSpuGrpGcTab_1
        '
        resources.ApplyResources(Me.lblAppSpuGrpGcTab_1, "lblAppSpuGrpGcTab_1")
        Me.errPro.SetError(Me.lblAppSpuGrpGcTab_1, resources.GetString("lblAppSpuGrpGcTab_1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblAppSpuGrpGcTab_1, resources.GetString("lblAppSpuGrpGcTab_1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblAppSpuGrpGcTab_1, CType(resources.GetObject("lblAppSpuGrpGcTab_1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblAppSpuGrpGcTab_1, resources.GetString("lblAppSpuGrpGcTab_1.HelpString"))
        Me.errPro.SetIconAlignment(Me.lblAppSpuGrpGcTab_1, CType(resources.GetObject("lblAppSpuGrpGcTab_1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lblAppSpuGrpGcTab_1, CType(resources.GetObject("lblAppSpuGrpGcTab_1.IconPadding"), Integer))
        Me.lblAppSpuGrpGcTab_1.Name = "lblAppSpuGrpGcTab_1"
        Me.HelpProvider1.SetShowHelp(Me.lblAppSpuGrpGcTab_1, CType(resources.GetObject("lblAppSpuGrpGcTab_1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lblAppSpuGrpGcTab_1, resources.GetString("lblAppSpuGrpGcTab_1.ToolTip"))
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.errPro.SetError(Me.GroupBox3, resources.GetString("GroupBox3.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox3, resources.GetString("GroupBox3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox3, CType(resources.GetObject("GroupBox3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox3, resources.GetString("GroupBox3.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox3, CType(resources.GetObject("GroupBox3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox3, CType(resources.GetObject("GroupBox3.IconPadding"), Integer))
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox3, resources.GetString("GroupBox3.ToolTip"))
        '
        'txtRgsDesGcTab_1
        '
        resources.ApplyResources(Me.txtRgsDesGcTab_1, "txtRgsDesGcTab_1")
        Me.txtRgsDesGcTab_1.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtRgsDesGcTab_1, resources.GetString("txtRgsDesGcTab_1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtRgsDesGcTab_1, resources.GetString("txtRgsDesGcTab_1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtRgsDesGcTab_1, CType(resources.GetObject("txtRgsDesGcTab_1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtRgsDesGcTab_1, resources.GetString("txtRgsDesGcTab_1.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtRgsDesGcTab_1, CType(resources.GetObject("txtRgsDesGcTab_1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtRgsDesGcTab_1, CType(resources.GetObject("txtRgsDesGcTab_1.IconPadding"), Integer))
        Me.txtRgsDesGcTab_1.Name = "txtRgsDesGcTab_1"
        Me.txtRgsDesGcTab_1.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtRgsDesGcTab_1, CType(resources.GetObject("txtRgsDesGcTab_1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtRgsDesGcTab_1, resources.GetString("txtRgsDesGcTab_1.ToolTip"))
        '
        'lblRgsDesGcTab_1
        '
        resources.ApplyResources(Me.lblRgsDesGcTab_1, "lblRgsDesGcTab_1")
        Me.errPro.SetError(Me.lblRgsDesGcTab_1, resources.GetString("lblRgsDesGcTab_1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblRgsDesGcTab_1, resources.GetString("lblRgsDesGcTab_1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblRgsDesGcTab_1, CType(resources.GetObject("lblRgsDesGcTab_1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblRgsDesGcTab_1, resources.GetString("lblRgsDesGcTab_1.HelpString"))
        Me.errPro.SetIconAlignment(Me.lblRgsDesGcTab_1, CType(resources.GetObject("lblRgsDesGcTab_1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lblRgsDesGcTab_1, CType(resources.GetObject("lblRgsDesGcTab_1.IconPadding"), Integer))
        Me.lblRgsDesGcTab_1.Name = "lblRgsDesGcTab_1"
        Me.HelpProvider1.SetShowHelp(Me.lblRgsDesGcTab_1, CType(resources.GetObject("lblRgsDesGcTab_1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lblRgsDesGcTab_1, resources.GetString("lblRgsDesGcTab_1.ToolTip"))
        '
        'txtRgsNameGcTab_1
        '
        resources.ApplyResources(Me.txtRgsNameGcTab_1, "txtRgsNameGcTab_1")
        Me.txtRgsNameGcTab_1.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtRgsNameGcTab_1, resources.GetString("txtRgsNameGcTab_1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtRgsNameGcTab_1, resources.GetString("txtRgsNameGcTab_1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtRgsNameGcTab_1, CType(resources.GetObject("txtRgsNameGcTab_1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtRgsNameGcTab_1, resources.GetString("txtRgsNameGcTab_1.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtRgsNameGcTab_1, CType(resources.GetObject("txtRgsNameGcTab_1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtRgsNameGcTab_1, CType(resources.GetObject("txtRgsNameGcTab_1.IconPadding"), Integer))
        Me.txtRgsNameGcTab_1.Name = "txtRgsNameGcTab_1"
        Me.txtRgsNameGcTab_1.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtRgsNameGcTab_1, CType(resources.GetObject("txtRgsNameGcTab_1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtRgsNameGcTab_1, resources.GetString("txtRgsNameGcTab_1.ToolTip"))
        '
        'lblRgsNameGcTab_1
        '
        resources.ApplyResources(Me.lblRgsNameGcTab_1, "lblRgsNameGcTab_1")
        Me.errPro.SetError(Me.lblRgsNameGcTab_1, resources.GetString("lblRgsNameGcTab_1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblRgsNameGcTab_1, resources.GetString("lblRgsNameGcTab_1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblRgsNameGcTab_1, CType(resources.GetObject("lblRgsNameGcTab_1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblRgsNameGcTab_1, resources.GetString("lblRgsNameGcTab_1.HelpString"))
        Me.errPro.SetIconAlignment(Me.lblRgsNameGcTab_1, CType(resources.GetObject("lblRgsNameGcTab_1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lblRgsNameGcTab_1, CType(resources.GetObject("lblRgsNameGcTab_1.IconPadding"), Integer))
        Me.lblRgsNameGcTab_1.Name = "lblRgsNameGcTab_1"
        Me.HelpProvider1.SetShowHelp(Me.lblRgsNameGcTab_1, CType(resources.GetObject("lblRgsNameGcTab_1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lblRgsNameGcTab_1, resources.GetString("lblRgsNameGcTab_1.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.errPro.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"), Integer))
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.btnCancelRgc)
        Me.GroupBox1.Controls.Add(Me.btnDelRgc)
        Me.GroupBox1.Controls.Add(Me.btnEditRgc)
        Me.GroupBox1.Controls.Add(Me.btnAddRgc)
        Me.GroupBox1.Controls.Add(Me.btnCopyRgc)
        Me.GroupBox1.Controls.Add(Me.btnSaveRgc)
        Me.errPro.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'btnCancelRgc
        '
        resources.ApplyResources(Me.btnCancelRgc, "btnCancelRgc")
        Me.errPro.SetError(Me.btnCancelRgc, resources.GetString("btnCancelRgc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancelRgc, resources.GetString("btnCancelRgc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancelRgc, CType(resources.GetObject("btnCancelRgc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancelRgc, resources.GetString("btnCancelRgc.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnCancelRgc, CType(resources.GetObject("btnCancelRgc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnCancelRgc, CType(resources.GetObject("btnCancelRgc.IconPadding"), Integer))
        Me.btnCancelRgc.Name = "btnCancelRgc"
        Me.HelpProvider1.SetShowHelp(Me.btnCancelRgc, CType(resources.GetObject("btnCancelRgc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCancelRgc, resources.GetString("btnCancelRgc.ToolTip"))
        '
        'btnDelRgc
        '
        resources.ApplyResources(Me.btnDelRgc, "btnDelRgc")
        Me.errPro.SetError(Me.btnDelRgc, resources.GetString("btnDelRgc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelRgc, resources.GetString("btnDelRgc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelRgc, CType(resources.GetObject("btnDelRgc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelRgc, resources.GetString("btnDelRgc.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnDelRgc, CType(resources.GetObject("btnDelRgc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnDelRgc, CType(resources.GetObject("btnDelRgc.IconPadding"), Integer))
        Me.btnDelRgc.Name = "btnDelRgc"
        Me.HelpProvider1.SetShowHelp(Me.btnDelRgc, CType(resources.GetObject("btnDelRgc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnDelRgc, resources.GetString("btnDelRgc.ToolTip"))
        '
        'btnEditRgc
        '
        resources.ApplyResources(Me.btnEditRgc, "btnEditRgc")
        Me.errPro.SetError(Me.btnEditRgc, resources.GetString("btnEditRgc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEditRgc, resources.GetString("btnEditRgc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEditRgc, CType(resources.GetObject("btnEditRgc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEditRgc, resources.GetString("btnEditRgc.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnEditRgc, CType(resources.GetObject("btnEditRgc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnEditRgc, CType(resources.GetObject("btnEditRgc.IconPadding"), Integer))
        Me.btnEditRgc.Name = "btnEditRgc"
        Me.HelpProvider1.SetShowHelp(Me.btnEditRgc, CType(resources.GetObject("btnEditRgc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEditRgc, resources.GetString("btnEditRgc.ToolTip"))
        '
        'btnAddRgc
        '
        resources.ApplyResources(Me.btnAddRgc, "btnAddRgc")
        Me.errPro.SetError(Me.btnAddRgc, resources.GetString("btnAddRgc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddRgc, resources.GetString("btnAddRgc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddRgc, CType(resources.GetObject("btnAddRgc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddRgc, resources.GetString("btnAddRgc.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnAddRgc, CType(resources.GetObject("btnAddRgc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnAddRgc, CType(resources.GetObject("btnAddRgc.IconPadding"), Integer))
        Me.btnAddRgc.Name = "btnAddRgc"
        Me.HelpProvider1.SetShowHelp(Me.btnAddRgc, CType(resources.GetObject("btnAddRgc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnAddRgc, resources.GetString("btnAddRgc.ToolTip"))
        '
        'btnCopyRgc
        '
        resources.ApplyResources(Me.btnCopyRgc, "btnCopyRgc")
        Me.btnCopyRgc.CausesValidation = False
        Me.errPro.SetError(Me.btnCopyRgc, resources.GetString("btnCopyRgc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCopyRgc, resources.GetString("btnCopyRgc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCopyRgc, CType(resources.GetObject("btnCopyRgc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCopyRgc, resources.GetString("btnCopyRgc.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnCopyRgc, CType(resources.GetObject("btnCopyRgc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnCopyRgc, CType(resources.GetObject("btnCopyRgc.IconPadding"), Integer))
        Me.btnCopyRgc.Name = "btnCopyRgc"
        Me.HelpProvider1.SetShowHelp(Me.btnCopyRgc, CType(resources.GetObject("btnCopyRgc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCopyRgc, resources.GetString("btnCopyRgc.ToolTip"))
        '
        'btnSaveRgc
        '
        resources.ApplyResources(Me.btnSaveRgc, "btnSaveRgc")
        Me.errPro.SetError(Me.btnSaveRgc, resources.GetString("btnSaveRgc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveRgc, resources.GetString("btnSaveRgc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveRgc, CType(resources.GetObject("btnSaveRgc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveRgc, resources.GetString("btnSaveRgc.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnSaveRgc, CType(resources.GetObject("btnSaveRgc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnSaveRgc, CType(resources.GetObject("btnSaveRgc.IconPadding"), Integer))
        Me.btnSaveRgc.Name = "btnSaveRgc"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveRgc, CType(resources.GetObject("btnSaveRgc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnSaveRgc, resources.GetString("btnSaveRgc.ToolTip"))
        '
        'PictureBox2
        '
        resources.ApplyResources(Me.PictureBox2, "PictureBox2")
        Me.errPro.SetError(Me.PictureBox2, resources.GetString("PictureBox2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.PictureBox2, resources.GetString("PictureBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.PictureBox2, CType(resources.GetObject("PictureBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.PictureBox2, resources.GetString("PictureBox2.HelpString"))
        Me.errPro.SetIconAlignment(Me.PictureBox2, CType(resources.GetObject("PictureBox2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.PictureBox2, CType(resources.GetObject("PictureBox2.IconPadding"), Integer))
        Me.PictureBox2.Name = "PictureBox2"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox2, CType(resources.GetObject("PictureBox2.ShowHelp"), Boolean))
        Me.PictureBox2.TabStop = False
        Me.tips.SetToolTip(Me.PictureBox2, resources.GetString("PictureBox2.ToolTip"))
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.errPro.SetError(Me.PictureBox1, resources.GetString("PictureBox1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.PictureBox1, resources.GetString("PictureBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.PictureBox1, CType(resources.GetObject("PictureBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.PictureBox1, resources.GetString("PictureBox1.HelpString"))
        Me.errPro.SetIconAlignment(Me.PictureBox1, CType(resources.GetObject("PictureBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.PictureBox1, CType(resources.GetObject("PictureBox1.IconPadding"), Integer))
        Me.PictureBox1.Name = "PictureBox1"
        Me.HelpProvider1.SetShowHelp(Me.PictureBox1, CType(resources.GetObject("PictureBox1.ShowHelp"), Boolean))
        Me.PictureBox1.TabStop = False
        Me.tips.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'txtGMulGcTab_1
        '
        resources.ApplyResources(Me.txtGMulGcTab_1, "txtGMulGcTab_1")
        Me.txtGMulGcTab_1.BackColor = System.Drawing.SystemColors.HighlightText
        Me.errPro.SetError(Me.txtGMulGcTab_1, resources.GetString("txtGMulGcTab_1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtGMulGcTab_1, resources.GetString("txtGMulGcTab_1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtGMulGcTab_1, CType(resources.GetObject("txtGMulGcTab_1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtGMulGcTab_1, resources.GetString("txtGMulGcTab_1.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtGMulGcTab_1, CType(resources.GetObject("txtGMulGcTab_1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtGMulGcTab_1, CType(resources.GetObject("txtGMulGcTab_1.IconPadding"), Integer))
        Me.txtGMulGcTab_1.Name = "txtGMulGcTab_1"
        Me.txtGMulGcTab_1.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtGMulGcTab_1, CType(resources.GetObject("txtGMulGcTab_1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtGMulGcTab_1, resources.GetString("txtGMulGcTab_1.ToolTip"))
        '
        'lblGroMulGcTab_1
        '
        resources.ApplyResources(Me.lblGroMulGcTab_1, "lblGroMulGcTab_1")
        Me.errPro.SetError(Me.lblGroMulGcTab_1, resources.GetString("lblGroMulGcTab_1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblGroMulGcTab_1, resources.GetString("lblGroMulGcTab_1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblGroMulGcTab_1, CType(resources.GetObject("lblGroMulGcTab_1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblGroMulGcTab_1, resources.GetString("lblGroMulGcTab_1.HelpString"))
        Me.errPro.SetIconAlignment(Me.lblGroMulGcTab_1, CType(resources.GetObject("lblGroMulGcTab_1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lblGroMulGcTab_1, CType(resources.GetObject("lblGroMulGcTab_1.IconPadding"), Integer))
        Me.lblGroMulGcTab_1.Name = "lblGroMulGcTab_1"
        Me.HelpProvider1.SetShowHelp(Me.lblGroMulGcTab_1, CType(resources.GetObject("lblGroMulGcTab_1.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lblGroMulGcTab_1, resources.GetString("lblGroMulGcTab_1.ToolTip"))
        '
        'tpSpuGS
        '
        resources.ApplyResources(Me.tpSpuGS, "tpSpuGS")
        Me.tpSpuGS.Controls.Add(Me.Label2)
        Me.tpSpuGS.Controls.Add(Me.lstSpuGa)
        Me.tpSpuGS.Controls.Add(Me.GroupBox2)
        Me.tpSpuGS.Controls.Add(Me.GroupBox4)
        Me.HelpProvider1.SetHelpKeyword(Me.tpSpuGS, resources.GetString("tpSpuGS.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tpSpuGS, CType(resources.GetObject("tpSpuGS.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tpSpuGS, resources.GetString("tpSpuGS.HelpString"))
        Me.tpSpuGS.Name = "tpSpuGS"
        Me.HelpProvider1.SetShowHelp(Me.tpSpuGS, CType(resources.GetObject("tpSpuGS.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.tpSpuGS, resources.GetString("tpSpuGS.ToolTip"))
        Me.tpSpuGS.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.errPro.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"), Integer))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'lstSpuGa
        '
        resources.ApplyResources(Me.lstSpuGa, "lstSpuGa")
        Me.errPro.SetError(Me.lstSpuGa, resources.GetString("lstSpuGa.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lstSpuGa, resources.GetString("lstSpuGa.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstSpuGa, CType(resources.GetObject("lstSpuGa.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstSpuGa, resources.GetString("lstSpuGa.HelpString"))
        Me.errPro.SetIconAlignment(Me.lstSpuGa, CType(resources.GetObject("lstSpuGa.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lstSpuGa, CType(resources.GetObject("lstSpuGa.IconPadding"), Integer))
        Me.lstSpuGa.Name = "lstSpuGa"
        Me.HelpProvider1.SetShowHelp(Me.lstSpuGa, CType(resources.GetObject("lstSpuGa.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lstSpuGa, resources.GetString("lstSpuGa.ToolTip"))
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.btnCancelSgs)
        Me.GroupBox2.Controls.Add(Me.btnDelSgs)
        Me.GroupBox2.Controls.Add(Me.btnEditSgs)
        Me.GroupBox2.Controls.Add(Me.btnAddSgs)
        Me.GroupBox2.Controls.Add(Me.btnCopySgs)
        Me.GroupBox2.Controls.Add(Me.btnSaveSgs)
        Me.errPro.SetError(Me.GroupBox2, resources.GetString("GroupBox2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox2, resources.GetString("GroupBox2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox2, CType(resources.GetObject("GroupBox2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox2, resources.GetString("GroupBox2.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox2, CType(resources.GetObject("GroupBox2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox2, CType(resources.GetObject("GroupBox2.IconPadding"), Integer))
        Me.GroupBox2.Name = "GroupBox2"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox2, CType(resources.GetObject("GroupBox2.ShowHelp"), Boolean))
        Me.GroupBox2.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox2, resources.GetString("GroupBox2.ToolTip"))
        '
        'btnCancelSgs
        '
        resources.ApplyResources(Me.btnCancelSgs, "btnCancelSgs")
        Me.errPro.SetError(Me.btnCancelSgs, resources.GetString("btnCancelSgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancelSgs, resources.GetString("btnCancelSgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancelSgs, CType(resources.GetObject("btnCancelSgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancelSgs, resources.GetString("btnCancelSgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnCancelSgs, CType(resources.GetObject("btnCancelSgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnCancelSgs, CType(resources.GetObject("btnCancelSgs.IconPadding"), Integer))
        Me.btnCancelSgs.Name = "btnCancelSgs"
        Me.HelpProvider1.SetShowHelp(Me.btnCancelSgs, CType(resources.GetObject("btnCancelSgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCancelSgs, resources.GetString("btnCancelSgs.ToolTip"))
        '
        'btnDelSgs
        '
        resources.ApplyResources(Me.btnDelSgs, "btnDelSgs")
        Me.errPro.SetError(Me.btnDelSgs, resources.GetString("btnDelSgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelSgs, resources.GetString("btnDelSgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelSgs, CType(resources.GetObject("btnDelSgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelSgs, resources.GetString("btnDelSgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnDelSgs, CType(resources.GetObject("btnDelSgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnDelSgs, CType(resources.GetObject("btnDelSgs.IconPadding"), Integer))
        Me.btnDelSgs.Name = "btnDelSgs"
        Me.HelpProvider1.SetShowHelp(Me.btnDelSgs, CType(resources.GetObject("btnDelSgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnDelSgs, resources.GetString("btnDelSgs.ToolTip"))
        '
        'btnEditSgs
        '
        resources.ApplyResources(Me.btnEditSgs, "btnEditSgs")
        Me.errPro.SetError(Me.btnEditSgs, resources.GetString("btnEditSgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnEditSgs, resources.GetString("btnEditSgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEditSgs, CType(resources.GetObject("btnEditSgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEditSgs, resources.GetString("btnEditSgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnEditSgs, CType(resources.GetObject("btnEditSgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnEditSgs, CType(resources.GetObject("btnEditSgs.IconPadding"), Integer))
        Me.btnEditSgs.Name = "btnEditSgs"
        Me.HelpProvider1.SetShowHelp(Me.btnEditSgs, CType(resources.GetObject("btnEditSgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnEditSgs, resources.GetString("btnEditSgs.ToolTip"))
        '
        'btnAddSgs
        '
        resources.ApplyResources(Me.btnAddSgs, "btnAddSgs")
        Me.errPro.SetError(Me.btnAddSgs, resources.GetString("btnAddSgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddSgs, resources.GetString("btnAddSgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddSgs, CType(resources.GetObject("btnAddSgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddSgs, resources.GetString("btnAddSgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnAddSgs, CType(resources.GetObject("btnAddSgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnAddSgs, CType(resources.GetObject("btnAddSgs.IconPadding"), Integer))
        Me.btnAddSgs.Name = "btnAddSgs"
        Me.HelpProvider1.SetShowHelp(Me.btnAddSgs, CType(resources.GetObject("btnAddSgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnAddSgs, resources.GetString("btnAddSgs.ToolTip"))
        '
        'btnCopySgs
        '
        resources.ApplyResources(Me.btnCopySgs, "btnCopySgs")
        Me.btnCopySgs.CausesValidation = False
        Me.errPro.SetError(Me.btnCopySgs, resources.GetString("btnCopySgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnCopySgs, resources.GetString("btnCopySgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCopySgs, CType(resources.GetObject("btnCopySgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCopySgs, resources.GetString("btnCopySgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnCopySgs, CType(resources.GetObject("btnCopySgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnCopySgs, CType(resources.GetObject("btnCopySgs.IconPadding"), Integer))
        Me.btnCopySgs.Name = "btnCopySgs"
        Me.HelpProvider1.SetShowHelp(Me.btnCopySgs, CType(resources.GetObject("btnCopySgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnCopySgs, resources.GetString("btnCopySgs.ToolTip"))
        '
        'btnSaveSgs
        '
        resources.ApplyResources(Me.btnSaveSgs, "btnSaveSgs")
        Me.errPro.SetError(Me.btnSaveSgs, resources.GetString("btnSaveSgs.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnSaveSgs, resources.GetString("btnSaveSgs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSaveSgs, CType(resources.GetObject("btnSaveSgs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSaveSgs, resources.GetString("btnSaveSgs.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnSaveSgs, CType(resources.GetObject("btnSaveSgs.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnSaveSgs, CType(resources.GetObject("btnSaveSgs.IconPadding"), Integer))
        Me.btnSaveSgs.Name = "btnSaveSgs"
        Me.HelpProvider1.SetShowHelp(Me.btnSaveSgs, CType(resources.GetObject("btnSaveSgs.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnSaveSgs, resources.GetString("btnSaveSgs.ToolTip"))
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.btnAssignGc)
        Me.GroupBox4.Controls.Add(Me.Label34)
        Me.GroupBox4.Controls.Add(Me.lblDesSpuGrpGcTab_2)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.txtSpuGcNameGcTab_2)
        Me.GroupBox4.Controls.Add(Me.txtSpuGsDesGcTab_2)
        Me.GroupBox4.Controls.Add(Me.cbSpuGrpGcTab_2)
        Me.GroupBox4.Controls.Add(Me.dgGcTab_2)
        Me.errPro.SetError(Me.GroupBox4, resources.GetString("GroupBox4.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox4, resources.GetString("GroupBox4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox4, CType(resources.GetObject("GroupBox4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox4, resources.GetString("GroupBox4.HelpString"))
        Me.errPro.SetIconAlignment(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.GroupBox4, CType(resources.GetObject("GroupBox4.IconPadding"), Integer))
        Me.GroupBox4.Name = "GroupBox4"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox4, CType(resources.GetObject("GroupBox4.ShowHelp"), Boolean))
        Me.GroupBox4.TabStop = False
        Me.tips.SetToolTip(Me.GroupBox4, resources.GetString("GroupBox4.ToolTip"))
        '
        'btnAssignGc
        '
        resources.ApplyResources(Me.btnAssignGc, "btnAssignGc")
        Me.errPro.SetError(Me.btnAssignGc, resources.GetString("btnAssignGc.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.btnAssignGc, resources.GetString("btnAssignGc.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAssignGc, CType(resources.GetObject("btnAssignGc.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAssignGc, resources.GetString("btnAssignGc.HelpString"))
        Me.errPro.SetIconAlignment(Me.btnAssignGc, CType(resources.GetObject("btnAssignGc.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.btnAssignGc, CType(resources.GetObject("btnAssignGc.IconPadding"), Integer))
        Me.btnAssignGc.Name = "btnAssignGc"
        Me.HelpProvider1.SetShowHelp(Me.btnAssignGc, CType(resources.GetObject("btnAssignGc.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.btnAssignGc, resources.GetString("btnAssignGc.ToolTip"))
        '
        'Label34
        '
        resources.ApplyResources(Me.Label34, "Label34")
        Me.errPro.SetError(Me.Label34, resources.GetString("Label34.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label34, resources.GetString("Label34.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label34, CType(resources.GetObject("Label34.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label34, resources.GetString("Label34.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label34, CType(resources.GetObject("Label34.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label34, CType(resources.GetObject("Label34.IconPadding"), Integer))
        Me.Label34.Name = "Label34"
        Me.HelpProvider1.SetShowHelp(Me.Label34, CType(resources.GetObject("Label34.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label34, resources.GetString("Label34.ToolTip"))
        '
        'lblDesSpuGrpGcTab_2
        '
        resources.ApplyResources(Me.lblDesSpuGrpGcTab_2, "lblDesSpuGrpGcTab_2")
        Me.errPro.SetError(Me.lblDesSpuGrpGcTab_2, resources.GetString("lblDesSpuGrpGcTab_2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.lblDesSpuGrpGcTab_2, resources.GetString("lblDesSpuGrpGcTab_2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblDesSpuGrpGcTab_2, CType(resources.GetObject("lblDesSpuGrpGcTab_2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblDesSpuGrpGcTab_2, resources.GetString("lblDesSpuGrpGcTab_2.HelpString"))
        Me.errPro.SetIconAlignment(Me.lblDesSpuGrpGcTab_2, CType(resources.GetObject("lblDesSpuGrpGcTab_2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.lblDesSpuGrpGcTab_2, CType(resources.GetObject("lblDesSpuGrpGcTab_2.IconPadding"), Integer))
        Me.lblDesSpuGrpGcTab_2.Name = "lblDesSpuGrpGcTab_2"
        Me.HelpProvider1.SetShowHelp(Me.lblDesSpuGrpGcTab_2, CType(resources.GetObject("lblDesSpuGrpGcTab_2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.lblDesSpuGrpGcTab_2, resources.GetString("lblDesSpuGrpGcTab_2.ToolTip"))
        '
        'Label32
        '
        resources.ApplyResources(Me.Label32, "Label32")
        Me.errPro.SetError(Me.Label32, resources.GetString("Label32.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label32, resources.GetString("Label32.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label32, CType(resources.GetObject("Label32.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label32, resources.GetString("Label32.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label32, CType(resources.GetObject("Label32.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label32, CType(resources.GetObject("Label32.IconPadding"), Integer))
        Me.Label32.Name = "Label32"
        Me.HelpProvider1.SetShowHelp(Me.Label32, CType(resources.GetObject("Label32.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label32, resources.GetString("Label32.ToolTip"))
        '
        'txtSpuGcNameGcTab_2
        '
        resources.ApplyResources(Me.txtSpuGcNameGcTab_2, "txtSpuGcNameGcTab_2")
        Me.txtSpuGcNameGcTab_2.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtSpuGcNameGcTab_2, resources.GetString("txtSpuGcNameGcTab_2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtSpuGcNameGcTab_2, resources.GetString("txtSpuGcNameGcTab_2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtSpuGcNameGcTab_2, CType(resources.GetObject("txtSpuGcNameGcTab_2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtSpuGcNameGcTab_2, resources.GetString("txtSpuGcNameGcTab_2.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtSpuGcNameGcTab_2, CType(resources.GetObject("txtSpuGcNameGcTab_2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtSpuGcNameGcTab_2, CType(resources.GetObject("txtSpuGcNameGcTab_2.IconPadding"), Integer))
        Me.txtSpuGcNameGcTab_2.Name = "txtSpuGcNameGcTab_2"
        Me.txtSpuGcNameGcTab_2.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtSpuGcNameGcTab_2, CType(resources.GetObject("txtSpuGcNameGcTab_2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtSpuGcNameGcTab_2, resources.GetString("txtSpuGcNameGcTab_2.ToolTip"))
        '
        'txtSpuGsDesGcTab_2
        '
        resources.ApplyResources(Me.txtSpuGsDesGcTab_2, "txtSpuGsDesGcTab_2")
        Me.txtSpuGsDesGcTab_2.BackColor = System.Drawing.SystemColors.Window
        Me.errPro.SetError(Me.txtSpuGsDesGcTab_2, resources.GetString("txtSpuGsDesGcTab_2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.txtSpuGsDesGcTab_2, resources.GetString("txtSpuGsDesGcTab_2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtSpuGsDesGcTab_2, CType(resources.GetObject("txtSpuGsDesGcTab_2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtSpuGsDesGcTab_2, resources.GetString("txtSpuGsDesGcTab_2.HelpString"))
        Me.errPro.SetIconAlignment(Me.txtSpuGsDesGcTab_2, CType(resources.GetObject("txtSpuGsDesGcTab_2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.txtSpuGsDesGcTab_2, CType(resources.GetObject("txtSpuGsDesGcTab_2.IconPadding"), Integer))
        Me.txtSpuGsDesGcTab_2.Name = "txtSpuGsDesGcTab_2"
        Me.txtSpuGsDesGcTab_2.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtSpuGsDesGcTab_2, CType(resources.GetObject("txtSpuGsDesGcTab_2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.txtSpuGsDesGcTab_2, resources.GetString("txtSpuGsDesGcTab_2.ToolTip"))
        '
        'cbSpuGrpGcTab_2
        '
        resources.ApplyResources(Me.cbSpuGrpGcTab_2, "cbSpuGrpGcTab_2")
        Me.cbSpuGrpGcTab_2.BackColor = System.Drawing.SystemColors.Window
        Me.cbSpuGrpGcTab_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.errPro.SetError(Me.cbSpuGrpGcTab_2, resources.GetString("cbSpuGrpGcTab_2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.cbSpuGrpGcTab_2, resources.GetString("cbSpuGrpGcTab_2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSpuGrpGcTab_2, CType(resources.GetObject("cbSpuGrpGcTab_2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSpuGrpGcTab_2, resources.GetString("cbSpuGrpGcTab_2.HelpString"))
        Me.errPro.SetIconAlignment(Me.cbSpuGrpGcTab_2, CType(resources.GetObject("cbSpuGrpGcTab_2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.cbSpuGrpGcTab_2, CType(resources.GetObject("cbSpuGrpGcTab_2.IconPadding"), Integer))
        Me.cbSpuGrpGcTab_2.Name = "cbSpuGrpGcTab_2"
        Me.HelpProvider1.SetShowHelp(Me.cbSpuGrpGcTab_2, CType(resources.GetObject("cbSpuGrpGcTab_2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.cbSpuGrpGcTab_2, resources.GetString("cbSpuGrpGcTab_2.ToolTip"))
        '
        'dgGcTab_2
        '
        resources.ApplyResources(Me.dgGcTab_2, "dgGcTab_2")
        Me.dgGcTab_2.AllowSorting = False
        Me.dgGcTab_2.CaptionBackColor = System.Drawing.SystemColors.Control
        Me.dgGcTab_2.CaptionForeColor = System.Drawing.SystemColors.MenuText
        Me.dgGcTab_2.DataMember = ""
        Me.errPro.SetError(Me.dgGcTab_2, resources.GetString("dgGcTab_2.Error"))
        Me.dgGcTab_2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.dgGcTab_2, resources.GetString("dgGcTab_2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.dgGcTab_2, CType(resources.GetObject("dgGcTab_2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.dgGcTab_2, resources.GetString("dgGcTab_2.HelpString"))
        Me.errPro.SetIconAlignment(Me.dgGcTab_2, CType(resources.GetObject("dgGcTab_2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.dgGcTab_2, CType(resources.GetObject("dgGcTab_2.IconPadding"), Integer))
        Me.dgGcTab_2.Name = "dgGcTab_2"
        Me.dgGcTab_2.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.dgGcTab_2, CType(resources.GetObject("dgGcTab_2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.dgGcTab_2, resources.GetString("dgGcTab_2.ToolTip"))
        '
        'Splitter1
        '
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.errPro.SetError(Me.Splitter1, resources.GetString("Splitter1.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Splitter1, resources.GetString("Splitter1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Splitter1, CType(resources.GetObject("Splitter1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Splitter1, resources.GetString("Splitter1.HelpString"))
        Me.errPro.SetIconAlignment(Me.Splitter1, CType(resources.GetObject("Splitter1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Splitter1, CType(resources.GetObject("Splitter1.IconPadding"), Integer))
        Me.Splitter1.Name = "Splitter1"
        Me.HelpProvider1.SetShowHelp(Me.Splitter1, CType(resources.GetObject("Splitter1.ShowHelp"), Boolean))
        Me.Splitter1.TabStop = False
        Me.tips.SetToolTip(Me.Splitter1, resources.GetString("Splitter1.ToolTip"))
        '
        'ContainerControl2
        '
        resources.ApplyResources(Me.ContainerControl2, "ContainerControl2")
        Me.ContainerControl2.Controls.Add(Me.trvGrowth)
        Me.ContainerControl2.Controls.Add(Me.Label33)
        Me.errPro.SetError(Me.ContainerControl2, resources.GetString("ContainerControl2.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.ContainerControl2, resources.GetString("ContainerControl2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.ContainerControl2, resources.GetString("ContainerControl2.HelpString"))
        Me.errPro.SetIconAlignment(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.IconPadding"), Integer))
        Me.ContainerControl2.Name = "ContainerControl2"
        Me.HelpProvider1.SetShowHelp(Me.ContainerControl2, CType(resources.GetObject("ContainerControl2.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.ContainerControl2, resources.GetString("ContainerControl2.ToolTip"))
        '
        'trvGrowth
        '
        resources.ApplyResources(Me.trvGrowth, "trvGrowth")
        Me.trvGrowth.ContextMenu = Me.conMenu
        Me.errPro.SetError(Me.trvGrowth, resources.GetString("trvGrowth.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.trvGrowth, resources.GetString("trvGrowth.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.trvGrowth, CType(resources.GetObject("trvGrowth.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.trvGrowth, resources.GetString("trvGrowth.HelpString"))
        Me.trvGrowth.HideSelection = False
        Me.errPro.SetIconAlignment(Me.trvGrowth, CType(resources.GetObject("trvGrowth.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.trvGrowth, CType(resources.GetObject("trvGrowth.IconPadding"), Integer))
        Me.trvGrowth.ItemHeight = 16
        Me.trvGrowth.Name = "trvGrowth"
        Me.HelpProvider1.SetShowHelp(Me.trvGrowth, CType(resources.GetObject("trvGrowth.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.trvGrowth, resources.GetString("trvGrowth.ToolTip"))
        '
        'conMenu
        '
        Me.conMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2})
        resources.ApplyResources(Me.conMenu, "conMenu")
        '
        'MenuItem1
        '
        resources.ApplyResources(Me.MenuItem1, "MenuItem1")
        Me.MenuItem1.Index = 0
        '
        'MenuItem2
        '
        resources.ApplyResources(Me.MenuItem2, "MenuItem2")
        Me.MenuItem2.Index = 1
        '
        'Label33
        '
        resources.ApplyResources(Me.Label33, "Label33")
        Me.errPro.SetError(Me.Label33, resources.GetString("Label33.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me.Label33, resources.GetString("Label33.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label33, CType(resources.GetObject("Label33.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label33, resources.GetString("Label33.HelpString"))
        Me.errPro.SetIconAlignment(Me.Label33, CType(resources.GetObject("Label33.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me.Label33, CType(resources.GetObject("Label33.IconPadding"), Integer))
        Me.Label33.Name = "Label33"
        Me.HelpProvider1.SetShowHelp(Me.Label33, CType(resources.GetObject("Label33.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me.Label33, resources.GetString("Label33.ToolTip"))
        '
        'errPro
        '
        Me.errPro.ContainerControl = Me
        resources.ApplyResources(Me.errPro, "errPro")
        '
        'tips
        '
        Me.tips.ShowAlways = True
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'FrmGCAssumptionComposer
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.ContainerControl1)
        Me.errPro.SetError(Me, resources.GetString("$this.Error"))
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.errPro.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.errPro.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "FrmGCAssumptionComposer"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.ContainerControl1.ResumeLayout(False)
        Me.tbCtlGrowthScenario.ResumeLayout(False)
        Me.tpRGS.ResumeLayout(False)
        Me.tpRGS.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tpSpuGS.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.dgGcTab_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContainerControl2.ResumeLayout(False)
        CType(Me.errPro, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
