#Region "Imports"
Imports Interfaces
Imports Toolbox.frmToolboxAPI
Imports Toolbox.modMain
Imports TD.SandBar
Imports Toolbox.tbPerspectives
Imports Toolbox.ToolboxMenuItemsDevelopment
Imports Toolbox.GeneralStrings
Imports System.Environment
Imports TD.SandDock
Imports ToolboxControls

#End Region
Partial Public Class frmToolbox
    Inherits System.Windows.Forms.Form
    Implements Interfaces.ILog
End Class
