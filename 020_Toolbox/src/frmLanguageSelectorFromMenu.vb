' Menu version of the language picker: it only records the chosen startup language in Options and
' saves it, without changing the thread culture or data files.
Imports System.Windows.Forms
Public Class frmLanguageSelectorFromMenu

    Public Sub New()
        System.Threading.Thread.CurrentThread.CurrentUICulture = System.Threading.Thread.CurrentThread.CurrentCulture

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ComboBoxAvailableLanguages.SelectedIndex = 0

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Member order gives fr_CA=0, en=1, ru_RU=2, which must follow the combo box items because the
    ''' index is cast straight to this enum.
    ''' </summary>
    Enum Languages
        fr_CA
        en
        ru_RU
    End Enum

    Private Sub btnSelectLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectLanguage.Click
        Select Case CType(ComboBoxAvailableLanguages.SelectedIndex, Languages)
            Case Languages.fr_CA
                [Global].Options.getInstance("", True).StartupLanguage = "french"
            Case Languages.ru_RU
                [Global].Options.getInstance("", True).StartupLanguage = "russian"
            ' Index 1 and any unmatched value such as -1 end up as english.
            Case Else
                [Global].Options.getInstance("", True).StartupLanguage = "english"
        End Select
        [Global].Options.getInstance("", True).save()
    End Sub
End Class
