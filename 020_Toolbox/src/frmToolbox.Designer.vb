Option Explicit On 
Option Strict On

Imports Toolbox.ToolboxProperties.PropertiesEnum
Imports Toolbox.ToolboxProperties
Imports System.Windows.Forms

Partial Public Class frmToolbox
    Inherits System.Windows.Forms.Form
    Implements Interfaces.ILog

#Region " Windows Form Designer generated code "

    Friend WithEvents mnuDETre As TD.SandBar.MenuButtonItem
    Friend WithEvents ToolBar As TD.SandBar.ToolBar
    Friend WithEvents imgMnu As System.Windows.Forms.ImageList
    Friend WithEvents DockControl1 As TD.SandDock.DockControl
    Friend WithEvents dcrMainFor2ndParts As TD.SandDock.DocumentContainer
    Friend WithEvents dcResults2ndPartMain As TD.SandDock.DockControl
    Friend WithEvents dcDEE2ndPartMain As TD.SandDock.DockControl
    Friend WithEvents dcDME2ndPartMain As TD.SandDock.DockControl
    Friend WithEvents dcGCE2ndPartMain As TD.SandDock.DockControl
    Friend WithEvents dcTRE2ndPartMain As TD.SandDock.DockControl
    Friend WithEvents dcCE2ndPartMain As TD.SandDock.DockControl
    Friend WithEvents dcrResults As TD.SandDock.DocumentContainer
    Friend WithEvents dcrDEE As TD.SandDock.DocumentContainer
    Friend WithEvents dcrDME As TD.SandDock.DocumentContainer
    Friend WithEvents dcrGCE As TD.SandDock.DocumentContainer
    Friend WithEvents dcrTRE As TD.SandDock.DocumentContainer
    Friend WithEvents dcrCE As TD.SandDock.DocumentContainer
    Friend WithEvents dcDME2ndPartListView As TD.SandDock.DockControl
    Friend WithEvents dcDME2ndPartGridView As TD.SandDock.DockControl
    Friend WithEvents dcInvDefn2ndPartMain As TD.SandDock.DockControl
    Friend WithEvents dcInvEditor2ndPartMain As TD.SandDock.DockControl
    Friend WithEvents dcTutorials As TD.SandDock.DockControl
    Friend WithEvents dcSimExp As TD.SandDock.DockControl
    Friend WithEvents dcProjExp As TD.SandDock.DockControl
    Friend WithEvents dcResExp As TD.SandDock.DockControl
    Friend WithEvents dcProp As TD.SandDock.DockControl
    Friend WithEvents mnuProjManager As TD.SandBar.MenuButtonItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents mnuSpeciesTypes As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuClassifiers As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuDisturbanceTypes As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuForestTypes As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuSpatialUnitsnBoundaries As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuShowAll As TD.SandBar.MenuButtonItem
    Friend WithEvents dcrInvDefn As TD.SandDock.DocumentContainer
    Friend WithEvents mbtnReset As TD.SandBar.ButtonItem

    Private WithEvents bottomSandDock As TD.SandDock.DockContainer
    Friend WithEvents dcTaskList As TD.SandDock.DockControl
    Friend WithEvents lvTaskList As System.Windows.Forms.ListView
    Friend WithEvents colTaskType As System.Windows.Forms.ColumnHeader
    Friend WithEvents colDescription As System.Windows.Forms.ColumnHeader
    Friend WithEvents colWhere As System.Windows.Forms.ColumnHeader
    Friend WithEvents dcOutput As TD.SandDock.DockControl
    Friend WithEvents txtOutput As System.Windows.Forms.TextBox
    Friend WithEvents mnuTaskList As TD.SandBar.MenuButtonItem
    Friend WithEvents mnuProjectSummary As TD.SandBar.MenuButtonItem
    Friend WithEvents colLaunchToolID As System.Windows.Forms.ColumnHeader

#End Region

End Class
