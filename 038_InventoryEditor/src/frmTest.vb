Public Class FrmTest

    Public Shared Sub Main()
        Application.Run(New FrmTest)
    End Sub

    Public Sub New()
        MyBase.New()

        ' Set the UI culture before InitializeComponent so resources load in that culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = _
            Global.Global.StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Dim iev As New ctrInventoyEditor
        iev.Dock = DockStyle.Fill
        Me.Controls.Add(iev)

    End Sub

End Class
