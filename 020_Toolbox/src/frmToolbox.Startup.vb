' Startup and shell-management part of the main toolbox form. Main reads the command line, builds
' the form with an optional project path, runs the message loop and closes the form in its Finally
' block. The helpers set up the shared Options instance from that path, show the splash, language
' and disclaimer dialogs, and close the docked panels. They also reopen a development project from
' its .mdb, set the title and status bar, and switch the project-dependent menus. State shared
' across these helpers includes the Options instance, InitialProject, the status bar fields and
' isProjectSelected.
#Region "Imports statements"
Imports System.Threading
Imports System.Xml
Imports System.Reflection.Assembly
Imports Microsoft.Win32
Imports System.IO
Imports System.Data.OleDb
Imports System.Security.Permissions
Imports [Global]
Imports ToolboxControls
Imports ToolboxProperties
Imports InventoryDefinitions
Imports InventoryEditor
Imports ucClimate
Imports ucDEE
Imports DMEditor
Imports ucGCE
Imports TRE
Imports DefaultInputEditor
Imports ProjectSimulationExplorer
Imports PostProcessorVisualization
Imports ProjectManager2
Imports Scheduler
Imports Logger
Imports Logger.Log
Imports QCLibrary

#End Region

Partial Public Class frmToolbox
    Inherits System.Windows.Forms.Form
    Implements Interfaces.ILog


#Region "Members"

#End Region

#Region "ILog"

    ''' <summary>
    ''' Satisfies Interfaces.ILog with an empty body, so log items sent through the interface to
    ''' this form produce no output here.
    ''' </summary>
    Public Sub WriteLog(ByVal logitem As String, Optional ByVal icon As Short = 1) Implements Interfaces.ILog.WriteLog

    End Sub

#End Region

#Region "Options Management"

    ''' <summary>
    ''' projectFile must not be Nothing, since its Length is read; an empty string gives
    ''' getInstance("", False), any non-empty path gives getInstance(path, True).
    ''' </summary>
    Private Sub InitOptions(ByVal projectFile As String)
        Dim openProject As Boolean
        openProject = False

        If projectFile.Length > 0 Then
            openProject = True
        End If

        globalOptions = Options.getInstance(projectFile, openProject)

        'if anything needs to be changed in the options file (not available from the UI)
        'do it here
        Dim useCUDAMakelist As Boolean = globalOptions.UseCUDAMakelist
        ' Reads the current value and assigns it back through the property, leaving the value
        ' unchanged; GPUChunkSize below follows the same pattern.
        globalOptions.UseCUDAMakelist = useCUDAMakelist

        Dim chunk As Integer = globalOptions.GPUChunkSize
        globalOptions.GPUChunkSize = chunk

        'write out which project file was used at initialization time
        Dim DialogMessage As String = StringUtilities.GetStringResource("TB_UsingProjectFile")

        'display the global value
        If Options.getInstance("", True).ProjectFile.Length > 0 Then
            ' The message reads ProjectFile from getInstance("", True) rather than from
            ' globalOptions, and falls back to the TB_None resource text when that path is empty.
            DialogMessage += Options.getInstance("", True).ProjectFile
        Else
            DialogMessage += StringUtilities.GetStringResource("TB_None")
        End If
        Log.WriteLine(DialogMessage, EnumModule.LogIcons.Information)

    End Sub

#End Region

#Region "Splash Screen Handling"
    ''' <summary>
    ''' Refresh forces the splash to paint at once, before any message loop is pumping paint
    ''' messages.
    ''' </summary>
    Private Sub DoSplashAndStartScreen()
        'add splash #1 logo
        _frmSplash.Show()
        _frmSplash.Refresh()
    End Sub

    Private Sub Toolboxloaded()

    End Sub

#End Region

#Region "Form Handling"

    ''' <summary>
    ''' All closes share one Try, so an exception from any panel skips every panel after it in this
    ''' order and is logged as an Error.
    ''' </summary>
    Private Sub InitMyFormObjects()

        'close everything that may be open.
        Try
            dcProjExp.Close()
            dcSimExp.Close()
            dcResExp.Close()
            dcProp.Close()
            dcTaskList.Close()
            dcOutput.Close()
            dcProjectManager.Close()
            dcAssumptionComposers.Close()
            dcCE2ndPartMain.Close()
            dcDEE2ndPartMain.Close()
            dcDME2ndPartMain.Close()
            dcGCE2ndPartMain.Close()
            dcTRE2ndPartMain.Close()
            dcResults2ndPartMain.Close()
            dcTutorials.Close()
            dcInvEditor2ndPartMain.Close()
            dcInvDefn2ndPartMain.Close()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Error)

        End Try
    End Sub
