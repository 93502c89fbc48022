Option Explicit On
Option Strict Off

Imports ArchiveIndexDataset
Imports ucGrandPappy

Imports System
Imports System.Data
Imports System.ComponentModel
Imports System.Windows.Forms
Imports ToolboxControls
Imports System.Threading
Imports StringUtilities

''' <summary>
''' Preview window that holds one tab page and has no code of its own beyond the constructor.
''' </summary>
Public Class frmPreview

    Friend WithEvents bveEvents As PostProcessorVisualization.frmBVEvTwo

    Private _sqlString As String
    Private _dbPathAndName As String
    Private _dtSource As DataTable

    Public Sub New()
        MyBase.New()

        ' Set before InitializeComponent so ApplyResources loads the layout for this culture.
        Threading.Thread.CurrentThread.CurrentUICulture = ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

End Class
