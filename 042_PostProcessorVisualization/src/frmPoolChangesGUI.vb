Imports [Global].StringUtilities
Imports System.Threading

Public Class frmPoolChangesGUI
    Public Sub New()
        MyBase.New()

        ' Must run before InitializeComponent so resources load in this culture.
        Thread.CurrentThread.CurrentUICulture = ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
End Class
