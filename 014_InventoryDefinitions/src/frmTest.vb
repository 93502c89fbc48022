''' <summary>
''' Runs a message loop on a new FrmTest, whose constructor fills the whole window with one docked
''' frmDType instance.
''' </summary>
Public Class FrmTest

    Public Shared Sub Main()
        Application.Run(New FrmTest())
    End Sub

    Public Sub New()
        MyBase.New()
        System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci
        InitializeComponent()
        Dim newDtypeControl As New frmDType
        Me.Controls.Add(newDtypeControl)
        ' Fill docking makes the added control take the form's client area and resize with it.
        newDtypeControl.Dock = DockStyle.Fill
    End Sub

End Class
