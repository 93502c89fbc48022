Partial Class frmProjectManager
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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

    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainer2 As System.Windows.Forms.SplitContainer
    Friend WithEvents pnlProjects As System.Windows.Forms.Panel
    Friend WithEvents lstConnecteds As System.Windows.Forms.ListBox
    Friend WithEvents lstDisconnecteds As System.Windows.Forms.ListBox
    Friend WithEvents btnBrowseProjRoot As System.Windows.Forms.Button
    Friend WithEvents grbProjRoot As System.Windows.Forms.GroupBox
    Friend WithEvents txtArchiveIndexPathnName As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseArchiveIndexPathnName As System.Windows.Forms.Button
    Friend WithEvents lstInvalids As System.Windows.Forms.ListBox
    Friend WithEvents cmbProjPath As System.Windows.Forms.ComboBox
    Friend WithEvents imlContextMenuIcons As System.Windows.Forms.ImageList
    Friend WithEvents grbInvalids As System.Windows.Forms.GroupBox
    Friend WithEvents llblAdvanceViewToggle As System.Windows.Forms.LinkLabel
    Friend WithEvents pBar As System.Windows.Forms.ProgressBar
    Friend WithEvents grbPBar As System.Windows.Forms.GroupBox
    Friend WithEvents grbConnecteds As System.Windows.Forms.GroupBox
    Friend WithEvents grbAI As System.Windows.Forms.GroupBox
    Friend WithEvents pnlCommandButtons As System.Windows.Forms.Panel
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnOpen As System.Windows.Forms.Button
    Friend WithEvents btnConnect As System.Windows.Forms.Button
    Friend WithEvents btnDisconnect As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents btnMove As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Private WithEvents MenuBar1 As TD.SandBar.MenuBar
    Friend WithEvents ContextMenuBarItem1 As TD.SandBar.ContextMenuBarItem
    Friend WithEvents cmuNew As TD.SandBar.MenuButtonItem
    Friend WithEvents cmuOpen As TD.SandBar.MenuButtonItem
    Friend WithEvents cmuRename As TD.SandBar.MenuButtonItem
    Friend WithEvents cmuRelocate As TD.SandBar.MenuButtonItem
    Friend WithEvents cmuCopyTo As TD.SandBar.MenuButtonItem
    Friend WithEvents cmuDelete As TD.SandBar.MenuButtonItem
    Friend WithEvents cmuConnect As TD.SandBar.MenuButtonItem
    Friend WithEvents cmuDisconnect As TD.SandBar.MenuButtonItem
    Friend WithEvents cmuProjectInfo As TD.SandBar.MenuButtonItem
    Friend WithEvents tt As System.Windows.Forms.ToolTip
    Friend WithEvents grbDisconnecteds As System.Windows.Forms.GroupBox

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProjectManager))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.grbProjRoot = New System.Windows.Forms.GroupBox()
        Me.cmbProjPath = New System.Windows.Forms.ComboBox()
        Me.btnBrowseProjRoot = New System.Windows.Forms.Button()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.grbDisconnecteds = New System.Windows.Forms.GroupBox()
        Me.lstDisconnecteds = New System.Windows.Forms.ListBox()
        Me.grbPBar = New System.Windows.Forms.GroupBox()
        Me.pBar = New System.Windows.Forms.ProgressBar()
        Me.pnlProjects = New System.Windows.Forms.Panel()
        Me.grbInvalids = New System.Windows.Forms.GroupBox()
        Me.lstInvalids = New System.Windows.Forms.ListBox()
        Me.grbConnecteds = New System.Windows.Forms.GroupBox()
        Me.lstConnecteds = New System.Windows.Forms.ListBox()
        Me.grbAI = New System.Windows.Forms.GroupBox()
        Me.txtArchiveIndexPathnName = New System.Windows.Forms.TextBox()
        Me.btnBrowseArchiveIndexPathnName = New System.Windows.Forms.Button()
        Me.imlContextMenuIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.llblAdvanceViewToggle = New System.Windows.Forms.LinkLabel()
        Me.pnlCommandButtons = New System.Windows.Forms.Panel()
        Me.btnDisconnect = New System.Windows.Forms.Button()
        Me.btnConnect = New System.Windows.Forms.Button()
        Me.btnRename = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.btnOpen = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.btnMove = New System.Windows.Forms.Button()
        Me.MenuBar1 = New TD.SandBar.MenuBar()
        Me.ContextMenuBarItem1 = New TD.SandBar.ContextMenuBarItem()
        Me.cmuNew = New TD.SandBar.MenuButtonItem()
        Me.cmuOpen = New TD.SandBar.MenuButtonItem()
        Me.cmuRename = New TD.SandBar.MenuButtonItem()
        Me.cmuRelocate = New TD.SandBar.MenuButtonItem()
        Me.cmuCopyTo = New TD.SandBar.MenuButtonItem()
        Me.cmuDelete = New TD.SandBar.MenuButtonItem()
        Me.cmuConnect = New TD.SandBar.MenuButtonItem()
        Me.cmuDisconnect = New TD.SandBar.MenuButtonItem()
        Me.cmuProjectInfo = New TD.SandBar.MenuButtonItem()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.grbProjRoot.SuspendLayout()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.grbDisconnecteds.SuspendLayout()
        Me.grbPBar.SuspendLayout()
        Me.pnlProjects.SuspendLayout()
        Me.grbInvalids.SuspendLayout()
        Me.grbConnecteds.SuspendLayout()
        Me.grbAI.SuspendLayout()
        Me.pnlCommandButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        resources.ApplyResources(Me.SplitContainer1, "SplitContainer1")
        Me.HelpProvider1.SetHelpKeyword(Me.SplitContainer1, resources.GetString("SplitContainer1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SplitContainer1, resources.GetString("SplitContainer1.HelpString"))
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        resources.ApplyResources(Me.SplitContainer1.Panel1, "SplitContainer1.Panel1")
        Me.SplitContainer1.Panel1.Controls.Add(Me.grbProjRoot)
        Me.HelpProvider1.SetHelpKeyword(Me.SplitContainer1.Panel1, resources.GetString("SplitContainer1.Panel1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SplitContainer1.Panel1, resources.GetString("SplitContainer1.Panel1.HelpString"))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel1, CType(resources.GetObject("SplitContainer1.Panel1.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.SplitContainer1.Panel1, resources.GetString("SplitContainer1.Panel1.ToolTip"))
        '
        'SplitContainer1.Panel2
        '
        resources.ApplyResources(Me.SplitContainer1.Panel2, "SplitContainer1.Panel2")
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.HelpProvider1.SetHelpKeyword(Me.SplitContainer1.Panel2, resources.GetString("SplitContainer1.Panel2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SplitContainer1.Panel2, resources.GetString("SplitContainer1.Panel2.HelpString"))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1.Panel2, CType(resources.GetObject("SplitContainer1.Panel2.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.SplitContainer1.Panel2, resources.GetString("SplitContainer1.Panel2.ToolTip"))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer1, CType(resources.GetObject("SplitContainer1.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.SplitContainer1, resources.GetString("SplitContainer1.ToolTip"))
        '
        'grbProjRoot
        '
        resources.ApplyResources(Me.grbProjRoot, "grbProjRoot")
        Me.grbProjRoot.Controls.Add(Me.cmbProjPath)
        Me.grbProjRoot.Controls.Add(Me.btnBrowseProjRoot)
        Me.HelpProvider1.SetHelpKeyword(Me.grbProjRoot, resources.GetString("grbProjRoot.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grbProjRoot, CType(resources.GetObject("grbProjRoot.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grbProjRoot, resources.GetString("grbProjRoot.HelpString"))
        Me.grbProjRoot.Name = "grbProjRoot"
        Me.HelpProvider1.SetShowHelp(Me.grbProjRoot, CType(resources.GetObject("grbProjRoot.ShowHelp"), Boolean))
        Me.grbProjRoot.TabStop = False
        Me.tt.SetToolTip(Me.grbProjRoot, resources.GetString("grbProjRoot.ToolTip"))
        '
        'cmbProjPath
        '
        resources.ApplyResources(Me.cmbProjPath, "cmbProjPath")
        Me.HelpProvider1.SetHelpKeyword(Me.cmbProjPath, resources.GetString("cmbProjPath.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cmbProjPath, CType(resources.GetObject("cmbProjPath.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cmbProjPath, resources.GetString("cmbProjPath.HelpString"))
        Me.cmbProjPath.Name = "cmbProjPath"
        Me.HelpProvider1.SetShowHelp(Me.cmbProjPath, CType(resources.GetObject("cmbProjPath.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.cmbProjPath, resources.GetString("cmbProjPath.ToolTip"))
        '
        'btnBrowseProjRoot
        '
        resources.ApplyResources(Me.btnBrowseProjRoot, "btnBrowseProjRoot")
        Me.HelpProvider1.SetHelpKeyword(Me.btnBrowseProjRoot, resources.GetString("btnBrowseProjRoot.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnBrowseProjRoot, CType(resources.GetObject("btnBrowseProjRoot.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnBrowseProjRoot, resources.GetString("btnBrowseProjRoot.HelpString"))
        Me.btnBrowseProjRoot.Name = "btnBrowseProjRoot"
        Me.HelpProvider1.SetShowHelp(Me.btnBrowseProjRoot, CType(resources.GetObject("btnBrowseProjRoot.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.btnBrowseProjRoot, resources.GetString("btnBrowseProjRoot.ToolTip"))
        '
        'SplitContainer2
        '
        resources.ApplyResources(Me.SplitContainer2, "SplitContainer2")
        Me.HelpProvider1.SetHelpKeyword(Me.SplitContainer2, resources.GetString("SplitContainer2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SplitContainer2, CType(resources.GetObject("SplitContainer2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SplitContainer2, resources.GetString("SplitContainer2.HelpString"))
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        resources.ApplyResources(Me.SplitContainer2.Panel1, "SplitContainer2.Panel1")
        Me.SplitContainer2.Panel1.Controls.Add(Me.grbDisconnecteds)
        Me.HelpProvider1.SetHelpKeyword(Me.SplitContainer2.Panel1, resources.GetString("SplitContainer2.Panel1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SplitContainer2.Panel1, CType(resources.GetObject("SplitContainer2.Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SplitContainer2.Panel1, resources.GetString("SplitContainer2.Panel1.HelpString"))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer2.Panel1, CType(resources.GetObject("SplitContainer2.Panel1.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.SplitContainer2.Panel1, resources.GetString("SplitContainer2.Panel1.ToolTip"))
        '
        'SplitContainer2.Panel2
        '
        resources.ApplyResources(Me.SplitContainer2.Panel2, "SplitContainer2.Panel2")
        Me.SplitContainer2.Panel2.Controls.Add(Me.grbPBar)
        Me.HelpProvider1.SetHelpKeyword(Me.SplitContainer2.Panel2, resources.GetString("SplitContainer2.Panel2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.SplitContainer2.Panel2, CType(resources.GetObject("SplitContainer2.Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.SplitContainer2.Panel2, resources.GetString("SplitContainer2.Panel2.HelpString"))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer2.Panel2, CType(resources.GetObject("SplitContainer2.Panel2.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.SplitContainer2.Panel2, resources.GetString("SplitContainer2.Panel2.ToolTip"))
        Me.HelpProvider1.SetShowHelp(Me.SplitContainer2, CType(resources.GetObject("SplitContainer2.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.SplitContainer2, resources.GetString("SplitContainer2.ToolTip"))
        '
        'grbDisconnecteds
        '
        resources.ApplyResources(Me.grbDisconnecteds, "grbDisconnecteds")
        Me.grbDisconnecteds.Controls.Add(Me.lstDisconnecteds)
        Me.HelpProvider1.SetHelpKeyword(Me.grbDisconnecteds, resources.GetString("grbDisconnecteds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grbDisconnecteds, CType(resources.GetObject("grbDisconnecteds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grbDisconnecteds, resources.GetString("grbDisconnecteds.HelpString"))
        Me.grbDisconnecteds.Name = "grbDisconnecteds"
        Me.HelpProvider1.SetShowHelp(Me.grbDisconnecteds, CType(resources.GetObject("grbDisconnecteds.ShowHelp"), Boolean))
        Me.grbDisconnecteds.TabStop = False
        Me.tt.SetToolTip(Me.grbDisconnecteds, resources.GetString("grbDisconnecteds.ToolTip"))
        '
        'lstDisconnecteds
        '
        resources.ApplyResources(Me.lstDisconnecteds, "lstDisconnecteds")
        Me.lstDisconnecteds.BackColor = System.Drawing.SystemColors.Window
        Me.HelpProvider1.SetHelpKeyword(Me.lstDisconnecteds, resources.GetString("lstDisconnecteds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstDisconnecteds, CType(resources.GetObject("lstDisconnecteds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstDisconnecteds, resources.GetString("lstDisconnecteds.HelpString"))
        Me.lstDisconnecteds.Name = "lstDisconnecteds"
        Me.MenuBar1.SetSandBarMenu(Me.lstDisconnecteds, Me.ContextMenuBarItem1)
        Me.lstDisconnecteds.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.lstDisconnecteds, CType(resources.GetObject("lstDisconnecteds.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.lstDisconnecteds, resources.GetString("lstDisconnecteds.ToolTip"))
        '
        'grbPBar
        '
        resources.ApplyResources(Me.grbPBar, "grbPBar")
        Me.grbPBar.Controls.Add(Me.pBar)
        Me.HelpProvider1.SetHelpKeyword(Me.grbPBar, resources.GetString("grbPBar.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grbPBar, CType(resources.GetObject("grbPBar.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grbPBar, resources.GetString("grbPBar.HelpString"))
        Me.grbPBar.Name = "grbPBar"
        Me.HelpProvider1.SetShowHelp(Me.grbPBar, CType(resources.GetObject("grbPBar.ShowHelp"), Boolean))
        Me.grbPBar.TabStop = False
        Me.tt.SetToolTip(Me.grbPBar, resources.GetString("grbPBar.ToolTip"))
        '
        'pBar
        '
        resources.ApplyResources(Me.pBar, "pBar")
        Me.HelpProvider1.SetHelpKeyword(Me.pBar, resources.GetString("pBar.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.pBar, CType(resources.GetObject("pBar.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.pBar, resources.GetString("pBar.HelpString"))
        Me.pBar.Name = "pBar"
        Me.HelpProvider1.SetShowHelp(Me.pBar, CType(resources.GetObject("pBar.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.pBar, resources.GetString("pBar.ToolTip"))
        '
        'pnlProjects
        '
        resources.ApplyResources(Me.pnlProjects, "pnlProjects")
        Me.pnlProjects.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlProjects.Controls.Add(Me.SplitContainer1)
        Me.HelpProvider1.SetHelpKeyword(Me.pnlProjects, resources.GetString("pnlProjects.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.pnlProjects, CType(resources.GetObject("pnlProjects.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.pnlProjects, resources.GetString("pnlProjects.HelpString"))
        Me.pnlProjects.Name = "pnlProjects"
        Me.HelpProvider1.SetShowHelp(Me.pnlProjects, CType(resources.GetObject("pnlProjects.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.pnlProjects, resources.GetString("pnlProjects.ToolTip"))
        '
        'grbInvalids
        '
        resources.ApplyResources(Me.grbInvalids, "grbInvalids")
        Me.grbInvalids.Controls.Add(Me.lstInvalids)
        Me.HelpProvider1.SetHelpKeyword(Me.grbInvalids, resources.GetString("grbInvalids.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grbInvalids, CType(resources.GetObject("grbInvalids.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grbInvalids, resources.GetString("grbInvalids.HelpString"))
        Me.grbInvalids.Name = "grbInvalids"
        Me.HelpProvider1.SetShowHelp(Me.grbInvalids, CType(resources.GetObject("grbInvalids.ShowHelp"), Boolean))
        Me.grbInvalids.TabStop = False
        Me.tt.SetToolTip(Me.grbInvalids, resources.GetString("grbInvalids.ToolTip"))
        '
        'lstInvalids
        '
        resources.ApplyResources(Me.lstInvalids, "lstInvalids")
        Me.lstInvalids.BackColor = System.Drawing.SystemColors.Window
        Me.lstInvalids.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HelpProvider1.SetHelpKeyword(Me.lstInvalids, resources.GetString("lstInvalids.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstInvalids, CType(resources.GetObject("lstInvalids.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstInvalids, resources.GetString("lstInvalids.HelpString"))
        Me.lstInvalids.Name = "lstInvalids"
        Me.MenuBar1.SetSandBarMenu(Me.lstInvalids, Me.ContextMenuBarItem1)
        Me.lstInvalids.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.lstInvalids, CType(resources.GetObject("lstInvalids.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.lstInvalids, resources.GetString("lstInvalids.ToolTip"))
        '
        'grbConnecteds
        '
        resources.ApplyResources(Me.grbConnecteds, "grbConnecteds")
        Me.grbConnecteds.Controls.Add(Me.lstConnecteds)
        Me.HelpProvider1.SetHelpKeyword(Me.grbConnecteds, resources.GetString("grbConnecteds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grbConnecteds, CType(resources.GetObject("grbConnecteds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grbConnecteds, resources.GetString("grbConnecteds.HelpString"))
        Me.grbConnecteds.Name = "grbConnecteds"
        Me.HelpProvider1.SetShowHelp(Me.grbConnecteds, CType(resources.GetObject("grbConnecteds.ShowHelp"), Boolean))
        Me.grbConnecteds.TabStop = False
        Me.tt.SetToolTip(Me.grbConnecteds, resources.GetString("grbConnecteds.ToolTip"))
        '
        'lstConnecteds
        '
        resources.ApplyResources(Me.lstConnecteds, "lstConnecteds")
        Me.lstConnecteds.BackColor = System.Drawing.SystemColors.Window
        Me.lstConnecteds.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HelpProvider1.SetHelpKeyword(Me.lstConnecteds, resources.GetString("lstConnecteds.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstConnecteds, CType(resources.GetObject("lstConnecteds.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstConnecteds, resources.GetString("lstConnecteds.HelpString"))
        Me.lstConnecteds.MultiColumn = True
        Me.lstConnecteds.Name = "lstConnecteds"
        Me.MenuBar1.SetSandBarMenu(Me.lstConnecteds, Me.ContextMenuBarItem1)
        Me.lstConnecteds.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.lstConnecteds, CType(resources.GetObject("lstConnecteds.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.lstConnecteds, resources.GetString("lstConnecteds.ToolTip"))
        '
        'grbAI
        '
        resources.ApplyResources(Me.grbAI, "grbAI")
        Me.grbAI.Controls.Add(Me.txtArchiveIndexPathnName)
        Me.grbAI.Controls.Add(Me.btnBrowseArchiveIndexPathnName)
        Me.HelpProvider1.SetHelpKeyword(Me.grbAI, resources.GetString("grbAI.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.grbAI, CType(resources.GetObject("grbAI.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.grbAI, resources.GetString("grbAI.HelpString"))
        Me.grbAI.Name = "grbAI"
        Me.HelpProvider1.SetShowHelp(Me.grbAI, CType(resources.GetObject("grbAI.ShowHelp"), Boolean))
        Me.grbAI.TabStop = False
        Me.tt.SetToolTip(Me.grbAI, resources.GetString("grbAI.ToolTip"))
        '
        'txtArchiveIndexPathnName
        '
        resources.ApplyResources(Me.txtArchiveIndexPathnName, "txtArchiveIndexPathnName")
        Me.txtArchiveIndexPathnName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.HelpProvider1.SetHelpKeyword(Me.txtArchiveIndexPathnName, resources.GetString("txtArchiveIndexPathnName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtArchiveIndexPathnName, CType(resources.GetObject("txtArchiveIndexPathnName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtArchiveIndexPathnName, resources.GetString("txtArchiveIndexPathnName.HelpString"))
        Me.txtArchiveIndexPathnName.Name = "txtArchiveIndexPathnName"
        Me.txtArchiveIndexPathnName.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.txtArchiveIndexPathnName, CType(resources.GetObject("txtArchiveIndexPathnName.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.txtArchiveIndexPathnName, resources.GetString("txtArchiveIndexPathnName.ToolTip"))
        '
        'btnBrowseArchiveIndexPathnName
        '
        resources.ApplyResources(Me.btnBrowseArchiveIndexPathnName, "btnBrowseArchiveIndexPathnName")
        Me.HelpProvider1.SetHelpKeyword(Me.btnBrowseArchiveIndexPathnName, resources.GetString("btnBrowseArchiveIndexPathnName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnBrowseArchiveIndexPathnName, CType(resources.GetObject("btnBrowseArchiveIndexPathnName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnBrowseArchiveIndexPathnName, resources.GetString("btnBrowseArchiveIndexPathnName.HelpString"))
        Me.btnBrowseArchiveIndexPathnName.Name = "btnBrowseArchiveIndexPathnName"
        Me.HelpProvider1.SetShowHelp(Me.btnBrowseArchiveIndexPathnName, CType(resources.GetObject("btnBrowseArchiveIndexPathnName.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.btnBrowseArchiveIndexPathnName, resources.GetString("btnBrowseArchiveIndexPathnName.ToolTip"))
        '
        'imlContextMenuIcons
        '
        Me.imlContextMenuIcons.ImageStream = CType(resources.GetObject("imlContextMenuIcons.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlContextMenuIcons.TransparentColor = System.Drawing.Color.Transparent
        Me.imlContextMenuIcons.Images.SetKeyName(0, "")
        Me.imlContextMenuIcons.Images.SetKeyName(1, "")
        Me.imlContextMenuIcons.Images.SetKeyName(2, "")
        Me.imlContextMenuIcons.Images.SetKeyName(3, "")
        Me.imlContextMenuIcons.Images.SetKeyName(4, "")
        Me.imlContextMenuIcons.Images.SetKeyName(5, "")
        Me.imlContextMenuIcons.Images.SetKeyName(6, "")
        Me.imlContextMenuIcons.Images.SetKeyName(7, "")
        Me.imlContextMenuIcons.Images.SetKeyName(8, "")
        Me.imlContextMenuIcons.Images.SetKeyName(9, "")
        '
        'tt
        '
        Me.tt.AutomaticDelay = 0
        Me.tt.AutoPopDelay = 0
        Me.tt.InitialDelay = 500
        Me.tt.ReshowDelay = 0
        '
        'llblAdvanceViewToggle
        '
        resources.ApplyResources(Me.llblAdvanceViewToggle, "llblAdvanceViewToggle")
        Me.HelpProvider1.SetHelpKeyword(Me.llblAdvanceViewToggle, resources.GetString("llblAdvanceViewToggle.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.llblAdvanceViewToggle, CType(resources.GetObject("llblAdvanceViewToggle.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.llblAdvanceViewToggle, resources.GetString("llblAdvanceViewToggle.HelpString"))
        Me.llblAdvanceViewToggle.Name = "llblAdvanceViewToggle"
        Me.HelpProvider1.SetShowHelp(Me.llblAdvanceViewToggle, CType(resources.GetObject("llblAdvanceViewToggle.ShowHelp"), Boolean))
        Me.llblAdvanceViewToggle.TabStop = True
        Me.tt.SetToolTip(Me.llblAdvanceViewToggle, resources.GetString("llblAdvanceViewToggle.ToolTip"))
        Me.llblAdvanceViewToggle.UseCompatibleTextRendering = True
        '
        'pnlCommandButtons
        '
        resources.ApplyResources(Me.pnlCommandButtons, "pnlCommandButtons")
        Me.pnlCommandButtons.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlCommandButtons.Controls.Add(Me.btnDisconnect)
        Me.pnlCommandButtons.Controls.Add(Me.btnConnect)
        Me.pnlCommandButtons.Controls.Add(Me.btnRename)
        Me.pnlCommandButtons.Controls.Add(Me.btnDelete)
        Me.pnlCommandButtons.Controls.Add(Me.btnCopy)
        Me.pnlCommandButtons.Controls.Add(Me.btnOpen)
        Me.pnlCommandButtons.Controls.Add(Me.btnNew)
        Me.pnlCommandButtons.Controls.Add(Me.btnMove)
        Me.HelpProvider1.SetHelpKeyword(Me.pnlCommandButtons, resources.GetString("pnlCommandButtons.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.pnlCommandButtons, CType(resources.GetObject("pnlCommandButtons.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.pnlCommandButtons, resources.GetString("pnlCommandButtons.HelpString"))
        Me.pnlCommandButtons.Name = "pnlCommandButtons"
        Me.HelpProvider1.SetShowHelp(Me.pnlCommandButtons, CType(resources.GetObject("pnlCommandButtons.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.pnlCommandButtons, resources.GetString("pnlCommandButtons.ToolTip"))
        '
        'btnDisconnect
        '
        resources.ApplyResources(Me.btnDisconnect, "btnDisconnect")
        Me.HelpProvider1.SetHelpKeyword(Me.btnDisconnect, resources.GetString("btnDisconnect.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDisconnect, CType(resources.GetObject("btnDisconnect.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDisconnect, resources.GetString("btnDisconnect.HelpString"))
        Me.btnDisconnect.Name = "btnDisconnect"
        Me.HelpProvider1.SetShowHelp(Me.btnDisconnect, CType(resources.GetObject("btnDisconnect.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.btnDisconnect, resources.GetString("btnDisconnect.ToolTip"))
        '
        'btnConnect
        '
        resources.ApplyResources(Me.btnConnect, "btnConnect")
        Me.HelpProvider1.SetHelpKeyword(Me.btnConnect, resources.GetString("btnConnect.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnConnect, CType(resources.GetObject("btnConnect.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnConnect, resources.GetString("btnConnect.HelpString"))
        Me.btnConnect.Name = "btnConnect"
        Me.HelpProvider1.SetShowHelp(Me.btnConnect, CType(resources.GetObject("btnConnect.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.btnConnect, resources.GetString("btnConnect.ToolTip"))
        '
        'btnRename
        '
        resources.ApplyResources(Me.btnRename, "btnRename")
        Me.HelpProvider1.SetHelpKeyword(Me.btnRename, resources.GetString("btnRename.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnRename, CType(resources.GetObject("btnRename.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnRename, resources.GetString("btnRename.HelpString"))
        Me.btnRename.Name = "btnRename"
        Me.HelpProvider1.SetShowHelp(Me.btnRename, CType(resources.GetObject("btnRename.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.btnRename, resources.GetString("btnRename.ToolTip"))
        '
        'btnDelete
        '
        resources.ApplyResources(Me.btnDelete, "btnDelete")
        Me.HelpProvider1.SetHelpKeyword(Me.btnDelete, resources.GetString("btnDelete.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDelete, CType(resources.GetObject("btnDelete.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDelete, resources.GetString("btnDelete.HelpString"))
        Me.btnDelete.Name = "btnDelete"
        Me.HelpProvider1.SetShowHelp(Me.btnDelete, CType(resources.GetObject("btnDelete.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.btnDelete, resources.GetString("btnDelete.ToolTip"))
        '
        'btnCopy
        '
        resources.ApplyResources(Me.btnCopy, "btnCopy")
        Me.HelpProvider1.SetHelpKeyword(Me.btnCopy, resources.GetString("btnCopy.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCopy, CType(resources.GetObject("btnCopy.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCopy, resources.GetString("btnCopy.HelpString"))
        Me.btnCopy.Name = "btnCopy"
        Me.HelpProvider1.SetShowHelp(Me.btnCopy, CType(resources.GetObject("btnCopy.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.btnCopy, resources.GetString("btnCopy.ToolTip"))
        '
        'btnOpen
        '
        resources.ApplyResources(Me.btnOpen, "btnOpen")
        Me.HelpProvider1.SetHelpKeyword(Me.btnOpen, resources.GetString("btnOpen.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnOpen, CType(resources.GetObject("btnOpen.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnOpen, resources.GetString("btnOpen.HelpString"))
        Me.btnOpen.Name = "btnOpen"
        Me.HelpProvider1.SetShowHelp(Me.btnOpen, CType(resources.GetObject("btnOpen.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.btnOpen, resources.GetString("btnOpen.ToolTip"))
        '
        'btnNew
        '
        resources.ApplyResources(Me.btnNew, "btnNew")
        Me.HelpProvider1.SetHelpKeyword(Me.btnNew, resources.GetString("btnNew.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnNew, CType(resources.GetObject("btnNew.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnNew, resources.GetString("btnNew.HelpString"))
        Me.btnNew.Name = "btnNew"
        Me.HelpProvider1.SetShowHelp(Me.btnNew, CType(resources.GetObject("btnNew.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.btnNew, resources.GetString("btnNew.ToolTip"))
        '
        'btnMove
        '
        resources.ApplyResources(Me.btnMove, "btnMove")
        Me.HelpProvider1.SetHelpKeyword(Me.btnMove, resources.GetString("btnMove.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnMove, CType(resources.GetObject("btnMove.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnMove, resources.GetString("btnMove.HelpString"))
        Me.btnMove.Name = "btnMove"
        Me.HelpProvider1.SetShowHelp(Me.btnMove, CType(resources.GetObject("btnMove.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.btnMove, resources.GetString("btnMove.ToolTip"))
        '
        'MenuBar1
        '
        resources.ApplyResources(Me.MenuBar1, "MenuBar1")
        Me.MenuBar1.Guid = New System.Guid("50abfcda-b7d1-4ca2-9fa7-52b1dd798c94")
        Me.HelpProvider1.SetHelpKeyword(Me.MenuBar1, resources.GetString("MenuBar1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.MenuBar1, CType(resources.GetObject("MenuBar1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.MenuBar1, resources.GetString("MenuBar1.HelpString"))
        Me.MenuBar1.ImageList = Me.imlContextMenuIcons
        Me.MenuBar1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.ContextMenuBarItem1})
        Me.MenuBar1.Name = "MenuBar1"
        Me.MenuBar1.OwnerForm = Nothing
        Me.HelpProvider1.SetShowHelp(Me.MenuBar1, CType(resources.GetObject("MenuBar1.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me.MenuBar1, resources.GetString("MenuBar1.ToolTip"))
        '
        'ContextMenuBarItem1
        '
        Me.ContextMenuBarItem1.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.cmuNew, Me.cmuOpen, Me.cmuRename, Me.cmuRelocate, Me.cmuCopyTo, Me.cmuDelete, Me.cmuConnect, Me.cmuDisconnect, Me.cmuProjectInfo})
        resources.ApplyResources(Me.ContextMenuBarItem1, "ContextMenuBarItem1")
        '
        'cmuNew
        '
        Me.cmuNew.ImageIndex = 0
        resources.ApplyResources(Me.cmuNew, "cmuNew")
        '
        'cmuOpen
        '
        Me.cmuOpen.ImageIndex = 1
        resources.ApplyResources(Me.cmuOpen, "cmuOpen")
        '
        'cmuRename
        '
        Me.cmuRename.BeginGroup = True
        Me.cmuRename.ImageIndex = 2
        resources.ApplyResources(Me.cmuRename, "cmuRename")
        '
        'cmuRelocate
        '
        Me.cmuRelocate.ImageIndex = 5
        resources.ApplyResources(Me.cmuRelocate, "cmuRelocate")
        '
        'cmuCopyTo
        '
        Me.cmuCopyTo.ImageIndex = 4
        resources.ApplyResources(Me.cmuCopyTo, "cmuCopyTo")
        '
        'cmuDelete
        '
        Me.cmuDelete.ImageIndex = 7
        resources.ApplyResources(Me.cmuDelete, "cmuDelete")
        '
        'cmuConnect
        '
        Me.cmuConnect.BeginGroup = True
        Me.cmuConnect.ImageIndex = 6
        resources.ApplyResources(Me.cmuConnect, "cmuConnect")
        '
        'cmuDisconnect
        '
        Me.cmuDisconnect.ImageIndex = 9
        resources.ApplyResources(Me.cmuDisconnect, "cmuDisconnect")
        '
        'cmuProjectInfo
        '
        Me.cmuProjectInfo.BeginGroup = True
        Me.cmuProjectInfo.ImageIndex = 8
        resources.ApplyResources(Me.cmuProjectInfo, "cmuProjectInfo")
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmProjectManager
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.pnlCommandButtons)
        Me.Controls.Add(Me.grbAI)
        Me.Controls.Add(Me.pnlProjects)
        Me.Controls.Add(Me.grbConnecteds)
        Me.Controls.Add(Me.llblAdvanceViewToggle)
        Me.Controls.Add(Me.grbInvalids)
        Me.Controls.Add(Me.MenuBar1)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "frmProjectManager"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.tt.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.grbProjRoot.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        Me.SplitContainer2.ResumeLayout(False)
        Me.grbDisconnecteds.ResumeLayout(False)
        Me.grbPBar.ResumeLayout(False)
        Me.pnlProjects.ResumeLayout(False)
        Me.grbInvalids.ResumeLayout(False)
        Me.grbConnecteds.ResumeLayout(False)
        Me.grbAI.ResumeLayout(False)
        Me.grbAI.PerformLayout()
        Me.pnlCommandButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
