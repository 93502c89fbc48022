' Splash form that, on load, centers itself, asks the host to open the project manager, shows the
' application version and starts a timer; each timer tick or a click raises TimesUp for the host
' to act on, and painting draws a black border.
Imports System.Drawing.Drawing2D

Public Class frmSplash3
    Inherits System.Windows.Forms.Form
    Private yPos As Integer
    Private myBmp As Bitmap
    Public Event TimesUp()
    Public Event LaunchProjManager()

    Public Sub New()
        MyBase.New()
        ' Set before InitializeComponent so the form's localized resources load in that culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub


    Private Sub frmSplash_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CenterToParent()
        RaiseEvent LaunchProjManager()
        Me.Timer.Start()

        'this is the version number
        Dim v As System.Version
        v = My.Application.Info.Version

        Me.LabelVersion.Text = v.ToString
    End Sub

    Private Sub frmSplash_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick, MyBase.Click
        RaiseEvent TimesUp()
    End Sub

    Private Sub frmSplash_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Using borderPen As New Pen(Color.Black, 6)
            e.Graphics.DrawRectangle(borderPen, 0, 0, Me.Width, Me.Height)
        End Using
    End Sub
End Class
