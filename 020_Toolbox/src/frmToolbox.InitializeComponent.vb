Imports System.Data.SqlClient
Imports TD.SandBar
Imports TD.SandDock
Imports System.ComponentModel
Imports System.Drawing.Drawing2D

Partial Public Class frmToolbox
    Inherits System.Windows.Forms.Form
    Implements Interfaces.ILog

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmToolbox))
        Me.ContainerBar1 = New TD.SandBar.ContainerBar()
        Me.ContainerBarClientPanel1 = New TD.SandBar.ContainerBarClientPanel()
        Me.SandBarManager1 = New TD.SandBar.SandBarManager(Me.components)
        Me.bottomSandBarDock = New TD.SandBar.ToolBarContainer()
        Me.leftSandBarDock = New TD.SandBar.ToolBarContainer()
        Me.rightSandBarDock = New TD.SandBar.ToolBarContainer()
        Me.topSandBarDock = New TD.SandBar.ToolBarContainer()
        Me.MainMenu = New TD.SandBar.MenuBar()
        Me.imgMnu = New System.Windows.Forms.ImageList(Me.components)
        Me.mmnuFile = New TD.SandBar.MenuBarItem()
        Me.mnuNew = New TD.SandBar.MenuButtonItem()
        Me.mnuNewProj = New TD.SandBar.MenuButtonItem()
        Me.mnuOpen = New TD.SandBar.MenuButtonItem()
        Me.mnuClose = New TD.SandBar.MenuButtonItem()
        Me.mnuRecentProj = New TD.SandBar.MenuButtonItem()
        Me.mnuExit = New TD.SandBar.MenuButtonItem()
        Me.mmnuView = New TD.SandBar.MenuBarItem()
        Me.mnuProjExp = New TD.SandBar.MenuButtonItem()
        Me.mnuSimExp = New TD.SandBar.MenuButtonItem()
        Me.mnuResExp = New TD.SandBar.MenuButtonItem()
        Me.mnuMsgWin = New TD.SandBar.MenuButtonItem()
        Me.mnuProjectSummary = New TD.SandBar.MenuButtonItem()
        Me.mnuTaskList = New TD.SandBar.MenuButtonItem()
        Me.mnuProp = New TD.SandBar.MenuButtonItem()
        Me.mnuProjManager = New TD.SandBar.MenuButtonItem()
        Me.mnuToolbar = New TD.SandBar.MenuButtonItem()
        Me.mmnuProject = New TD.SandBar.MenuBarItem()
        Me.mnuAddToProj = New TD.SandBar.MenuButtonItem()
        Me.mnuProjQCCheck = New TD.SandBar.MenuButtonItem()
        Me.mnuSettings = New TD.SandBar.MenuButtonItem()
        Me.mnuCheckForUpdates = New TD.SandBar.MenuButtonItem()
        Me.mmnuTools = New TD.SandBar.MenuBarItem()
        Me.mnuComposers = New TD.SandBar.MenuButtonItem()
        Me.mnuComSim = New TD.SandBar.MenuButtonItem()
        Me.mnuComStandInit = New TD.SandBar.MenuButtonItem()
        Me.mnuComModelRun = New TD.SandBar.MenuButtonItem()
        Me.mnuComBioTurnover = New TD.SandBar.MenuButtonItem()
        Me.mnuComClimate = New TD.SandBar.MenuButtonItem()
        Me.mnuComDOMTurnover = New TD.SandBar.MenuButtonItem()
        Me.mnuComDistMatrices = New TD.SandBar.MenuButtonItem()
        Me.mnuComDistEvents = New TD.SandBar.MenuButtonItem()
        Me.mnuComGrowthYeild = New TD.SandBar.MenuButtonItem()
        Me.mnuComVolToBio = New TD.SandBar.MenuButtonItem()
        Me.MenuButtonItemGrowthMultipliers = New TD.SandBar.MenuButtonItem()
        Me.MenuButtonItemDisturbanceMultipliers = New TD.SandBar.MenuButtonItem()
        Me.MenuButtonItemHistoricGC = New TD.SandBar.MenuButtonItem()
        Me.MenuButtonItemHistoricDistTypes = New TD.SandBar.MenuButtonItem()
        Me.MenuButtonItemDistMult = New TD.SandBar.MenuButtonItem()
        Me.MenuButtonItemNonForestInitialization = New TD.SandBar.MenuButtonItem()
        Me.mnuDataEditors = New TD.SandBar.MenuButtonItem()
        Me.mnuDEForestInventory = New TD.SandBar.MenuButtonItem()
        Me.mnuSpeciesTypes = New TD.SandBar.MenuButtonItem()
        Me.mnuClassifiers = New TD.SandBar.MenuButtonItem()
        Me.mnuDisturbanceTypes = New TD.SandBar.MenuButtonItem()
        Me.mnuSpatialUnitsnBoundaries = New TD.SandBar.MenuButtonItem()
        Me.mnuForestTypes = New TD.SandBar.MenuButtonItem()
        Me.mnuInventoryGroups = New TD.SandBar.MenuButtonItem()
        Me.mnuGCGroups = New TD.SandBar.MenuButtonItem()
        Me.mnuShowAll = New TD.SandBar.MenuButtonItem()
        Me.mnuDEClimate = New TD.SandBar.MenuButtonItem()
        Me.mnuDEDistEvents = New TD.SandBar.MenuButtonItem()
        Me.mnuDEDistMatrices = New TD.SandBar.MenuButtonItem()
        Me.mnuDEGrowthCurves = New TD.SandBar.MenuButtonItem()
        Me.mnuDEInventory = New TD.SandBar.MenuButtonItem()
        Me.mnuDETre = New TD.SandBar.MenuButtonItem()
        Me.mnuDEDefault = New TD.SandBar.MenuButtonItem()
        Me.mnuSimSched = New TD.SandBar.MenuButtonItem()
        Me.mnuCCProject = New TD.SandBar.MenuButtonItem()
        Me.mmnuHelp = New TD.SandBar.MenuBarItem()
        Me.mnuHelp = New TD.SandBar.MenuButtonItem()
        Me.mnuTutorials = New TD.SandBar.MenuButtonItem()
        Me.mnuAbout = New TD.SandBar.MenuButtonItem()
        Me.mnuKnownIssues = New TD.SandBar.MenuButtonItem()
        Me.mnuDisplayLanguage = New TD.SandBar.MenuButtonItem()
        Me.ToolBar = New TD.SandBar.ToolBar()
        Me.mbtnOpen = New TD.SandBar.ButtonItem()
        Me.mbtnSave = New TD.SandBar.ButtonItem()
        Me.mbtnNewFolder = New TD.SandBar.ButtonItem()
        Me.mbtnNew = New TD.SandBar.ButtonItem()
        Me.mbtnEdit = New TD.SandBar.ButtonItem()
        Me.mbtnRename = New TD.SandBar.ButtonItem()
        Me.mbtnRemove = New TD.SandBar.ButtonItem()
        Me.mbtnCopy = New TD.SandBar.ButtonItem()
        Me.mbtnGraph = New TD.SandBar.ButtonItem()
        Me.mbtnReset = New TD.SandBar.ButtonItem()
        Me.SandDockManager1 = New TD.SandDock.SandDockManager()
        Me.leftSandDock = New TD.SandDock.DockContainer()
        Me.dcProjectManager = New TD.SandDock.DockControl()
        Me.dcProp = New TD.SandDock.DockControl()
        Me.dcProjExp = New TD.SandDock.DockControl()
        Me.dcSimExp = New TD.SandDock.DockControl()
        Me.dcResExp = New TD.SandDock.DockControl()
        Me.rightSandDock = New TD.SandDock.DockContainer()
        Me.bottomSandDock = New TD.SandDock.DockContainer()
        Me.dcOutput = New TD.SandDock.DockControl()
        Me.txtOutput = New System.Windows.Forms.TextBox()
        Me.dcAssumptionComposers = New TD.SandDock.DockControl()
        Me.dcTaskList = New TD.SandDock.DockControl()
        Me.lvTaskList = New System.Windows.Forms.ListView()
        Me.colTaskType = New System.Windows.Forms.ColumnHeader()
        Me.colDescription = New System.Windows.Forms.ColumnHeader()
        Me.colWhere = New System.Windows.Forms.ColumnHeader()
        Me.colLaunchToolID = New System.Windows.Forms.ColumnHeader()
        Me.topSandDock = New TD.SandDock.DockContainer()
        Me.DockControl1 = New TD.SandDock.DockControl()
        Me.dcrMainFor2ndParts = New TD.SandDock.DocumentContainer()
        Me.dcResults2ndPartMain = New TD.SandDock.DockControl()
        Me.dcrResults = New TD.SandDock.DocumentContainer()
        Me.dcCE2ndPartMain = New TD.SandDock.DockControl()
        Me.dcrCE = New TD.SandDock.DocumentContainer()
        Me.dcDEE2ndPartMain = New TD.SandDock.DockControl()
        Me.dcrDEE = New TD.SandDock.DocumentContainer()
        Me.dcDME2ndPartMain = New TD.SandDock.DockControl()
        Me.dcrDME = New TD.SandDock.DocumentContainer()
        Me.dcDME2ndPartListView = New TD.SandDock.DockControl()
        Me.dcDME2ndPartGridView = New TD.SandDock.DockControl()
        Me.dcGCE2ndPartMain = New TD.SandDock.DockControl()
        Me.dcrGCE = New TD.SandDock.DocumentContainer()
        Me.dcTRE2ndPartMain = New TD.SandDock.DockControl()
        Me.dcrTRE = New TD.SandDock.DocumentContainer()
        Me.dcInvDefn2ndPartMain = New TD.SandDock.DockControl()
        Me.dcrInvDefn = New TD.SandDock.DocumentContainer()
        Me.dcInvEditor2ndPartMain = New TD.SandDock.DockControl()
        Me.dcTutorials = New TD.SandDock.DockControl()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.topSandBarDock.SuspendLayout()
        Me.leftSandDock.SuspendLayout()
        Me.bottomSandDock.SuspendLayout()
        Me.dcOutput.SuspendLayout()
        Me.dcTaskList.SuspendLayout()
        Me.dcrMainFor2ndParts.SuspendLayout()
        Me.dcResults2ndPartMain.SuspendLayout()
        Me.dcCE2ndPartMain.SuspendLayout()
        Me.dcDEE2ndPartMain.SuspendLayout()
        Me.dcDME2ndPartMain.SuspendLayout()
        Me.dcrDME.SuspendLayout()
        Me.dcGCE2ndPartMain.SuspendLayout()
        Me.dcTRE2ndPartMain.SuspendLayout()
        Me.dcInvDefn2ndPartMain.SuspendLayout()
        Me.SuspendLayout()
        '
        'ContainerBar1
        '
        Me.ContainerBar1.DockLine = 1
        Me.ContainerBar1.Flow = TD.SandBar.ToolBarLayout.Horizontal
        Me.ContainerBar1.Guid = New System.Guid("19f9fb86-2df7-4241-b22d-a0b1a6b6b1e3")
        resources.ApplyResources(Me.ContainerBar1, "ContainerBar1")
        Me.ContainerBar1.Name = "ContainerBar1"
        Me.HelpProvider1.SetShowHelp(Me.ContainerBar1, CType(resources.GetObject("ContainerBar1.ShowHelp"), Boolean))
        '
        'ContainerBarClientPanel1
        '
        resources.ApplyResources(Me.ContainerBarClientPanel1, "ContainerBarClientPanel1")
        Me.ContainerBarClientPanel1.Name = "ContainerBarClientPanel1"
        Me.HelpProvider1.SetShowHelp(Me.ContainerBarClientPanel1, CType(resources.GetObject("ContainerBarClientPanel1.ShowHelp"), Boolean))
        '
        'SandBarManager1
        '
        Me.SandBarManager1.OwnerForm = Me
        '
        'bottomSandBarDock
        '
        resources.ApplyResources(Me.bottomSandBarDock, "bottomSandBarDock")
        Me.bottomSandBarDock.Guid = New System.Guid("5ecedcb7-8700-4b19-aafd-178472a742dc")
        Me.bottomSandBarDock.Manager = Me.SandBarManager1
        Me.bottomSandBarDock.Name = "bottomSandBarDock"
        Me.HelpProvider1.SetShowHelp(Me.bottomSandBarDock, CType(resources.GetObject("bottomSandBarDock.ShowHelp"), Boolean))
        '
        'leftSandBarDock
        '
        resources.ApplyResources(Me.leftSandBarDock, "leftSandBarDock")
        Me.leftSandBarDock.Guid = New System.Guid("be18eb81-4b6b-4ca3-a739-5c2264d03f8a")
        Me.leftSandBarDock.Manager = Me.SandBarManager1
        Me.leftSandBarDock.Name = "leftSandBarDock"
        Me.HelpProvider1.SetShowHelp(Me.leftSandBarDock, CType(resources.GetObject("leftSandBarDock.ShowHelp"), Boolean))
        '
        'rightSandBarDock
        '
        resources.ApplyResources(Me.rightSandBarDock, "rightSandBarDock")
        Me.rightSandBarDock.Guid = New System.Guid("1510c29c-512f-4a1c-a706-ff129e95b342")
        Me.rightSandBarDock.Manager = Me.SandBarManager1
        Me.rightSandBarDock.Name = "rightSandBarDock"
        Me.HelpProvider1.SetShowHelp(Me.rightSandBarDock, CType(resources.GetObject("rightSandBarDock.ShowHelp"), Boolean))
        '
        'topSandBarDock
        '
        Me.topSandBarDock.Controls.Add(Me.MainMenu)
        Me.topSandBarDock.Controls.Add(Me.ToolBar)
        resources.ApplyResources(Me.topSandBarDock, "topSandBarDock")
        Me.topSandBarDock.Guid = New System.Guid("d56cf9ef-27f9-4719-a25a-03203b89489b")
        Me.topSandBarDock.Manager = Me.SandBarManager1
        Me.topSandBarDock.Name = "topSandBarDock"
        Me.HelpProvider1.SetShowHelp(Me.topSandBarDock, CType(resources.GetObject("topSandBarDock.ShowHelp"), Boolean))
        '
        'MainMenu
        '
        Me.MainMenu.Guid = New System.Guid("d3483a88-f274-4b76-acbd-ef3fefb12a4c")
        Me.MainMenu.ImageList = Me.imgMnu
        Me.MainMenu.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mmnuFile, Me.mmnuView, Me.mmnuProject, Me.mmnuTools, Me.mmnuHelp})
        resources.ApplyResources(Me.MainMenu, "MainMenu")
        Me.MainMenu.Name = "MainMenu"
        Me.MainMenu.OwnerForm = Me
        Me.HelpProvider1.SetShowHelp(Me.MainMenu, CType(resources.GetObject("MainMenu.ShowHelp"), Boolean))
        '
        'imgMnu
        '
        Me.imgMnu.ImageStream = CType(resources.GetObject("imgMnu.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgMnu.TransparentColor = System.Drawing.Color.Transparent
        Me.imgMnu.Images.SetKeyName(0, "")
        Me.imgMnu.Images.SetKeyName(1, "")
        Me.imgMnu.Images.SetKeyName(2, "")
        Me.imgMnu.Images.SetKeyName(3, "")
        Me.imgMnu.Images.SetKeyName(4, "")
        Me.imgMnu.Images.SetKeyName(5, "")
        Me.imgMnu.Images.SetKeyName(6, "")
        Me.imgMnu.Images.SetKeyName(7, "")
        Me.imgMnu.Images.SetKeyName(8, "")
        Me.imgMnu.Images.SetKeyName(9, "")
        Me.imgMnu.Images.SetKeyName(10, "")
        Me.imgMnu.Images.SetKeyName(11, "")
        '
        'mmnuFile
        '
        Me.mmnuFile.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mnuNew, Me.mnuOpen, Me.mnuClose, Me.mnuRecentProj, Me.mnuExit})
        resources.ApplyResources(Me.mmnuFile, "mmnuFile")
        '
        'mnuNew
        '
        Me.mnuNew.ImageIndex = 2
        Me.mnuNew.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mnuNewProj})
        resources.ApplyResources(Me.mnuNew, "mnuNew")
        '
        'mnuNewProj
        '
        resources.ApplyResources(Me.mnuNewProj, "mnuNewProj")
        '
        'mnuOpen
        '
        Me.mnuOpen.ImageIndex = 0
        resources.ApplyResources(Me.mnuOpen, "mnuOpen")
        '
        'mnuClose
        '
        Me.mnuClose.ImageIndex = 5
        resources.ApplyResources(Me.mnuClose, "mnuClose")
        '
        'mnuRecentProj
        '
        Me.mnuRecentProj.BeginGroup = True
        resources.ApplyResources(Me.mnuRecentProj, "mnuRecentProj")
        '
        'mnuExit
        '
        Me.mnuExit.BeginGroup = True
        resources.ApplyResources(Me.mnuExit, "mnuExit")
        '
        'mmnuView
        '
        Me.mmnuView.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mnuProjExp, Me.mnuSimExp, Me.mnuResExp, Me.mnuMsgWin, Me.mnuProjectSummary, Me.mnuTaskList, Me.mnuProp, Me.mnuProjManager, Me.mnuToolbar})
        resources.ApplyResources(Me.mmnuView, "mmnuView")
        '
        'mnuProjExp
        '
        resources.ApplyResources(Me.mnuProjExp, "mnuProjExp")
        Me.mnuProjExp.Visible = False
        '
        'mnuSimExp
        '
        resources.ApplyResources(Me.mnuSimExp, "mnuSimExp")
        Me.mnuSimExp.Visible = False
        '
        'mnuResExp
        '
        resources.ApplyResources(Me.mnuResExp, "mnuResExp")
        '
        'mnuMsgWin
        '
        Me.mnuMsgWin.BeginGroup = True
        resources.ApplyResources(Me.mnuMsgWin, "mnuMsgWin")
        '
        'mnuProjectSummary
        '
        resources.ApplyResources(Me.mnuProjectSummary, "mnuProjectSummary")
        '
        'mnuTaskList
        '
        resources.ApplyResources(Me.mnuTaskList, "mnuTaskList")
        '
        'mnuProp
        '
        Me.mnuProp.BeginGroup = True
        resources.ApplyResources(Me.mnuProp, "mnuProp")
        '
        'mnuProjManager
        '
        resources.ApplyResources(Me.mnuProjManager, "mnuProjManager")
        '
        'mnuToolbar
        '
        Me.mnuToolbar.BeginGroup = True
        Me.mnuToolbar.Checked = True
        resources.ApplyResources(Me.mnuToolbar, "mnuToolbar")
        '
        'mmnuProject
        '
        Me.mmnuProject.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mnuAddToProj, Me.mnuProjQCCheck, Me.mnuSettings, Me.mnuCheckForUpdates})
        resources.ApplyResources(Me.mmnuProject, "mmnuProject")
        '
        'mnuAddToProj
        '
        resources.ApplyResources(Me.mnuAddToProj, "mnuAddToProj")
        '
        'mnuProjQCCheck
        '
        resources.ApplyResources(Me.mnuProjQCCheck, "mnuProjQCCheck")
        '
        'mnuSettings
        '
        resources.ApplyResources(Me.mnuSettings, "mnuSettings")
        Me.mnuSettings.Visible = False
        '
        'mnuCheckForUpdates
        '
        resources.ApplyResources(Me.mnuCheckForUpdates, "mnuCheckForUpdates")
        Me.mnuCheckForUpdates.Visible = False
        '
        'mmnuTools
        '
        Me.mmnuTools.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mnuComposers, Me.mnuDataEditors, Me.mnuSimSched, Me.mnuCCProject})
        resources.ApplyResources(Me.mmnuTools, "mmnuTools")
        '
        'mnuComposers
        '
        Me.mnuComposers.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mnuComSim, Me.mnuComStandInit, Me.mnuComModelRun, Me.mnuComBioTurnover, Me.mnuComClimate, Me.mnuComDOMTurnover, Me.mnuComDistMatrices, Me.mnuComDistEvents, Me.mnuComGrowthYeild, Me.mnuComVolToBio, Me.MenuButtonItemGrowthMultipliers, Me.MenuButtonItemDisturbanceMultipliers, Me.MenuButtonItemHistoricGC, Me.MenuButtonItemHistoricDistTypes, Me.MenuButtonItemDistMult, Me.MenuButtonItemNonForestInitialization})
        resources.ApplyResources(Me.mnuComposers, "mnuComposers")
        '
        'mnuComSim
        '
        resources.ApplyResources(Me.mnuComSim, "mnuComSim")
        '
        'mnuComStandInit
        '
        resources.ApplyResources(Me.mnuComStandInit, "mnuComStandInit")
        '
        'mnuComModelRun
        '
        resources.ApplyResources(Me.mnuComModelRun, "mnuComModelRun")
        '
        'mnuComBioTurnover
        '
        resources.ApplyResources(Me.mnuComBioTurnover, "mnuComBioTurnover")
        '
        'mnuComClimate
        '
        resources.ApplyResources(Me.mnuComClimate, "mnuComClimate")
        '
        'mnuComDOMTurnover
        '
        resources.ApplyResources(Me.mnuComDOMTurnover, "mnuComDOMTurnover")
        '
        'mnuComDistMatrices
        '
        resources.ApplyResources(Me.mnuComDistMatrices, "mnuComDistMatrices")
        '
        'mnuComDistEvents
        '
        resources.ApplyResources(Me.mnuComDistEvents, "mnuComDistEvents")
        '
        'mnuComGrowthYeild
        '
        resources.ApplyResources(Me.mnuComGrowthYeild, "mnuComGrowthYeild")
        '
        'mnuComVolToBio
        '
        resources.ApplyResources(Me.mnuComVolToBio, "mnuComVolToBio")
        '
        'MenuButtonItemGrowthMultipliers
        '
        resources.ApplyResources(Me.MenuButtonItemGrowthMultipliers, "MenuButtonItemGrowthMultipliers")
        '
        'MenuButtonItemDisturbanceMultipliers
        '
        resources.ApplyResources(Me.MenuButtonItemDisturbanceMultipliers, "MenuButtonItemDisturbanceMultipliers")
        '
        'MenuButtonItemHistoricGC
        '
        resources.ApplyResources(Me.MenuButtonItemHistoricGC, "MenuButtonItemHistoricGC")
        '
        'MenuButtonItemHistoricDistTypes
        '
        resources.ApplyResources(Me.MenuButtonItemHistoricDistTypes, "MenuButtonItemHistoricDistTypes")
        '
        'MenuButtonItemDistMult
        '
        resources.ApplyResources(Me.MenuButtonItemDistMult, "MenuButtonItemDistMult")
        '
        'MenuButtonItemNonForestInitialization
        '
        resources.ApplyResources(Me.MenuButtonItemNonForestInitialization, "MenuButtonItemNonForestInitialization")
        '
        'mnuDataEditors
        '
        Me.mnuDataEditors.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mnuDEForestInventory, Me.mnuDEClimate, Me.mnuDEDistEvents, Me.mnuDEDistMatrices, Me.mnuDEGrowthCurves, Me.mnuDEInventory, Me.mnuDETre, Me.mnuDEDefault})
        resources.ApplyResources(Me.mnuDataEditors, "mnuDataEditors")
        '
        'mnuDEForestInventory
        '
        Me.mnuDEForestInventory.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mnuSpeciesTypes, Me.mnuClassifiers, Me.mnuDisturbanceTypes, Me.mnuSpatialUnitsnBoundaries, Me.mnuForestTypes, Me.mnuInventoryGroups, Me.mnuGCGroups, Me.mnuShowAll})
        resources.ApplyResources(Me.mnuDEForestInventory, "mnuDEForestInventory")
        '
        'mnuSpeciesTypes
        '
        resources.ApplyResources(Me.mnuSpeciesTypes, "mnuSpeciesTypes")
        '
        'mnuClassifiers
        '
        resources.ApplyResources(Me.mnuClassifiers, "mnuClassifiers")
        '
        'mnuDisturbanceTypes
        '
        resources.ApplyResources(Me.mnuDisturbanceTypes, "mnuDisturbanceTypes")
        '
        'mnuSpatialUnitsnBoundaries
        '
        resources.ApplyResources(Me.mnuSpatialUnitsnBoundaries, "mnuSpatialUnitsnBoundaries")
        '
        'mnuForestTypes
        '
        resources.ApplyResources(Me.mnuForestTypes, "mnuForestTypes")
        '
        'mnuInventoryGroups
        '
        resources.ApplyResources(Me.mnuInventoryGroups, "mnuInventoryGroups")
        '
        'mnuGCGroups
        '
        resources.ApplyResources(Me.mnuGCGroups, "mnuGCGroups")
        '
        'mnuShowAll
        '
        resources.ApplyResources(Me.mnuShowAll, "mnuShowAll")
        '
        'mnuDEClimate
        '
        Me.mnuDEClimate.BeginGroup = True
        resources.ApplyResources(Me.mnuDEClimate, "mnuDEClimate")
        '
        'mnuDEDistEvents
        '
        resources.ApplyResources(Me.mnuDEDistEvents, "mnuDEDistEvents")
        '
        'mnuDEDistMatrices
        '
        resources.ApplyResources(Me.mnuDEDistMatrices, "mnuDEDistMatrices")
        '
        'mnuDEGrowthCurves
        '
        resources.ApplyResources(Me.mnuDEGrowthCurves, "mnuDEGrowthCurves")
        '
        'mnuDEInventory
        '
        resources.ApplyResources(Me.mnuDEInventory, "mnuDEInventory")
        '
        'mnuDETre
        '
        resources.ApplyResources(Me.mnuDETre, "mnuDETre")
        '
        'mnuDEDefault
        '
        Me.mnuDEDefault.BeginGroup = True
        resources.ApplyResources(Me.mnuDEDefault, "mnuDEDefault")
        '
        'mnuSimSched
        '
        Me.mnuSimSched.BeginGroup = True
        resources.ApplyResources(Me.mnuSimSched, "mnuSimSched")
        '
        'mnuCCProject
        '
        Me.mnuCCProject.Enabled = False
        resources.ApplyResources(Me.mnuCCProject, "mnuCCProject")
        Me.mnuCCProject.Visible = False
        '
        'mmnuHelp
        '
        Me.mmnuHelp.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mnuHelp, Me.mnuTutorials, Me.mnuAbout, Me.mnuKnownIssues, Me.mnuDisplayLanguage})
        resources.ApplyResources(Me.mmnuHelp, "mmnuHelp")
        '
        'mnuHelp
        '
        resources.ApplyResources(Me.mnuHelp, "mnuHelp")
        '
        'mnuTutorials
        '
        resources.ApplyResources(Me.mnuTutorials, "mnuTutorials")
        '
        'mnuAbout
        '
        Me.mnuAbout.BeginGroup = True
        resources.ApplyResources(Me.mnuAbout, "mnuAbout")
        '
        'mnuKnownIssues
        '
        resources.ApplyResources(Me.mnuKnownIssues, "mnuKnownIssues")
        '
        'mnuDisplayLanguage
        '
        resources.ApplyResources(Me.mnuDisplayLanguage, "mnuDisplayLanguage")
        '
        'ToolBar
        '
        Me.ToolBar.DockLine = 1
        Me.ToolBar.DrawActionsButton = False
        Me.ToolBar.Guid = New System.Guid("4700d5d0-8d74-4b2c-a729-27f53247882a")
        Me.HelpProvider1.SetHelpKeyword(Me.ToolBar, resources.GetString("ToolBar.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.ToolBar, CType(resources.GetObject("ToolBar.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.ToolBar.ImageList = Me.imgMnu
        Me.ToolBar.Items.AddRange(New TD.SandBar.ToolbarItemBase() {Me.mbtnOpen, Me.mbtnSave, Me.mbtnNewFolder, Me.mbtnNew, Me.mbtnEdit, Me.mbtnRename, Me.mbtnRemove, Me.mbtnCopy, Me.mbtnGraph, Me.mbtnReset})
        resources.ApplyResources(Me.ToolBar, "ToolBar")
        Me.ToolBar.Name = "ToolBar"
        Me.HelpProvider1.SetShowHelp(Me.ToolBar, CType(resources.GetObject("ToolBar.ShowHelp"), Boolean))
        '
        'mbtnOpen
        '
        Me.mbtnOpen.ImageIndex = 0
        '
        'mbtnSave
        '
        Me.mbtnSave.ImageIndex = 1
        '
        'mbtnNewFolder
        '
        Me.mbtnNewFolder.ImageIndex = 8
        '
        'mbtnNew
        '
        Me.mbtnNew.BeginGroup = True
        Me.mbtnNew.ImageIndex = 2
        '
        'mbtnEdit
        '
        Me.mbtnEdit.ImageIndex = 3
        '
        'mbtnRename
        '
        Me.mbtnRename.ImageIndex = 4
        '
        'mbtnRemove
        '
        Me.mbtnRemove.ImageIndex = 5
        '
        'mbtnCopy
        '
        Me.mbtnCopy.ImageIndex = 6
        '
        'mbtnGraph
        '
        Me.mbtnGraph.BeginGroup = True
        Me.mbtnGraph.ImageIndex = 7
        '
        'mbtnReset
        '
        Me.mbtnReset.ImageIndex = 9
        '
        'SandDockManager1
        '
        Me.SandDockManager1.DockingManager = TD.SandDock.DockingManager.Whidbey
        Me.SandDockManager1.OwnerForm = Me
        '
        'leftSandDock
        '
        Me.leftSandDock.Controls.Add(Me.dcProjectManager)
        Me.leftSandDock.Controls.Add(Me.dcProp)
        Me.leftSandDock.Controls.Add(Me.dcProjExp)
        Me.leftSandDock.Controls.Add(Me.dcSimExp)
        Me.leftSandDock.Controls.Add(Me.dcResExp)
        resources.ApplyResources(Me.leftSandDock, "leftSandDock")
        Me.leftSandDock.Guid = New System.Guid("1d95a42e-35f4-4ad7-8baf-9c3c1c55e85c")
        Me.leftSandDock.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400, System.Windows.Forms.Orientation.Horizontal, New TD.SandDock.LayoutSystemBase() {New TD.SandDock.ControlLayoutSystem(252, 371, New TD.SandDock.DockControl() {Me.dcSimExp, Me.dcProjExp, Me.dcProp, Me.dcResExp, Me.dcProjectManager}, Me.dcResExp)})
        Me.leftSandDock.Manager = Me.SandDockManager1
        Me.leftSandDock.Name = "leftSandDock"
        Me.HelpProvider1.SetShowHelp(Me.leftSandDock, CType(resources.GetObject("leftSandDock.ShowHelp"), Boolean))
        '
        'dcProjectManager
        '
        Me.dcProjectManager.Guid = New System.Guid("8b126d6f-1aee-43e4-8de7-2fdbbb67c769")
        resources.ApplyResources(Me.dcProjectManager, "dcProjectManager")
        Me.dcProjectManager.Name = "dcProjectManager"
        Me.HelpProvider1.SetShowHelp(Me.dcProjectManager, CType(resources.GetObject("dcProjectManager.ShowHelp"), Boolean))
        Me.dcProjectManager.TabImage = CType(resources.GetObject("dcProjectManager.TabImage"), System.Drawing.Image)
        '
        'dcProp
        '
        Me.dcProp.Guid = New System.Guid("c9ee47c0-e009-4c71-a6e7-20297d6666ea")
        Me.HelpProvider1.SetHelpKeyword(Me.dcProp, resources.GetString("dcProp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.dcProp, CType(resources.GetObject("dcProp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.dcProp, "dcProp")
        Me.dcProp.Name = "dcProp"
        Me.HelpProvider1.SetShowHelp(Me.dcProp, CType(resources.GetObject("dcProp.ShowHelp"), Boolean))
        Me.dcProp.TabImage = CType(resources.GetObject("dcProp.TabImage"), System.Drawing.Image)
        '
        'dcProjExp
        '
        Me.dcProjExp.Guid = New System.Guid("06cd03d1-290e-46a3-93b9-aca92669f9d1")
        Me.HelpProvider1.SetHelpKeyword(Me.dcProjExp, resources.GetString("dcProjExp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.dcProjExp, CType(resources.GetObject("dcProjExp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.dcProjExp, "dcProjExp")
        Me.dcProjExp.Name = "dcProjExp"
        Me.HelpProvider1.SetShowHelp(Me.dcProjExp, CType(resources.GetObject("dcProjExp.ShowHelp"), Boolean))
        Me.dcProjExp.TabImage = CType(resources.GetObject("dcProjExp.TabImage"), System.Drawing.Image)
        '
        'dcSimExp
        '
        Me.dcSimExp.Guid = New System.Guid("aad17b35-76bf-409a-bfae-5fdf96aa8065")
        Me.HelpProvider1.SetHelpKeyword(Me.dcSimExp, resources.GetString("dcSimExp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.dcSimExp, CType(resources.GetObject("dcSimExp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.dcSimExp, "dcSimExp")
        Me.dcSimExp.Name = "dcSimExp"
        Me.HelpProvider1.SetShowHelp(Me.dcSimExp, CType(resources.GetObject("dcSimExp.ShowHelp"), Boolean))
        Me.dcSimExp.TabImage = CType(resources.GetObject("dcSimExp.TabImage"), System.Drawing.Image)
        '
        'dcResExp
        '
        Me.dcResExp.Guid = New System.Guid("3881569b-643a-4814-b90e-e1db82ae2ce9")
        Me.HelpProvider1.SetHelpKeyword(Me.dcResExp, resources.GetString("dcResExp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.dcResExp, CType(resources.GetObject("dcResExp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.dcResExp, "dcResExp")
        Me.dcResExp.Name = "dcResExp"
        Me.HelpProvider1.SetShowHelp(Me.dcResExp, CType(resources.GetObject("dcResExp.ShowHelp"), Boolean))
        Me.dcResExp.TabImage = CType(resources.GetObject("dcResExp.TabImage"), System.Drawing.Image)
        '
        'rightSandDock
        '
        resources.ApplyResources(Me.rightSandDock, "rightSandDock")
        Me.rightSandDock.Guid = New System.Guid("f458c2fa-caf1-4aba-a669-5637b18baa5d")
        Me.rightSandDock.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400)
        Me.rightSandDock.Manager = Me.SandDockManager1
        Me.rightSandDock.Name = "rightSandDock"
        Me.HelpProvider1.SetShowHelp(Me.rightSandDock, CType(resources.GetObject("rightSandDock.ShowHelp"), Boolean))
        '
        'bottomSandDock
        '
        Me.bottomSandDock.Controls.Add(Me.dcOutput)
        Me.bottomSandDock.Controls.Add(Me.dcAssumptionComposers)
        Me.bottomSandDock.Controls.Add(Me.dcTaskList)
        resources.ApplyResources(Me.bottomSandDock, "bottomSandDock")
        Me.bottomSandDock.Guid = New System.Guid("4407a187-6220-4f78-8fcf-0c87eea7b8e3")
        Me.bottomSandDock.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400, System.Windows.Forms.Orientation.Horizontal, New TD.SandDock.LayoutSystemBase() {New TD.SandDock.ControlLayoutSystem(911, 180, New TD.SandDock.DockControl() {Me.dcOutput, Me.dcAssumptionComposers, Me.dcTaskList}, Me.dcTaskList)})
        Me.bottomSandDock.Manager = Me.SandDockManager1
        Me.bottomSandDock.Name = "bottomSandDock"
        Me.HelpProvider1.SetShowHelp(Me.bottomSandDock, CType(resources.GetObject("bottomSandDock.ShowHelp"), Boolean))
        '
        'dcOutput
        '
        Me.dcOutput.Controls.Add(Me.txtOutput)
        Me.dcOutput.Guid = New System.Guid("f67e40db-ff98-471c-8b78-1fe5fde32d6a")
        resources.ApplyResources(Me.dcOutput, "dcOutput")
        Me.dcOutput.Name = "dcOutput"
        Me.HelpProvider1.SetShowHelp(Me.dcOutput, CType(resources.GetObject("dcOutput.ShowHelp"), Boolean))
        Me.dcOutput.TabImage = CType(resources.GetObject("dcOutput.TabImage"), System.Drawing.Image)
        '
        'txtOutput
        '
        resources.ApplyResources(Me.txtOutput, "txtOutput")
        Me.txtOutput.Name = "txtOutput"
        Me.HelpProvider1.SetShowHelp(Me.txtOutput, CType(resources.GetObject("txtOutput.ShowHelp"), Boolean))
        '
        'dcAssumptionComposers
        '
        Me.dcAssumptionComposers.Guid = New System.Guid("cab4f1b4-d979-4196-b843-687a36a4fd97")
        resources.ApplyResources(Me.dcAssumptionComposers, "dcAssumptionComposers")
        Me.dcAssumptionComposers.Name = "dcAssumptionComposers"
        Me.HelpProvider1.SetShowHelp(Me.dcAssumptionComposers, CType(resources.GetObject("dcAssumptionComposers.ShowHelp"), Boolean))
        '
        'dcTaskList
        '
        Me.dcTaskList.Controls.Add(Me.lvTaskList)
        Me.dcTaskList.Guid = New System.Guid("02b77627-992e-491f-a12a-4d1be4581aae")
        resources.ApplyResources(Me.dcTaskList, "dcTaskList")
        Me.dcTaskList.Name = "dcTaskList"
        Me.HelpProvider1.SetShowHelp(Me.dcTaskList, CType(resources.GetObject("dcTaskList.ShowHelp"), Boolean))
        Me.dcTaskList.TabImage = CType(resources.GetObject("dcTaskList.TabImage"), System.Drawing.Image)
        '
        'lvTaskList
        '
        Me.lvTaskList.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTaskType, Me.colDescription, Me.colWhere, Me.colLaunchToolID})
        resources.ApplyResources(Me.lvTaskList, "lvTaskList")
        Me.lvTaskList.FullRowSelect = True
        Me.lvTaskList.GridLines = True
        Me.lvTaskList.Name = "lvTaskList"
        Me.HelpProvider1.SetShowHelp(Me.lvTaskList, CType(resources.GetObject("lvTaskList.ShowHelp"), Boolean))
        Me.lvTaskList.UseCompatibleStateImageBehavior = False
        Me.lvTaskList.View = System.Windows.Forms.View.Details
        '
        'colTaskType
        '
        resources.ApplyResources(Me.colTaskType, "colTaskType")
        '
        'colDescription
        '
        resources.ApplyResources(Me.colDescription, "colDescription")
        '
        'colWhere
        '
        resources.ApplyResources(Me.colWhere, "colWhere")
        '
        'colLaunchToolID
        '
        resources.ApplyResources(Me.colLaunchToolID, "colLaunchToolID")
        '
        'topSandDock
        '
        resources.ApplyResources(Me.topSandDock, "topSandDock")
        Me.topSandDock.Guid = New System.Guid("40bf497e-21b6-4e3f-bf31-5a40b24efcdc")
        Me.topSandDock.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400)
        Me.topSandDock.Manager = Me.SandDockManager1
        Me.topSandDock.Name = "topSandDock"
        Me.HelpProvider1.SetShowHelp(Me.topSandDock, CType(resources.GetObject("topSandDock.ShowHelp"), Boolean))
        '
        'DockControl1
        '
        Me.DockControl1.Guid = New System.Guid("5abd0abd-2013-4ae1-ab1a-040876218335")
        resources.ApplyResources(Me.DockControl1, "DockControl1")
        Me.DockControl1.Name = "DockControl1"
        Me.HelpProvider1.SetShowHelp(Me.DockControl1, CType(resources.GetObject("DockControl1.ShowHelp"), Boolean))
        '
        'dcrMainFor2ndParts
        '
        Me.dcrMainFor2ndParts.Controls.Add(Me.dcResults2ndPartMain)
        Me.dcrMainFor2ndParts.Controls.Add(Me.dcCE2ndPartMain)
        Me.dcrMainFor2ndParts.Controls.Add(Me.dcDEE2ndPartMain)
        Me.dcrMainFor2ndParts.Controls.Add(Me.dcDME2ndPartMain)
        Me.dcrMainFor2ndParts.Controls.Add(Me.dcGCE2ndPartMain)
        Me.dcrMainFor2ndParts.Controls.Add(Me.dcTRE2ndPartMain)
        Me.dcrMainFor2ndParts.Controls.Add(Me.dcInvDefn2ndPartMain)
        Me.dcrMainFor2ndParts.Controls.Add(Me.dcInvEditor2ndPartMain)
        Me.dcrMainFor2ndParts.Controls.Add(Me.dcTutorials)
        Me.dcrMainFor2ndParts.Cursor = System.Windows.Forms.Cursors.Default
        Me.dcrMainFor2ndParts.Guid = New System.Guid("be7c29fa-cff4-425f-8c41-73cdbdad7d3c")
        Me.dcrMainFor2ndParts.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400, System.Windows.Forms.Orientation.Horizontal, New TD.SandDock.LayoutSystemBase() {New TD.SandDock.DocumentLayoutSystem(653, 369, New TD.SandDock.DockControl() {Me.dcResults2ndPartMain, Me.dcCE2ndPartMain, Me.dcDEE2ndPartMain, Me.dcDME2ndPartMain, Me.dcGCE2ndPartMain, Me.dcTRE2ndPartMain, Me.dcInvDefn2ndPartMain, Me.dcInvEditor2ndPartMain, Me.dcTutorials}, Me.dcCE2ndPartMain)})
        resources.ApplyResources(Me.dcrMainFor2ndParts, "dcrMainFor2ndParts")
        Me.dcrMainFor2ndParts.Manager = Nothing
        Me.dcrMainFor2ndParts.Name = "dcrMainFor2ndParts"
        Me.HelpProvider1.SetShowHelp(Me.dcrMainFor2ndParts, CType(resources.GetObject("dcrMainFor2ndParts.ShowHelp"), Boolean))
        '
        'dcResults2ndPartMain
        '
        Me.dcResults2ndPartMain.Controls.Add(Me.dcrResults)
        Me.dcResults2ndPartMain.Guid = New System.Guid("b32d72e2-b8bc-49ed-bfc2-c4e41117639c")
        resources.ApplyResources(Me.dcResults2ndPartMain, "dcResults2ndPartMain")
        Me.dcResults2ndPartMain.Name = "dcResults2ndPartMain"
        Me.HelpProvider1.SetShowHelp(Me.dcResults2ndPartMain, CType(resources.GetObject("dcResults2ndPartMain.ShowHelp"), Boolean))
        '
        'dcrResults
        '
        Me.dcrResults.Guid = New System.Guid("c28c6559-ab3e-4e47-90d2-c0fc5906c637")
        Me.dcrResults.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400)
        resources.ApplyResources(Me.dcrResults, "dcrResults")
        Me.dcrResults.Manager = Nothing
        Me.dcrResults.Name = "dcrResults"
        Me.HelpProvider1.SetShowHelp(Me.dcrResults, CType(resources.GetObject("dcrResults.ShowHelp"), Boolean))
        '
        'dcCE2ndPartMain
        '
        Me.dcCE2ndPartMain.Controls.Add(Me.dcrCE)
        Me.dcCE2ndPartMain.Guid = New System.Guid("4bcd8f9d-f6d4-4335-98d6-c034dcf0fd7f")
        resources.ApplyResources(Me.dcCE2ndPartMain, "dcCE2ndPartMain")
        Me.dcCE2ndPartMain.Name = "dcCE2ndPartMain"
        Me.HelpProvider1.SetShowHelp(Me.dcCE2ndPartMain, CType(resources.GetObject("dcCE2ndPartMain.ShowHelp"), Boolean))
        '
        'dcrCE
        '
        Me.dcrCE.Guid = New System.Guid("106b153d-2c62-4015-8046-80e91befb061")
        Me.dcrCE.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400)
        resources.ApplyResources(Me.dcrCE, "dcrCE")
        Me.dcrCE.Manager = Nothing
        Me.dcrCE.Name = "dcrCE"
        Me.HelpProvider1.SetShowHelp(Me.dcrCE, CType(resources.GetObject("dcrCE.ShowHelp"), Boolean))
        '
        'dcDEE2ndPartMain
        '
        Me.dcDEE2ndPartMain.Controls.Add(Me.dcrDEE)
        Me.dcDEE2ndPartMain.Guid = New System.Guid("44d0009b-73fb-455f-bbad-39d0b40fd554")
        resources.ApplyResources(Me.dcDEE2ndPartMain, "dcDEE2ndPartMain")
        Me.dcDEE2ndPartMain.Name = "dcDEE2ndPartMain"
        Me.HelpProvider1.SetShowHelp(Me.dcDEE2ndPartMain, CType(resources.GetObject("dcDEE2ndPartMain.ShowHelp"), Boolean))
        '
        'dcrDEE
        '
        Me.dcrDEE.Cursor = System.Windows.Forms.Cursors.Default
        Me.dcrDEE.Guid = New System.Guid("e3313633-366c-48d2-a5c9-079b2b372e56")
        Me.dcrDEE.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400)
        resources.ApplyResources(Me.dcrDEE, "dcrDEE")
        Me.dcrDEE.Manager = Nothing
        Me.dcrDEE.Name = "dcrDEE"
        Me.HelpProvider1.SetShowHelp(Me.dcrDEE, CType(resources.GetObject("dcrDEE.ShowHelp"), Boolean))
        '
        'dcDME2ndPartMain
        '
        Me.dcDME2ndPartMain.Controls.Add(Me.dcrDME)
        Me.dcDME2ndPartMain.Guid = New System.Guid("be3fcadc-918d-4d37-9cb0-fb5e6668488f")
        resources.ApplyResources(Me.dcDME2ndPartMain, "dcDME2ndPartMain")
        Me.dcDME2ndPartMain.Name = "dcDME2ndPartMain"
        Me.HelpProvider1.SetShowHelp(Me.dcDME2ndPartMain, CType(resources.GetObject("dcDME2ndPartMain.ShowHelp"), Boolean))
        '
        'dcrDME
        '
        Me.dcrDME.Controls.Add(Me.dcDME2ndPartListView)
        Me.dcrDME.Controls.Add(Me.dcDME2ndPartGridView)
        Me.dcrDME.Cursor = System.Windows.Forms.Cursors.Default
        Me.dcrDME.Guid = New System.Guid("e992f071-e771-4044-8dff-ad7305058d90")
        Me.dcrDME.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400, System.Windows.Forms.Orientation.Horizontal, New TD.SandDock.LayoutSystemBase() {New TD.SandDock.DocumentLayoutSystem(641, 267, New TD.SandDock.DockControl() {Me.dcDME2ndPartListView, Me.dcDME2ndPartGridView}, Me.dcDME2ndPartGridView)})
        resources.ApplyResources(Me.dcrDME, "dcrDME")
        Me.dcrDME.Manager = Nothing
        Me.dcrDME.Name = "dcrDME"
        Me.HelpProvider1.SetShowHelp(Me.dcrDME, CType(resources.GetObject("dcrDME.ShowHelp"), Boolean))
        '
        'dcDME2ndPartListView
        '
        Me.dcDME2ndPartListView.Guid = New System.Guid("fc5ac7be-f7ef-49c5-bd53-671fee95dcd1")
        resources.ApplyResources(Me.dcDME2ndPartListView, "dcDME2ndPartListView")
        Me.dcDME2ndPartListView.Name = "dcDME2ndPartListView"
        Me.HelpProvider1.SetShowHelp(Me.dcDME2ndPartListView, CType(resources.GetObject("dcDME2ndPartListView.ShowHelp"), Boolean))
        '
        'dcDME2ndPartGridView
        '
        Me.dcDME2ndPartGridView.Guid = New System.Guid("e1187364-916d-4da1-8d1d-d572f335d729")
        resources.ApplyResources(Me.dcDME2ndPartGridView, "dcDME2ndPartGridView")
        Me.dcDME2ndPartGridView.Name = "dcDME2ndPartGridView"
        Me.HelpProvider1.SetShowHelp(Me.dcDME2ndPartGridView, CType(resources.GetObject("dcDME2ndPartGridView.ShowHelp"), Boolean))
        '
        'dcGCE2ndPartMain
        '
        Me.dcGCE2ndPartMain.Controls.Add(Me.dcrGCE)
        Me.dcGCE2ndPartMain.Guid = New System.Guid("ab55384f-3c7e-402c-a791-160dbb870b0d")
        resources.ApplyResources(Me.dcGCE2ndPartMain, "dcGCE2ndPartMain")
        Me.dcGCE2ndPartMain.Name = "dcGCE2ndPartMain"
        Me.HelpProvider1.SetShowHelp(Me.dcGCE2ndPartMain, CType(resources.GetObject("dcGCE2ndPartMain.ShowHelp"), Boolean))
        '
        'dcrGCE
        '
        Me.dcrGCE.Guid = New System.Guid("dc302371-fb9d-4fff-8a27-8e426e298c65")
        Me.dcrGCE.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400)
        resources.ApplyResources(Me.dcrGCE, "dcrGCE")
        Me.dcrGCE.Manager = Nothing
        Me.dcrGCE.Name = "dcrGCE"
        Me.HelpProvider1.SetShowHelp(Me.dcrGCE, CType(resources.GetObject("dcrGCE.ShowHelp"), Boolean))
        '
        'dcTRE2ndPartMain
        '
        Me.dcTRE2ndPartMain.Controls.Add(Me.dcrTRE)
        Me.dcTRE2ndPartMain.Guid = New System.Guid("406d64cc-407f-44ea-b7cf-32fbef4798c0")
        resources.ApplyResources(Me.dcTRE2ndPartMain, "dcTRE2ndPartMain")
        Me.dcTRE2ndPartMain.Name = "dcTRE2ndPartMain"
        Me.HelpProvider1.SetShowHelp(Me.dcTRE2ndPartMain, CType(resources.GetObject("dcTRE2ndPartMain.ShowHelp"), Boolean))
        '
        'dcrTRE
        '
        Me.dcrTRE.Guid = New System.Guid("5c7a2263-8b79-4e2e-88cf-4d4c4711d3c7")
        Me.dcrTRE.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400)
        resources.ApplyResources(Me.dcrTRE, "dcrTRE")
        Me.dcrTRE.Manager = Nothing
        Me.dcrTRE.Name = "dcrTRE"
        Me.HelpProvider1.SetShowHelp(Me.dcrTRE, CType(resources.GetObject("dcrTRE.ShowHelp"), Boolean))
        '
        'dcInvDefn2ndPartMain
        '
        Me.dcInvDefn2ndPartMain.Controls.Add(Me.dcrInvDefn)
        Me.dcInvDefn2ndPartMain.Guid = New System.Guid("73da561e-3201-4a97-b3ba-756b52dc7d7d")
        resources.ApplyResources(Me.dcInvDefn2ndPartMain, "dcInvDefn2ndPartMain")
        Me.dcInvDefn2ndPartMain.Name = "dcInvDefn2ndPartMain"
        Me.HelpProvider1.SetShowHelp(Me.dcInvDefn2ndPartMain, CType(resources.GetObject("dcInvDefn2ndPartMain.ShowHelp"), Boolean))
        '
        'dcrInvDefn
        '
        Me.dcrInvDefn.Cursor = System.Windows.Forms.Cursors.Default
        Me.dcrInvDefn.Guid = New System.Guid("f18f2de1-9086-4604-b017-190ebc743d6f")
        Me.dcrInvDefn.LayoutSystem = New TD.SandDock.SplitLayoutSystem(250, 400)
        resources.ApplyResources(Me.dcrInvDefn, "dcrInvDefn")
        Me.dcrInvDefn.Manager = Nothing
        Me.dcrInvDefn.Name = "dcrInvDefn"
        Me.HelpProvider1.SetShowHelp(Me.dcrInvDefn, CType(resources.GetObject("dcrInvDefn.ShowHelp"), Boolean))
        '
        'dcInvEditor2ndPartMain
        '
        Me.dcInvEditor2ndPartMain.Guid = New System.Guid("15fa4194-5884-49cd-a92f-ccd3cbb5410c")
        resources.ApplyResources(Me.dcInvEditor2ndPartMain, "dcInvEditor2ndPartMain")
        Me.dcInvEditor2ndPartMain.Name = "dcInvEditor2ndPartMain"
        Me.HelpProvider1.SetShowHelp(Me.dcInvEditor2ndPartMain, CType(resources.GetObject("dcInvEditor2ndPartMain.ShowHelp"), Boolean))
        '
        'dcTutorials
        '
        Me.dcTutorials.Guid = New System.Guid("d44163bc-f621-4326-9d1d-73d605f0cf4d")
        resources.ApplyResources(Me.dcTutorials, "dcTutorials")
        Me.dcTutorials.Name = "dcTutorials"
        Me.HelpProvider1.SetShowHelp(Me.dcTutorials, CType(resources.GetObject("dcTutorials.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmToolbox
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.dcrMainFor2ndParts)
        Me.Controls.Add(Me.leftSandDock)
        Me.Controls.Add(Me.rightSandDock)
        Me.Controls.Add(Me.bottomSandDock)
        Me.Controls.Add(Me.topSandDock)
        Me.Controls.Add(Me.leftSandBarDock)
        Me.Controls.Add(Me.rightSandBarDock)
        Me.Controls.Add(Me.bottomSandBarDock)
        Me.Controls.Add(Me.topSandBarDock)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.IsMdiContainer = True
        Me.Name = "frmToolbox"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.topSandBarDock.ResumeLayout(False)
        Me.leftSandDock.ResumeLayout(False)
        Me.bottomSandDock.ResumeLayout(False)
        Me.dcOutput.ResumeLayout(False)
        Me.dcOutput.PerformLayout()
        Me.dcTaskList.ResumeLayout(False)
        Me.dcrMainFor2ndParts.ResumeLayout(False)
        Me.dcResults2ndPartMain.ResumeLayout(False)
        Me.dcCE2ndPartMain.ResumeLayout(False)
        Me.dcDEE2ndPartMain.ResumeLayout(False)
        Me.dcDME2ndPartMain.ResumeLayout(False)
        Me.dcrDME.ResumeLayout(False)
        Me.dcGCE2ndPartMain.ResumeLayout(False)
        Me.dcTRE2ndPartMain.ResumeLayout(False)
        Me.dcInvDefn2ndPartMain.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