#End Region

#Region "Language Selection Details"

    ''' <summary>
    ''' The UI culture changes only when the selector returns Yes, taking the culture from
    ''' StringUtilities.ci; any other result keeps the current culture.
    ''' </summary>
    Private Sub DoLanguageSelection()
        Dim selectLang As New frmLanguageSelector
        If selectLang.ShowDialog = DialogResult.Yes Then
            System.Threading.Thread.CurrentThread.CurrentUICulture =
               StringUtilities.ci
        End If
    End Sub

#End Region

#Region "Disclaimer Details"
    ''' <summary>
    ''' Any result other than Yes, including closing the dialog, kills the process at once, so no
    ''' closing events or Finally blocks run.
    ''' </summary>
    Private Sub DealWithDisclaimer()
        Dim Dial As New frmDisclaimer
        Dim Res As DialogResult

        Res = Dial.ShowDialog(Me)
        If Res <> Windows.Forms.DialogResult.Yes Then
            '   End the application
            System.Diagnostics.Process.GetCurrentProcess.Kill()

        End If
    End Sub
#End Region

#Region "Constructor"
    ''' <summary>
    ''' Delegates to the path-taking constructor with an empty project path.
    ''' </summary>
    Public Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' Example: InitialProject "Demo.cbmproj" deletes an existing Demo.cbmproj and switches to
    ''' Demo.mdb. If that file exists, an archive index record is created from it, the regenerated
    ''' Demo.cbmproj is opened, and the project manager panel is closed.
    ''' </summary>
    Private Sub OpenInitialProject()
        ' Quick hack for opening a project on startup for development
        If InitialProject <> "" Then
            Dim projectFilePath As String = Path.Combine(Path.GetDirectoryName(InitialProject), Path.GetFileNameWithoutExtension(InitialProject) & ".cbmproj")
            If File.Exists(projectFilePath) Then
                File.Delete(projectFilePath)
            End If

            Dim AIDB As New ArchiveIndexDB(Options.getInstance("", True).ArchiveIndexDbPath, Options.getInstance("", True).ArchiveIndexDbFileName)
            If Path.GetExtension(InitialProject) = ".cbmproj" Then
                InitialProject = Path.Combine(Path.GetDirectoryName(InitialProject), Path.GetFileNameWithoutExtension(InitialProject) & ".mdb")
            End If
            If File.Exists(InitialProject) Then
                ' The Project wraps both the archive index database from Options and the input
                ' database opened from the .mdb file.
                Dim ProjForCreate As Project = New Project(AIDB, New InputDB(InitialProject, False))
                ProjectOperators.PerformOperation(ProjForCreate, ProjectOperators.ProjectOperationType.CreateArchiveIndexRecord, InitialProject, AIDB)
                OpenProject(Path.Combine(Path.GetDirectoryName(InitialProject), Path.GetFileNameWithoutExtension(InitialProject) & ".cbmproj"))
                dcProjectManager.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True for any of the four fixed install file names, or when the configured path plus
    ''' file name does not exist; returns False only for another file name that exists on disk.
    ''' </summary>
    Private Function isAnyDefaultAidbSelected() As Boolean
        Dim mySelectedAidb As String = Options.getInstance("", True).ArchiveIndexDbFileName

        If mySelectedAidb = "ArchiveIndex_Beta_Install.mdb" Or _
           mySelectedAidb = "ArchiveIndex_Beta_Install_fr.mdb" Or _
           mySelectedAidb = "ArchiveIndex_Beta_Install_ru.mdb" Or _
           mySelectedAidb = "ArchiveIndex_Beta_Install_es.mdb" Then
            Return True
        Else
            'if the selected aidb file is a file, and it exists then return false
            'ie. we are not using a default archive
            If File.Exists(Path.Combine(Options.getInstance("", True).ArchiveIndexDbPath, Options.getInstance("", True).ArchiveIndexDbFileName)) Then
                Return False
            Else
                'our folder using a default and dont show splash
                Return True
            End If

        End If
    End Function

#End Region

