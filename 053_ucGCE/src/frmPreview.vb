' Hosts a ucGcAss control built for one growth curve ID and docked to fill the preview panel. Main
' runs the form on its own using ID 1.
Imports System.Threading
Imports [Global].StringUtilities

Public Class frmPreview
    Private _ucPreview As ctrGraphSummary
    Private ucDetail As ucGCDetail
    Private gcAssControl As ucGcAss
    Public Sub New(ByVal GC As Integer)
        ' The UI culture is set before InitializeComponent so that localized designer resources
        ' load in that culture.
        Thread.CurrentThread.CurrentUICulture = ci 

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The control is docked to fill before it is added, so it takes the panel's full size as
        ' soon as the panel lays it out.
        gcAssControl = New ucGcAss(GC)
        gcAssControl.Dock = DockStyle.Fill

        pnlPreview.Controls.Add(gcAssControl)

    End Sub

    Public Shared Sub Main()
        ' Application.Run shows the form and blocks until it closes. The fixed argument previews
        ' growth curve 1.
        Application.Run(New frmPreview(1))
    End Sub
End Class
