' Lets the user pick the interface language at startup from a combo box and keeps the choice in
' the shared Options instance. The combo index drives both handlers. SelectedIndexChanged relabels
' the button and checkbox in the highlighted language. The Select button maps the same index to a
' culture, a startup language name, an archive index database, a pre-made views file and a
' tutorials folder, saves Options, and then applies the culture to the current thread. The order
' of items in the combo box must match the Select Case branches in both handlers.
Imports [Global]
Imports System.IO
Public Class frmLanguageSelector


    Public Sub New()
        ' Aligns the UI culture with the regional culture before InitializeComponent, so any
        ' culture-specific resources loaded by the designer code follow the regional culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = System.Threading.Thread.CurrentThread.CurrentCulture

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Moving from no selection to index 0 raises SelectedIndexChanged, so the captions start
        ' in English and the Select button has an index to act on.
        ComboBoxAvailableLanguages.SelectedIndex = 0

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    'Changing the French selection to English makes the following flow of events happen.
    Private Sub btn_LanguageEnglish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' The culture is kept in StringUtilities.ci and that same object is applied to the thread,
        ' so both hold en-CA.
        StringUtilities.ci = New System.Globalization.CultureInfo("en-CA")

        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        ' The stop-asking flag gets its own save before the language is set, so this choice is
        ' written in two separate saves.
        If chkbox_stopAsking.Checked Then
            Options.getInstance("", True).ShowLanguageSelectionAtStartup = False
            Options.getInstance("", True).save()
        End If

        Options.getInstance("", True).StartupLanguage = "english"
        Options.getInstance("", True).save()

    End Sub

    'Changing the English selection to French makes the following flow of events happen.
    Private Sub btn_LanguageFrench_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        StringUtilities.ci = New System.Globalization.CultureInfo("fr-CA")
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        If chkbox_stopAsking.Checked Then
            Options.getInstance("", True).ShowLanguageSelectionAtStartup = False
            Options.getInstance("", True).save()
        End If

        Options.getInstance("", True).StartupLanguage = "french"
        Options.getInstance("", True).save()

    End Sub

    ''' <summary>
    ''' Returns True when the configured database may be replaced by a language default: either its
    ''' name is one of the four shipped defaults, or its file is missing.
    ''' </summary>
    Private Function isAnyDefaultAidbSelected() As Boolean

        Dim db As String = Options.getInstance("", True).ArchiveIndexDbFileName

        Select Case db
            Case "ArchiveIndex_Beta_Install.mdb", _
                 "ArchiveIndex_Beta_Install_fr.mdb", _
                 "ArchiveIndex_Beta_Install_ru.mdb", _
                 "ArchiveIndex_Beta_Install_es.mdb"
                'OK: Any Default Ai is fine = No changes to be done here...
                Return True
            ' A custom name is kept only if its file exists under ArchiveIndexDbPath. For example,
            ' MyIndex.mdb that is present returns False and is left alone, while a missing one
            ' returns True and the caller overwrites the name.
            Case Else
                'Does the AIDB file exists? If Yes
                If File.Exists(Path.Combine(Options.getInstance("", True).ArchiveIndexDbPath, Options.getInstance("", True).ArchiveIndexDbFileName)) Then
                    'No, Not a default AIDB and it exist, so...
                    'We don't change anything...
                    Return False
                Else
                    'No, Original AIDB is Lost! And We Have to Go Back to Default!
                    Return True
                End If

        End Select

    End Function

    ''' <summary>
    ''' Each branch sets culture, StartupLanguage, views file and tutorials folder. The database
    ''' name changes only when isAnyDefaultAidbSelected allows it, so an existing custom database
    ''' survives a language switch.
    ''' </summary>
    Private Sub btnSelectLangauge_Click(sender As System.Object, e As System.EventArgs) Handles btnSelectLangauge.Click
        Select Case Me.ComboBoxAvailableLanguages.SelectedIndex
            Case 0
                StringUtilities.ci = New System.Globalization.CultureInfo("en-CA")

                Options.getInstance("", True).StartupLanguage = "english"

                ' For example, with ArchiveIndex_Beta_Install_fr.mdb configured and index 0
                ' chosen, the name becomes ArchiveIndex_Beta_Install.mdb, because every shipped
                ' default counts as replaceable.
                If isAnyDefaultAidbSelected() Then
                    Options.getInstance("", True).ArchiveIndexDbFileName = "ArchiveIndex_Beta_Install.mdb"
                End If
                Options.getInstance("", True).PreMadeViewsFileName = "iview.dat"
                Options.Defaults.tutorialsDirectory = "Tutorials\"

            Case 1
                StringUtilities.ci = New System.Globalization.CultureInfo("fr-CA")

                Options.getInstance("", True).StartupLanguage = "french"
                If isAnyDefaultAidbSelected() Then
                    Options.getInstance("", True).ArchiveIndexDbFileName = "ArchiveIndex_Beta_Install_fr.mdb"
                End If
                Options.getInstance("", True).PreMadeViewsFileName = "iview.fr.dat"
                ' French and Spanish have their own tutorial folders, while English, Russian and
                ' Polish use Tutorials\.
                Options.Defaults.tutorialsDirectory = "TutorialsFR\"

            Case 2
                StringUtilities.ci = New System.Globalization.CultureInfo("ru-RU")

                Options.getInstance("", True).StartupLanguage = "russian"

                If isAnyDefaultAidbSelected() Then
                    Options.getInstance("", True).ArchiveIndexDbFileName = "ArchiveIndex_Beta_Install_ru.mdb"
                End If
                Options.getInstance("", True).PreMadeViewsFileName = "iview.ru.dat"
                Options.Defaults.tutorialsDirectory = "Tutorials\"

            Case 3
                StringUtilities.ci = New System.Globalization.CultureInfo("es-MX")

                Options.getInstance("", True).StartupLanguage = "spanish"

                If isAnyDefaultAidbSelected() Then
                    Options.getInstance("", True).ArchiveIndexDbFileName = "ArchiveIndex_Beta_Install_es.mdb"
                End If
                Options.getInstance("", True).PreMadeViewsFileName = "iview.es.dat"
                Options.Defaults.tutorialsDirectory = "TutorialsES\"

            Case 4
                StringUtilities.ci = New System.Globalization.CultureInfo("pl-PL")

                Options.getInstance("", True).StartupLanguage = "polish"

                If isAnyDefaultAidbSelected() Then
                    ' Polish has its own views file but reuses the English default database name.
                    Options.getInstance("", True).ArchiveIndexDbFileName = "ArchiveIndex_Beta_Install.mdb"
                End If
                Options.getInstance("", True).PreMadeViewsFileName = "iview.pl.dat"
                Options.Defaults.tutorialsDirectory = "Tutorials\"

            ' Any index outside 0 to 4, including -1 when nothing is selected, gets the English
            ' settings.
            Case Else
                StringUtilities.ci = New System.Globalization.CultureInfo("en-CA")

                Options.getInstance("", True).StartupLanguage = "english"

                If isAnyDefaultAidbSelected() Then
                    Options.getInstance("", True).ArchiveIndexDbFileName = "ArchiveIndex_Beta_Install.mdb"
                End If
                Options.getInstance("", True).PreMadeViewsFileName = "iview.dat"
                Options.Defaults.tutorialsDirectory = "Tutorials\"

        End Select

        ' A single save writes everything the branch set, and the thread UI culture is switched
        ' only after that.
        Options.getInstance("", True).save()

        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        ' Clearing ShowLanguageSelectionAtStartup needs a second save because the first one has
        ' already run.
        If chkbox_stopAsking.Checked Then
            Options.getInstance("", True).ShowLanguageSelectionAtStartup = False
            Options.getInstance("", True).save()
        End If

    End Sub

    Private Sub ComboBoxAvailableLanguages_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComboBoxAvailableLanguages.SelectedIndexChanged
        ' Skips -1, which the combo reports when no item is selected.
        If Me.ComboBoxAvailableLanguages.SelectedIndex > -1 Then
            Select Case Me.ComboBoxAvailableLanguages.SelectedIndex
                ' Captions appear in the highlighted language so the user can read them before
                ' confirming. The index order matches btnSelectLangauge_Click.
                Case 0
                    btnSelectLangauge.Text = "Select"
                    chkbox_stopAsking.Text = "Don't ask me again."
                Case 1
                    btnSelectLangauge.Text = "Sélectionner"
                    chkbox_stopAsking.Text = "Ne me demandez pas encore."
                Case 2
                    btnSelectLangauge.Text = "Выбрать"
                    chkbox_stopAsking.Text = "Не задавать вопрос снова."
                Case 3
                    btnSelectLangauge.Text = "Seleccionar"
                    chkbox_stopAsking.Text = "No preguntar nuevamente."
                Case 4
                    btnSelectLangauge.Text = "Wybierz"
                    chkbox_stopAsking.Text = "Nie pytaj ponownie"
                Case Else
                    btnSelectLangauge.Text = "Select"
                    chkbox_stopAsking.Text = "Don't ask me again."
            End Select
        End If
    End Sub

End Class