#Region "Main Event"

    ''' <summary>
    ''' GetCommandLineArgs puts the executable at index 0, so only argList(1) is used as a project
    ''' path; further arguments are only traced.
    ''' </summary>
    Public Shared Sub Main()
        Dim frm As frmToolbox = Nothing
        Try
            Dim argList As String() = Environment.GetCommandLineArgs()
            Dim argument As String = ""
            If argList.Length > 1 Then
                argument = argList(1)
                Dim arg As String
                For Each arg In argList
                    Trace.WriteLine("command line arg: " + arg)
                Next

                'open project if given on command line
                If argument.Length > 0 Then
                    Trace.WriteLine("command line arg: " + argument)
                    ' An empty first argument falls through to the parameterless constructor, the
                    ' same as no argument.
                    frm = New frmToolbox(argument)
                Else
                    frm = New frmToolbox
                End If
            Else
                frm = New frmToolbox
            End If
            Application.Run(frm)
        Catch ex As Exception
            ' Any exception from construction or the message loop is shown in a message box;
            ' Finally then closes the form if it was created.
            MsgBox(ex.Message)
        Finally
            If Not frm Is Nothing Then frm.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Writes one element with two fixed attribute values.
    ''' </summary>
    Protected Sub OnSaveConfig(ByVal xmlOut As System.Xml.XmlTextWriter)
        xmlOut.WriteStartElement("MyCustomElement")
        xmlOut.WriteAttributeString("UselessData1", "Hello")
        xmlOut.WriteAttributeString("UselessData2", "World!")
        xmlOut.WriteEndElement()
    End Sub
    Protected Sub OnLoadConfig(ByVal xmlIn As System.Xml.XmlTextReader)
        ' Attributes are read by position, so their order must match the order written in
        ' OnSaveConfig; Read then advances the reader past the element.
        If xmlIn.Name = "MyCustomElement" Then
            Dim UselessData1 As String, UselessData2 As String
            UselessData1 = xmlIn.GetAttribute(0)
            UselessData2 = xmlIn.GetAttribute(1)
            xmlIn.Read()
        End If
    End Sub

#End Region

#Region "Set Title"
    Protected Sub UpdateToolboxTitle(Optional ByVal projectName As String = "")
        ' An empty projectName gives just the TB_Title resource; otherwise the name is appended
        ' after " - ".
        If projectName = "" Then
            Me.Text = StringUtilities.GetStringResource("TB_Title")
        Else
            Me.Text = StringUtilities.GetStringResource("TB_Title") + " - " + projectName
        End If
    End Sub
#End Region

#Region "Status Bar"

    'To communicate the style and significance of the useful, 
    'but often minor, information indicators that appear at the bottom of a window.
    'http://msdn.microsoft.com/library/default.asp?url=/library/en-us/IntelliSense/techref/783c6202-c04b-4a68-ae0d-ec959b9f95c8.htm

    Protected Sub SetupStatusBar()
        'setup the status bar
        _status = New TD.SandBar.StatusBar()
        ' Docking to the bottom keeps the bar below the other docked controls as the form resizes.
        _status.Dock = DockStyle.Bottom

        _status.Show()

        ' This single item is the one SetStatusBarText writes to, so SetupStatusBar must run
        ' before any status text is set.
        _statusBarPanel = New TD.SandBar.StatusBarItem
        _status.Items.Add(_statusBarPanel)
        Me.Controls.Add(_status)
    End Sub
    Public Sub SetStatusBarText(ByVal text As String)

        _statusBarPanel.Text = text

    End Sub
#End Region

#Region "Enable Menu"

    ''' <summary>
    ''' Raised by frmNewProj's enableMenus event; one flag switches every project-dependent menu
    ''' together.
    ''' </summary>
    Protected Sub EnableMenusOnOpenCloseProject(ByVal bEnableMenus As Boolean) Handles frmNewProj.enableMenus
        mnuComposers.Enabled = bEnableMenus
        mnuDEForestInventory.Enabled = bEnableMenus
        mnuDEClimate.Enabled = bEnableMenus
        mnuDEDistEvents.Enabled = bEnableMenus
        mnuDEDistMatrices.Enabled = bEnableMenus
        mnuDEGrowthCurves.Enabled = bEnableMenus
        mnuDEInventory.Enabled = bEnableMenus
        mnuDETre.Enabled = bEnableMenus
        mnuSimSched.Enabled = bEnableMenus
        mmnuProject.Enabled = bEnableMenus
        mnuProjExp.Enabled = bEnableMenus
        mnuSimExp.Enabled = bEnableMenus
        mnuResExp.Enabled = bEnableMenus
        mnuProjectSummary.Enabled = bEnableMenus
        mnuClose.Enabled = bEnableMenus

        'record the state as to whether any project is open.
        isProjectSelected = bEnableMenus

    End Sub

#End Region

End Class
