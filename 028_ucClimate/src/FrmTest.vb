Public Class FrmTest
    Inherits System.Windows.Forms.Form

    Public Shared Sub Main()
        Application.Run(New FrmTest)
    End Sub

    Public Sub New()
        MyBase.New()
        ' Set before InitializeComponent so the test window and the control use the same UI
        ' culture.
        Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Dim uc As New Global.ucClimate.ucClimate(1)
        ' Docked to Fill so the control follows the test window as it resizes.
        Me.Controls.Add(uc)
        uc.Dock = System.Windows.Forms.DockStyle.Fill

    End Sub

End Class
