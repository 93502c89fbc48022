' Main window of the toolbox application, as a partial form class. This part declares the fields
' that other parts of the class wire up: menu and toolbar items, dock containers, editor and
' explorer controls, child forms, QC helpers, and the public button-click events. Fields declared
' WithEvents can have their events handled through Handles clauses anywhere in the partial class.
' The one piece of logic here is the Dispose override. It disposes designer components, then
' closes the shared simulation scheduler form on the thread that owns it, and only after that lets
' the base form finish disposing.
Option Strict Off
Imports Microsoft.VisualBasic.Fileio
Imports System.IO
Imports TD.SandDock
Imports Toolbox.Global
Imports VB = Microsoft.VisualBasic
Imports TD.SandBar
Imports SimulationDataset.SimulationDatasetDHelper
Imports System.Windows.Forms
Imports GeneratedDatasetUtilities
Imports System.Threading
Imports System.Collections.Generic
Imports Toolbox.FileOps
Imports System.ComponentModel
Imports Scheduler.frmRunSchedulerUITools
Imports CBM.Utilities
Imports ProjectStatus
Imports CBMProjectStartup
Imports System.Threading.Thread
Imports CBM.LandStandardization
Imports ToolboxProperties
Imports DbXmlUtilities.XMLFiles

Partial Public Class frmToolbox
    Inherits System.Windows.Forms.Form
    Implements Interfaces.ILog

#Region "Define variables"

    ''' <summary>
    ''' Dispose passes this delegate to frmSimulationScheduler.Invoke when the scheduler form
    ''' belongs to another thread, so the close runs on that thread. It is held in a public field so
    ''' other code can assign it before the form is disposed.
    ''' </summary>
    Public CloseSimulationSchedulerFunctionInstance As CloseSimulationSchedulerFunction
    ''' <summary>
    ''' Takes no arguments and returns nothing, which matches CloseSimulationScheduler, so that
    ''' method can be wrapped in an instance of this delegate.
    ''' </summary>
    Public Delegate Sub CloseSimulationSchedulerFunction()

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The SandBar menu, toolbar and container fields below are declared WithEvents, so their Click
    ''' and other events can be handled by methods with Handles clauses in other parts of this
    ''' partial class.
    ''' </summary>
    Friend WithEvents ContainerBar1 As TD.SandBar.ContainerBar
    Friend WithEvents ContainerBarClientPanel1 As TD.SandBar.ContainerBarClientPanel
    Friend WithEvents SandBarManager1 As TD.SandBar.SandBarManager
    Friend WithEvents leftSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents rightSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents bottomSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents topSandBarDock As TD.SandBar.ToolBarContainer
    Friend WithEvents MainMenu As TD.SandBar.MenuBar
    Friend WithEvents SandDockManager1 As TD.SandDock.SandDockManager
    Friend WithEvents leftSandDock As TD.SandDock.DockContainer
    Friend WithEvents rightSandDock As TD.SandDock.DockContainer
    Friend WithEvents topSandDock As TD.SandDock.DockContainer
    Friend WithEvents mbtnOpen As TD.SandBar.ButtonItem
    Friend WithEvents mbtnSave As TD.SandBar.ButtonItem
    Friend WithEvents mbtnNew As TD.SandBar.ButtonItem
    Friend WithEvents mbtnEdit As TD.SandBar.ButtonItem
    Friend WithEvents mbtnRename As TD.SandBar.ButtonItem
    Friend WithEvents mbtnRemove As TD.SandBar.ButtonItem
    Friend WithEvents mbtnCopy As TD.SandBar.ButtonItem
    Friend WithEvents mbtnGraph As TD.SandBar.ButtonItem
    Friend WithEvents mbtnNewFolder As TD.SandBar.ButtonItem
    Friend WithEvents mnuNew As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuOpen As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuClose As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuRecentProj As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuExit As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuNewProj As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuProjExp As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuSimExp As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuResExp As TD.SandBar.MenuButtonItem

    Friend WithEvents mnuMsgWin As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuProp As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuToolbar As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuAddToProj As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuSettings As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuComposers As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuDataEditors As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuSimSched As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuComSim As TD.SandBar.MenuButtonItem

    Friend WithEvents mnuComStandInit As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuComModelRun As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuComBioTurnover As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuComClimate As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuComDOMTurnover As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuComDistMatrices As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuComDistEvents As TD.SandBar.MenuButtonItem

    Friend WithEvents mnuDEForestInventory As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuDEClimate As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuDEDistEvents As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuDEDistMatrices As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuDEGrowthCurves As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuDEInventory As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuDEDefault As TD.SandBar.MenuButtonItem

    Friend WithEvents mnuComGrowthYeild As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuComVolToBio As TD.SandBar.MenuButtonItem
    Friend WithEvents mmnuFile As TD.SandBar.MenuBarItem
    Friend WithEvents mmnuView As TD.SandBar.MenuBarItem
    Friend WithEvents mmnuHelp As TD.SandBar.MenuBarItem
    Friend WithEvents mmnuTools As TD.SandBar.MenuBarItem
    Friend WithEvents mmnuProject As TD.SandBar.MenuBarItem
    Friend WithEvents mnuHelp As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuTutorials As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuAbout As TD.SandBar.MenuButtonItem

    ''' <summary>
    ''' These two DockControl fields are the SandDock pages hosting the assumption composers and the
    ''' project manager, alongside the dock containers declared above.
    ''' </summary>
    Friend WithEvents dcAssumptionComposers As TD.SandDock.DockControl
    Friend WithEvents dcProjectManager As TD.SandDock.DockControl
    Friend WithEvents mnuProjQCCheck As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuKnownIssues As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuDisplayLanguage As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuCCProject As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuGCGroups As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuInventoryGroups As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItemGrowthMultipliers As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItemDisturbanceMultipliers As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItemHistoricGC As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItemHistoricDistTypes As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItemDistMult As TD.SandBar.MenuButtonItem
    Friend WithEvents MenuButtonItemNonForestInitialization As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuCheckForUpdates As TD.SandBar.MenuButtonItem

