Imports System.Windows.Forms
Public Class frmLanguageSelectorFromMenu

    Public Sub New()
        ' Set before InitializeComponent so the designer resources load for the user's regional
        ' culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = System.Threading.Thread.CurrentThread.CurrentCulture

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ComboBoxAvailableLanguages.SelectedIndex = 0

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Enum Languages
        fr_CA
        en
        ru_RU
    End Enum

    Private Sub btnSelectLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectLanguage.Click
    End Sub
End Class
