Option Strict On
Option Explicit On
Imports [Global].StringUtilities
Public Class ProgressForm

    Public Sub New(ByVal maximum As Integer)
        ' Set before InitializeComponent, which loads resources for the current UI culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci


        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = maximum
        ProgressBar1.Step = 1
    End Sub
 
    Public Sub UpdateGUI(ByVal title As String, ByVal taskPerformed As String)
        Me.Text = title
        lblProgressBarTitle.Text = taskPerformed
        ProgressBar1.PerformStep()
        ' Repaint now, not when the message loop next runs.
        Me.Refresh()
    End Sub
End Class
