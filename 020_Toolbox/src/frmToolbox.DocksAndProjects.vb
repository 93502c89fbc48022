' Hosts the toolbox form's docking, project-opening and plugin logic. Controls opened as
' second-part tabs are each wrapped in their own DockControl, placed in a DocumentContainer inside
' a main dock and registered in the MainDocksCollection singleton, keyed by the control.
' DockClosed and Main2ndPartIsClosed remove those registrations when tabs or main docks close, and
' the other Closing handlers uncheck the matching menu items. OpenProject closes any open project
' first, then loads options, builds the databases and project, and restores the layout, explorers,
' status and assumption composer. UpdateThirdPartyToolMenu must fill preTools before
' OnThirdPartyToolSelected can look up a clicked plugin and run the methods it returns by
' reflection.
Option Strict Off
Option Explicit On
Imports System.Threading
Imports ProjectManager2
Imports TD.SandBar
Imports TD.SandDock
Imports Logger
Imports [Global]

Partial Public Class frmToolbox
    Inherits System.Windows.Forms.Form
    Implements Interfaces.ILog

#Region "Private"

#End Region

#Region "Controls"

#End Region

#Region "Closing"

    Private Sub frmToolbox_Closing(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing

        ' Cancel is set first, so any answer other than Yes keeps the form open; open forms are
        ' disposed only once closing is confirmed.
        e.Cancel = True
        If System.Windows.Forms.MessageBox.Show(StringUtilities.GetStringResource("TBcloseApplicationCheck"), StringUtilities.GetStringResource("TBoperationalScaleCBM"), MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            e.Cancel = False
            disposeAllOpenForms()
        End If
    End Sub

    ''' <summary>
    ''' Embeds ctrlToLoad as a tab in subContainer, which sits inside mainDock, which is itself a
    ''' document of dcrMainFor2ndParts. mainDock and subContainer are ByRef so the caller's fields
    ''' receive any dock or container created here. A Nothing control does nothing, and any
    ''' exception is logged and the log window shown.
    ''' </summary>
    Private Sub Launch2ndPart(ByRef mainDock As TD.SandDock.DockControl, ByRef subContainer As TD.SandDock.DocumentContainer, ByVal ctrlToLoad As System.Windows.Forms.Control, ByVal mainDockTitle As String, ByVal ctrlTitle As String, Optional ByVal closeMainDockIfExists As Boolean = False)
        Try
            If ctrlToLoad IsNot Nothing Then

                ' The collection is keyed by the control instance, so a control already registered
                ' is only re-activated unless the caller asks for its old tab to be closed and
                ' rebuilt.
                If MainDocksCollection.GetInstance().Contains(ctrlToLoad) AndAlso closeMainDockIfExists = False Then
                    mainDock.Activate()
                    MainDocksCollection.GetInstance()(ctrlToLoad).Activate()
                    Exit Sub
                ElseIf MainDocksCollection.GetInstance().Contains(ctrlToLoad) AndAlso closeMainDockIfExists = True Then
                    ' The old tab is closed and the code falls through, so a fresh tab is built
                    ' and the control is registered again at the end.
                    MainDocksCollection.GetInstance()(ctrlToLoad).Close()
                End If

                ctrlToLoad.Visible = True

                ' Prepare the MainDock and the Controls inside to be embedded in the Content Pane

                If mainDock Is Nothing Then mainDock = New TD.SandDock.DockControl()
                ' A newly created mainDock never contains the passed container, so a new dock
                ' always gets a new container as well.
                If subContainer Is Nothing OrElse Not mainDock.Contains(subContainer) Then
                    subContainer = New TD.SandDock.DocumentContainer()
                    mainDock.Controls.Add(subContainer)
                End If

                ' Each control gets its own tab, and its Closed event runs DockClosed so the
                ' registration is dropped when the tab closes.
                Dim dcc As New TD.SandDock.DockControl(ctrlToLoad, ctrlTitle)
                AddHandler dcc.Closed, AddressOf DockClosed
                subContainer.AddDocument(dcc)
                ' AddDocument appends, so the last entry in Documents is the tab just added.
                subContainer.Documents(subContainer.Documents.Length - 1).Activate()

                ' The main dock is added to the outer container only once; later launches reuse
                ' it.
                If Not dcrMainFor2ndParts.Contains(mainDock) Then
                    dcrMainFor2ndParts.AddDocument(mainDock)
                End If
                mainDock.Activate()

                ' Register in MainDocksCollection
                MainDocksCollection.GetInstance.Add(ctrlToLoad, dcc)
                ' The handler is attached to the registered tab (the value stored for the
                ' control), not to the control itself.
                AddHandler MainDocksCollection.GetInstance()(ctrlToLoad).MouseDown, AddressOf dcrMainFor2ndParts_MouseDown

                ' The title is set on every launch, so the main tab shows the latest
                ' mainDockTitle.
                mainDock.TabText = mainDockTitle

            End If
        Catch ex As Exception
            ' The resource string is used as a format with ctrlTitle as its argument, and the
            ' exception message is appended.
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TBcouldNotLaunch"), ctrlTitle) & ex.Message, EnumModule.LogIcons.Critical)
            Log.Show(Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' Puts ctrl directly into dcc, replacing anything it held, and shows it there; unlike the
    ''' other overload it does not register anything in MainDocksCollection.
    ''' </summary>
    Private Sub Launch2ndPart(ByVal dcc As TD.SandDock.DockControl, ByVal ctrl As System.Windows.Forms.Control)
        If Not dcrMainFor2ndParts.Contains(dcc) Then
            dcrMainFor2ndParts.AddDocument(dcc)
        End If
        dcc.Controls.Clear()
        ctrl.Dock = DockStyle.Fill
        dcc.Controls.Add(ctrl)
        dcc.Activate()
    End Sub

    ''' <summary>
    ''' Runs as the Closed handler of each tab made by Launch2ndPart and is also called directly by
    ''' Main2ndPartIsClosed with e set to Nothing. The tab's first child is used as the key to
    ''' remove from MainDocksCollection. Errors are shown in a message box.
    ''' </summary>
    Private Sub DockClosed(ByVal sender As Object, ByVal e As EventArgs)
        Try
            ' A Nothing sender converts to Nothing and is skipped; a sender of another type throws
            ' InvalidCastException, which the Catch below reports.
            If CType(sender, TD.SandDock.DockControl) IsNot Nothing Then
                If CType(sender, TD.SandDock.DockControl).Controls.Count > 0 AndAlso CType(sender, TD.SandDock.DockControl).Controls(0) IsNot Nothing Then
                    Dim cont As System.Windows.Forms.Control = CType(sender, TD.SandDock.DockControl).Controls(0)
                    Dim mainDock As TD.SandDock.DockControl = CType(sender, TD.SandDock.DockControl)

                    ' Handle cleaning up the Main2ndPart Forms
                    RemoveHandler cont.MouseDown, AddressOf dcrMainFor2ndParts_MouseDown
                    MainDocksCollection.GetInstance().Remove(cont)

                    ' Only the local reference is cleared; the control itself is not disposed
                    ' here.
                    cont = Nothing
                End If
            End If
        Catch ex As Exception
            MsgBox(StringUtilities.GetStringResource("TBNGCloseDockException") & ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Walks the children from the last index down to 0, so RemoveAt(x) never shifts a child not
    ''' yet visited; with 3 children x runs 2, 1, 0. Every document in each DocumentContainer goes
    ''' through DockClosed first, and every child, container or not, is removed.
    ''' </summary>
    Private Sub Main2ndPartIsClosed(ByVal Main2ndPart As TD.SandDock.DockControl)
        Dim startIndex As Integer = 0
        For x As Integer = Main2ndPart.Controls.Count - 1 To startIndex Step -1
            If TypeOf Main2ndPart.Controls(x) Is TD.SandDock.DocumentContainer Then
                Try
                    Dim cp As TD.SandDock.DocumentContainer = CType(Main2ndPart.Controls(x), TD.SandDock.DocumentContainer)
                    For Each dc As TD.SandDock.DockControl In cp.Documents
                        DockClosed(dc, Nothing)
                    Next
                Catch ex As InvalidCastException
                    Throw ex
                End Try
            End If
            Main2ndPart.Controls.RemoveAt(x)
        Next
    End Sub

    Private Sub updateMenu(ByVal mnu As MenuButtonItem, ByVal checkStatus As Boolean)
        mnu.Checked = checkStatus
    End Sub


#End Region

#Region "Assumption Composers Docks Control"

    ''' <summary>
    ''' Shows rightSandDock undocked, fills dc with dcItem, checks the menu item if one is given,
    ''' opens dc floating or on the right, and passes it to SetToolbarUser.
    ''' </summary>
    Private Sub LaunchAssumptionComposersDockControls(ByVal dc As DockControl, ByVal dcItem As Control, ByVal mnu As MenuButtonItem, Optional ByVal bFloat As Boolean = False)
        rightSandDock.Show()
        rightSandDock.Dock = DockStyle.None

        dcItem.Visible = True
        dcItem.Dock = DockStyle.Fill

        ' dcItem is added only to an empty dock, so repeated launches reuse the existing content;
        ' a different dcItem is then not added, although its Visible and Dock are still set.
        If dc.Controls.Count <= 0 Then
            dc.Controls.Add(dcItem)
        End If


        If mnu IsNot Nothing Then
            mnu.Checked = True
        End If

        ' Both branches differ only in the DockLocation passed to Open.
        If bFloat = True Then
            dc.Open(DockLocation.Floating)
            dc.Activate()
            SetToolbarUser(dc)
        Else
            dc.Open(DockLocation.Right)
            dc.Activate()
            SetToolbarUser(dc)
        End If
        ' The dock title comes from dcItem even when dcItem was not added because dc already had
        ' content.
        dc.Text = dcItem.Text
    End Sub

    ''' <summary>
    ''' This parameterless overload has an empty body, so calling it does nothing.
    ''' </summary>
    Protected Sub LaunchAssumptionComposersDockControls()
    End Sub

#End Region

#Region "Menu Option Checking on Close"
    ''' <summary>
    ''' These handlers are bound to Closing, so every tab's registration is removed before the main
    ''' dock finishes closing.
    ''' </summary>
    Private Sub dcCE2ndPartMain_Closed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcCE2ndPartMain.Closing
        Me.Main2ndPartIsClosed(Me.dcCE2ndPartMain)
    End Sub

    Private Sub dcDEE2ndPartMain_Closed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcDEE2ndPartMain.Closing
        Me.Main2ndPartIsClosed(Me.dcDEE2ndPartMain)
    End Sub

    Private Sub dcDME2ndPartMain_Closed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcDME2ndPartMain.Closing
        Me.Main2ndPartIsClosed(Me.dcDME2ndPartMain)
    End Sub

    Private Sub dcGCE2ndPartMain_Closed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcGCE2ndPartMain.Closing
        Me.Main2ndPartIsClosed(Me.dcGCE2ndPartMain)
    End Sub

    Private Sub dcTRE2ndPartMain_Closed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcTRE2ndPartMain.Closing
        Me.Main2ndPartIsClosed(Me.dcTRE2ndPartMain)
    End Sub

    Private Sub dcResults2ndPartMain_Closed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcResults2ndPartMain.Closing
        Me.Main2ndPartIsClosed(Me.dcResults2ndPartMain)
    End Sub

    Private Sub dcTutorials_Closed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcTutorials.Closing
        Me._wbTutorialContainer = Nothing
    End Sub

    Private Sub dcInvEditor2ndPartMain_Closed(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcInvEditor2ndPartMain.Closing
        Me.Main2ndPartIsClosed(Me.dcInvEditor2ndPartMain)
    End Sub

    Private Sub dcInvDefn2ndPartMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcInvDefn2ndPartMain.Closing
        Me.Main2ndPartIsClosed(Me.dcInvDefn2ndPartMain)
    End Sub

    Private Sub dcProp_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcProp.Closing
        Me.mnuProp.Checked = False
    End Sub

    Private Sub dcSimExp_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcSimExp.Closing
        Me.mnuSimExp.Checked = False
    End Sub

    Private Sub dcProjExp_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcProjExp.Closing
        Me.mnuProjExp.Checked = False
    End Sub

    ''' <summary>
    ''' Closing can be vetoed: when the results explorer form exists and does not approve closing,
    ''' e.Cancel keeps the dock open and the menu stays checked.
    ''' </summary>
    Private Sub dcResExp_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcResExp.Closing
        If _frmResExp Is Nothing OrElse _frmResExp.ClosingTheFormIsApproved() Then
            Me.mnuResExp.Checked = False
        Else
            e.Cancel = True
        End If
    End Sub

    Private Sub dcTaskList_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcTaskList.Closing
        mnuTaskList.Checked = False
    End Sub

    Private Sub dcOutput_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcOutput.Closing
        Me.mnuMsgWin.Checked = False
    End Sub

    Private Sub dcProjectManager_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles dcProjectManager.Closing
        Me.mnuProjManager.Checked = False
    End Sub

    ''' <summary>
    ''' This handler is on the summary form itself rather than on a dock.
    ''' </summary>
    Private Sub _frmProjectSummary_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles _frmProjectSummary.Closing
        Me.mnuProjectSummary.Checked = False
    End Sub
#End Region

#Region "Project File Menu Items"

    ''' <summary>
    ''' Forces a full collection and waits for pending finalizers; it runs after a project open
    ''' attempt and after a plugin run.
    ''' </summary>
    Public Sub CollectGarbage()
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ''' <summary>
    ''' Exceptions that escape OpenProject are shown with a fixed English message instead of a
    ''' resource string.
    ''' </summary>
    Private Sub frmNewProj_openNewProject(ByVal projNameAndPath As String) Handles frmNewProj.openNewProject
        Try
            OpenProject(projNameAndPath)
        Catch ex As Exception
            MsgBox("Error opening new project!", MsgBoxStyle.Critical, "Error Opening New Project")
        End Try
    End Sub

    ''' <summary>
    ''' The wait cursor is restored in Finally on every path. A path not ending in the project
    ''' extension only shows a message and disables menus; a valid project opens fully; an invalid
    ''' one is opened only if the user agrees.
    ''' </summary>
    Protected Sub OpenProject(ByVal projectNameAndPath As String)
        Me.Cursor = Cursors.WaitCursor
        Try
            If [Global].Options.getInstance("", True).ProjectFile <> "" Then
                ' if an old project is already open, close it first.
                Me.mnuClose_Activate(Nothing, Nothing)
            End If


            ' EndsWith here is case-sensitive, so a name ending in upper-case letters goes to the
            ' select-file message.
            If projectNameAndPath.EndsWith(".cbmproj") Then

                ' Options are loaded for the new path and kept in globalOptions; the later lookups
                ' with the same path supply the database locations.
                globalOptions = [Global].Options.getInstance(projectNameAndPath, True)
                globalOptions.onProjectFileOpened(projectNameAndPath)

                'prepare the input and archive db's
                Dim aiDb As New ArchiveIndexDB([Global].Options.getInstance(projectNameAndPath, True).ArchiveIndexDbPath, [Global].Options.getInstance(projectNameAndPath, True).ArchiveIndexDbFileName)
                Dim inDb As New InputDB([Global].Options.getInstance(projectNameAndPath, True).InputDbPath, [Global].Options.getInstance(projectNameAndPath, True).InputDbFileName, True)

                'connect to project
                Dim projClass As New ProjectManager2.Project(aiDb, inDb)
                If projClass.IsValid Then
                    ' The full path is remembered only for a valid project, not in the prompt
                    ' branch.
                    _currentCBMPROJfullPathnName = projectNameAndPath

                    If frmLogWindow Is Nothing Then
                        frmLogWindow = frmLog.GetInstance
                    End If


                    EnableMenusOnOpenCloseProject(True)
                    AnyProjectOpened = True
                    [Global].Options.getInstance("", True).writerecent(projectNameAndPath)
                    [Global].Options.getInstance("", True).save()
                    UpdateRecentProjectsMenuItems()

                    ' Handle layout associated with the project
                    Dim layoutFile As String = projectNameAndPath & ".layout"

                    ' Records a missing layout file so the default layout is applied later, after
                    ' the explorers exist.
                    Dim bDefaultLayout As Boolean = False

                    If IO.File.Exists(layoutFile) Then
                        RestoreToolboxLayout(layoutFile)
                    Else
                        bDefaultLayout = True
                    End If

                    LaunchExplorers()

                    Dim intProjID As Integer = [Global].Options.getInstance("", True).ProjectID
                    ProjectStatus.ProjectStatus.updateProjectStatus(intProjID)

                    If bDefaultLayout = True Then
                        ' Once the explorers are up, check if there's an initial layout to apply
                        RestoreDefaultLayout()
                    End If

                    KickstartAssumptionComposerControl()
                ElseIf MsgBox(StringUtilities.GetStringResource("TBaddProjectToListAndOpenPrompt"), MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    projClass.Connect()
                    EnableMenusOnOpenCloseProject(True)
                    AnyProjectOpened = True
                    [Global].Options.getInstance("", True).writerecent(projectNameAndPath)
                    [Global].Options.getInstance("", True).save()
                    UpdateRecentProjectsMenuItems()

                    'QC Object is instantiated here.
                    If QCThread IsNot Nothing Then
                        'First set QC to nothing for deletion
                        qcHelper = Nothing
                        'Abort the QC Thread
                        QCThread.Abort()

                        ' Create a new instance of the QC class
                        qcHelper = New QCLibrary.QC()
                    End If

                    LaunchExplorers()

                    Dim intProjID As Integer = [Global].Options.getInstance("", True).ProjectID
                    ProjectStatus.ProjectStatus.updateProjectStatus(intProjID)

                    Dim layoutFile As String = projectNameAndPath & ".layout"

                    If IO.File.Exists(layoutFile) Then
                        RestoreToolboxLayout(layoutFile)
                    End If
                    KickstartAssumptionComposerControl()
                Else
                    ' Answering No leaves menus disabled; the previously open project was already
                    ' closed above.
                    EnableMenusOnOpenCloseProject(False)
                End If
            Else
                MsgBox(StringUtilities.GetStringResource("TBselectCBMprojectFile"))
                EnableMenusOnOpenCloseProject(False)
            End If
            Me.CollectGarbage()
        Catch ex As Exception
            ' Message and stack trace go to the log, and the log window is shown.
            Log.WriteLine(StringUtilities.GetStringResource("TBproblemOpeningProject") & ex.Message & ex.StackTrace, EnumModule.LogIcons.Critical)
            Log.Show(Nothing)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Builds the assumption composer control only once. While it is hidden, each tab page is
    ''' selected in turn, ending on the volume-to-biomass page; the control is then shown and its
    ''' dock closed, so it exists without staying on screen.
    ''' </summary>
    Protected Sub KickstartAssumptionComposerControl()
        If _ucAC Is Nothing Then
            _ucAC = New ucAssumptionComposers
            _ucAC.Text = "Assumption Composers"
            Me.dcAssumptionComposers.Controls.Add(_ucAC)
            _ucAC.Dock = DockStyle.Fill
            _ucAC.Hide()

            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageSimulation
            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageStandInitialization
            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageCBMRun
            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageDisturbanceAndManagement
            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageDisturbanceMatrices
            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageGrowthAndYield
            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageClimate
            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageDOMTurnover
            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageBiomassTurnover
            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageVolumeToBiomassConversion
            _ucAC.Show()
            dcAssumptionComposers.Close()
        End If
    End Sub

    Protected Sub OnFileOpenRecentProjectSelected(ByVal sender As Object, ByVal e As EventArgs)
        ' Recent-project items use the full project path as their text, so the sender's Text is
        ' the path to open.
        Me.OpenProject(CType(sender, MenuButtonItem).Text)
    End Sub

    ''' <summary>
    ''' Matches directory and file name with a DataTable filter; single quotes are doubled so names
    ''' like it's become it''s inside the filter literal. The archive index is refreshed before the
    ''' lookup, and True means at least one row matched.
    ''' </summary>
    Private Function VerifyProjectInArchiveIndex(ByVal FullPathAndName As String) As Boolean
        Dim strFilter As String = "[Path] = '" & IO.Path.GetDirectoryName(FullPathAndName).Replace("'", "''") & "' AND [Name] = '" & IO.Path.GetFileName(FullPathAndName).Replace("'", "''") & "'"

        ' Refresh Archive Index
        ArchiveIndexDataset.Utilities.DoRefreshAll()

        ' Check if the current project is indexed in AIDB
        Dim dtRes As DataRow() = ArchiveIndexDataset.InputDBForm.Table.Select(strFilter)

        Return Not IsNothing(dtRes) And dtRes.Length > 0
    End Function

    ''' <summary>
    ''' Rebuilds the recent-project submenu from scratch on every call; Nothing or blank entries are
    ''' skipped.
    ''' </summary>
    Protected Sub UpdateRecentProjectsMenuItems()
        Dim recent As String() = [Global].Options.getInstance("", True).getRecent()

        'clear..
        Me.mnuRecentProj.Items.Clear()

        For i As Integer = 0 To recent.Length - 1
            If recent(i) IsNot Nothing AndAlso recent(i).Trim <> "" Then
                Dim mnu0 As New MenuButtonItem(recent(i), AddressOf OnFileOpenRecentProjectSelected)
                Me.mnuRecentProj.Items.Add(mnu0)
            End If
        Next
    End Sub

#End Region

#Region "3rd Party Menu Items"

    ''' <summary>
    ''' Looks for pre-tool plugins in the executable's folder. A lookup error is logged and, if
    ''' preTools stays Nothing, no menu is added. One plugin's name is shown as localized resource
    ''' text, which OnThirdPartyToolSelected maps back.
    ''' </summary>
    Protected Sub UpdateThirdPartyToolMenu()

        Try
            preTools = Interfaces.PluginServices.FindPreTools(IO.Path.GetDirectoryName(Application.ExecutablePath), "Interfaces.IPreTool")
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Critical)
        End Try

        If preTools IsNot Nothing Then
            Dim mainMnu As New MenuButtonItem(StringUtilities.GetStringResource("TBNGPlugins"))
            Me.mmnuTools.Items.Add(mainMnu)

            For Each pre As Interfaces.PluginServices.PreToolPlugin In preTools
                Dim mnuText As String = pre.Name
                If mnuText = "Carbon Curve Project Creator" Then
                    mnuText = StringUtilities.GetStringResource("TBNGCCProjectCreator")
                End If
                Dim mnu0 As New MenuButtonItem(mnuText, AddressOf OnThirdPartyToolSelected)
                mainMnu.Items.Add(mnu0)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Finds the plugin whose name matches the clicked text, or the renamed one by its resource
    ''' text; with several matches the last one wins. Run returns a list of calls: the first string
    ''' of each names a method of this form and the rest are its arguments, invoked in order. For
    ''' example, {"OpenProject", "x.cbmproj"} calls OpenProject("x.cbmproj").
    ''' </summary>
    Protected Sub OnThirdPartyToolSelected(ByVal sender As Object, ByVal e As EventArgs)

        Try


            Dim selectedPretool As Interfaces.PluginServices.PreToolPlugin = Nothing
            For Each pre As Interfaces.PluginServices.PreToolPlugin In preTools
                If pre.Name = CType(sender, MenuButtonItem).Text Then
                    selectedPretool = pre
                ElseIf pre.Name = "Carbon Curve Project Creator" AndAlso CType(sender, MenuButtonItem).Text = StringUtilities.GetStringResource("TBNGCCProjectCreator") Then
                    selectedPretool = pre
                End If
            Next

            If selectedPretool.Name <> "" Then
                Dim IPT As Interfaces.IPreTool
                IPT = Interfaces.PluginServices.CreateInstance(selectedPretool)

                Dim mthds As List(Of List(Of String)) = IPT.Run()
                ' Type.GetType with a name that is not assembly-qualified searches only the
                ' calling assembly and the core library, so this name must match the form's full
                ' type name.
                Dim typeToolBox As Type = Type.GetType("Toolbox.frmToolbox")
                Dim mybindflags As System.Reflection.BindingFlags

                Dim i As Integer
                Dim currMthd As String
                Dim meth As System.Reflection.MethodInfo

                For i = 0 To mthds.Count - 1
                    currMthd = mthds(i)(0)
                    ' Only non-public instance methods (Private, Protected, Friend) are found;
                    ' Public ones such as CollectGarbage are not.
                    mybindflags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                    meth = typeToolBox.GetMethod(currMthd, mybindflags)
                    If mthds(i).Count > 1 Then
                        ' GetRange(1, Count - 1) drops the method name, and the remaining strings
                        ' are passed as the arguments, so the target's parameters must accept
                        ' strings.
                        meth.Invoke(Me, mthds(i).GetRange(1, mthds(i).Count - 1).ToArray())
                    Else
                        meth.Invoke(Me, Nothing)
                    End If
                Next
            End If

            CollectGarbage()
            ' The log window reference is fetched again after the plugin has run.
            frmLogWindow = frmLog.GetInstance
        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            MessageBox.Show(ex.Message)
        End Try

    End Sub

#End Region

#Region "ProjectSimulation"
    ''' <summary>
    ''' Scans simulation-controller rows for the current project ID. The first row with a non-blank
    ''' results database name and path is copied into the options, which are saved, and True is
    ''' returned; otherwise False.
    ''' </summary>
    Private Function FoundResultsInAIDB() As Boolean
        'Check if the results DB is already in the archive index 
        Dim strFilter As String = "InputDBID = " & CStr([Global].Options.getInstance("", True).ProjectID)

        Dim dtRes As DataRow() = ArchiveIndexDataset.SimulationController.Table.Select(strFilter)

        For Each rResultset As DataRow In dtRes

            If Not Convert.IsDBNull(rResultset("ResultsDBName")) AndAlso CStr(rResultset("ResultsDBName")).Trim <> "" AndAlso Not Convert.IsDBNull(rResultset("ResultsDBPath")) AndAlso CStr(rResultset("ResultsDBPath")).Trim <> "" Then
                [Global].Options.getInstance("", True).RunResultsDbFileName = CStr(rResultset("ResultsDBName"))
                [Global].Options.getInstance("", True).RunResultsDbPath = CStr(rResultset("ResultsDBPath"))
                [Global].Options.getInstance("", True).save()
                Return True
            End If
        Next
        Return False
    End Function

#End Region

#Region "Menu Event Handlers"

    Private Sub HandleProjectManagersNewProjectRequest()
        Me.mnuNewProj_Activate(Nothing, Nothing)
    End Sub

#End Region

#Region "Project Summary"

    ''' <summary>
    ''' Creates a new summary form on every call and replaces the field's reference. The summary
    ''' form's Closing handler unchecks the menu item, and a load failure is logged and unchecks it
    ''' too.
    ''' </summary>
    Private Sub LaunchProjectSummary()
        Me.Cursor = Cursors.WaitCursor

        Try
            _frmProjectSummary = New frmProjectSummary()
            _frmProjectSummary.Show()
        Catch ex As Exception
            Log.WriteLine(StringUtilities.GetStringResource("TBerrorLoadingProjectSummary"), EnumModule.LogIcons.Critical)
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Critical)
            Me.mnuProjectSummary.Checked = False
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

#End Region
End Class