#Region "Dock pages"
    ''' <summary>
    ''' Shared, so a single frmToolbox reference is kept for the whole type rather than one per form
    ''' instance.
    ''' </summary>
    Private Shared _toolbox As frmToolbox
#End Region

#Region "CBMPROJ File Properties"
    Private _wbTutorialContainer As System.Windows.Forms.WebBrowser
    Private _currentCBMPROJfullPathnName As String
    Private _oldCBMPROJfullPathnName As String
    ''' <summary>
    ''' Plain Boolean field, so it starts as False until other code sets it.
    ''' </summary>
    Private AnyProjectOpened As Boolean
    ''' <summary>
    ''' Array of pre-tool plugins, which is Nothing until other code allocates or assigns it.
    ''' </summary>
    Private preTools() As Interfaces.PluginServices.PreToolPlugin

#End Region

#Region "Form Graph Controls"

    Private WithEvents frmToolboxProperties As ToolboxProperties.CtrlToolboxProp

    ' Inventory Definition
    Private WithEvents _frmSpeciesType As InventoryDefinitions.frmSpeciesType
    Private WithEvents _frmClassifiers As InventoryDefinitions.frmClassifiers
    Private WithEvents _frmDistType As InventoryDefinitions.frmDType
    Private WithEvents _frmInventoryGroup As InventoryDefinitions.FrmInventoryGroup
    Private WithEvents _frmGCGroup As InventoryDefinitions.FrmGCGroup
    Private WithEvents _frmForestType As InventoryDefinitions.FrmForestType
    Private WithEvents _frmSPU As InventoryDefinitions.ucSpuAdmEco

    ' Inventory Editor
    Private WithEvents _frmInventoryEditor As InventoryEditor.ctrInventoyEditor

    ' Climate Editor
    Private WithEvents _frmClimateSearch As ucClimate.frmClimateSearch

    ' DEE
    Private WithEvents _frmDEESearch As ucDEE.frmDistInfoSearch

    ' DME
    Private WithEvents _frmDMESearch As DMEditor.frmDMSearch
    Private WithEvents _frmDMEDefaultSearch As DMEditor.frmDMDefaultSearch

    ' GCE
    Private WithEvents _frmGCESearch As ucGCE.frmGCSearch

    ' TRE
    Private WithEvents _frmTRESearch As TRE.frmTRSearch

    ' Default Input Editor
    Private WithEvents _frmDefaultDataEditor As DefaultInputEditor.FrmDefaultInputEditor


    ' Composers
    Private WithEvents _ucAC As ucAssumptionComposers
    ''' <summary>
    ''' Rectangle is a structure, so this starts as an empty rectangle (X, Y, Width and Height all
    ''' 0) until assigned, never Nothing.
    ''' </summary>
    Private acRectangle As System.Drawing.Rectangle

    ' Projet Exp
    Private WithEvents _ucProjExp As ProjectSimulationExplorer.FrmProjExplorer

    ' Simulation Exp
    Private WithEvents _ucSimExp As ProjectSimulationExplorer.FrmSimuExplorer

    'Results Viewers
    Private WithEvents _frmResExp As PostProcessorVisualization.frmViewManager

    ' Project Manager
    Private WithEvents _frmProjManager As ProjectManager2.frmProjectManager

    ''' <summary>
    ''' Both rectangles start at 0,0 with size 0 by 0, because Rectangle is a value type.
    ''' </summary>
    Private pmRectangle_Small As System.Drawing.Rectangle
    Private pmRectangle_Big As System.Drawing.Rectangle

#End Region

#Region "Form Forms"
    ''' <summary>
    ''' Shared, so every frmToolbox instance sees the same scheduler form, and disposing any
    ''' instance closes it. It may be Nothing if no scheduler form was ever created, which is why
    ''' Dispose checks before using it.
    ''' </summary>
    Public Shared WithEvents frmSimulationScheduler As Scheduler.frmRunScheduler
    ''' <summary>
    ''' Thread object for simulation work, Nothing until other code creates it.
    ''' </summary>
    Private _simulationThread As System.Threading.Thread
    Private WithEvents frmNewProj As frmNewProject              ' form to create a new empty project
    Private WithEvents frmAddDataToCurrentProject As frmAddNewData
    Private WithEvents frmLogWindow As Logger.frmLog            ' form to create and display a Log (Window
    Private WithEvents _frmProjectSummary As frmProjectSummary   ' form to show a project summary
    Private WithEvents qcHelper As QCLibrary.QC
    ''' <summary>
    ''' List view item tracked for hover, used together with qcToolTip below; it stays Nothing until
    ''' assigned.
    ''' </summary>
    Private m_HoveredItem As ListViewItem
    Private qcToolTip As System.Windows.Forms.ToolTip            ' tool tip to display over QC
    ''' <summary>
    ''' Separate thread reference for QC work, kept apart from _simulationThread.
    ''' </summary>
    Private QCThread As Thread
#End Region
    Public globalOptions As [Global].Options
    ''' <summary>
    ''' Shared and created with New at type initialisation, so one ProjectStatus instance exists
    ''' before any form is built, and all instances use it.
    ''' </summary>
    Private Shared projStatus As New ProjectStatus.ProjectStatus
#End Region

    Private isProjectSelected As Boolean

    ''' <summary>
    ''' for status bar
    ''' </summary>
    ''' <remarks></remarks>
    Private _status As TD.SandBar.StatusBar
    ''' <summary>
    ''' StatusBarItem held alongside _status so a panel can be reached directly without searching
    ''' the bar's items.
    ''' </summary>
    Private _statusBarPanel As StatusBarItem

    ''' <summary>
    ''' splash window
    ''' </summary>
    Private WithEvents _frmSplash As frmSplash3

    Private _frmAbout As frmAbout

    ''' <summary>
    ''' Default Window Layout name
    ''' </summary>
    ''' <remarks></remarks>
    Private defaultWindowLayoutFileName As String

#Region "Interface Events"

#Region "interface btnOpen_Cliced"
    ''' <summary>
    ''' Public events declared with delegate types defined elsewhere; outside code subscribes with
    ''' AddHandler or Handles, and they fire only where this class raises them.
    ''' </summary>
    Public Event btnOpen_Clicked As btnOpen_ClickedEventHandler
#End Region

#Region "interface btnNew_Cliced"
    Public Event btnNew_Clicked As btnNew_ClickedEventHandler
#End Region

#Region "interface btnSave_Cliced"
    Public Event btnSave_Clicked As btnSave_ClickedEventHandler
#End Region

#Region "interface btnCopy_Cliced"
    Public Event btnCopy_Clicked As btnCopy_ClickedEventHandler
#End Region

#Region "interface btnRename_Cliced"
    Public Event btnRename_Clicked As btnRename_ClickedEventHandler
#End Region

#Region "interface btnRemove_Cliced"
    Public Event btnRemove_Clicked As btnRemove_ClickedEventHandler
#End Region

#Region "interface btnGraph_Cliced"
    Public Event btnGraph_Clicked As btnGraph_ClickedEventHandler
#End Region

#Region "interface btnNewFolder_Cliced"
    Public Event btnNewFolder_Clicked As btnNewFolder_ClickedEventHandler
#End Region

#Region "interface btnEdit_Cliced"
    Public Event btnEdit_Clicked As btnEdit_ClickedEventHandler
#End Region

#End Region

#Region "Private Fields"

    ''' <summary>
    ''' Kept as the Interfaces.IToolBarButtons type, so any implementation of that interface can be
    ''' assigned.
    ''' </summary>
    Private _toolbarUser As Interfaces.IToolBarButtons
    Private _ttONtoolbar As System.Windows.Forms.ToolTip

    Private InitialProject As String

#End Region

    Public UpdateLogWindowFunctionInstance As UpdateLogWindowFunction  'need to define some variable here to keep the handle of the updelegate...otherwise it could be GCed...dangerous

#Region "Properties"

    ''' <summary>
    ''' Shared, so it reflects the most recent Dispose call on any instance. For example,
    ''' Dispose(True) sets it to True, while a finalizer-driven Dispose(False) sets it back to
    ''' False.
    ''' </summary>
    Shared _isDisposing As Boolean = False

#End Region

    ''' <summary>
    ''' Calls Close directly, so it must run on the thread that created the scheduler form. Dispose
    ''' calls it directly only when InvokeRequired is False, and otherwise routes it through Invoke.
    ''' </summary>
    Private Sub CloseSimulationScheduler()
        frmSimulationScheduler.Close()
    End Sub

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Recorded first, so the flag is already set while components and the scheduler form are
        ' being torn down below.
        _isDisposing = disposing
        ' Managed components are disposed only on an explicit Dispose (disposing = True), because
        ' during finalisation other managed objects may already be collected.
        If disposing AndAlso Not (components Is Nothing) Then
            components.Dispose()
        End If
        ' The scheduler is closed whether disposing is True or False. The Nothing check skips the
        ' case where it was never created.
        If Not frmSimulationScheduler Is Nothing Then
            ' Invoke is synchronous, so the scheduler has finished closing before MyBase.Dispose
            ' runs on the next step.
            If frmSimulationScheduler.InvokeRequired Then
                frmSimulationScheduler.Invoke(CloseSimulationSchedulerFunctionInstance)
            Else
                CloseSimulationScheduler()
            End If
        End If
        ' Called last, so the base form is torn down only after components and the scheduler form
        ' have been handled.
        MyBase.Dispose(disposing)
    End Sub

End Class
