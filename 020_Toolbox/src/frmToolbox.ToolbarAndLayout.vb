' Start-up, toolbar routing, layout, second-part launchers and the menu handlers the other pieces name.
Imports System.IO
Imports System.Threading
Imports TD.SandDock
Imports Logger
Imports [Global]

Partial Public Class frmToolbox
    Inherits System.Windows.Forms.Form
    Implements Interfaces.ILog

    ''' <summary>
    ''' These delegate types match the public button events that the mbtn*_Activate handlers raise
    ''' once the current toolbar user has handled the click. Reset has no matching delegate or
    ''' event.
    ''' </summary>
    Public Delegate Sub btnOpen_ClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub btnNew_ClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub btnSave_ClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub btnCopy_ClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub btnRename_ClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub btnRemove_ClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub btnGraph_ClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub btnNewFolder_ClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    Public Delegate Sub btnEdit_ClickedEventHandler(ByVal sender As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' This is the signature of UpdateLogWindowFunctionInstance. Me.Invoke uses it to run
    ''' UpdateLogWindow on the UI thread with a single string argument.
    ''' </summary>
    Public Delegate Sub UpdateLogWindowFunction(ByVal text As String)

#Region "Constructor"
    ''' <summary>
    ''' The order of start-up matters. _toolbox and InitialProject are set first. Options come next,
    ''' then the splash, disclaimer and language prompts, then the UI culture, and only then
    ''' InitializeComponent, menus and toolbar state. The initial project is opened last, once the
    ''' form is fully built.
    ''' </summary>
    Public Sub New(ByVal projectFile As String)
        MyBase.New()
        _toolbox = Me
        InitialProject = projectFile

        ' This runs before globalOptions is read by the disclaimer and language checks on the next
        ' lines.
        InitOptions("")
        _frmSplash = New frmSplash3
        DoSplashAndStartScreen()
        If globalOptions.ShowDisclaimerAtStartup Then DealWithDisclaimer()
        If globalOptions.ShowLanguageSelectionAtStartup Then DoLanguageSelection()

        ' The culture is set before InitializeComponent, so resources loaded while the designer
        ' code runs follow the chosen display language.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()

        ' These delegate instances are stored so that code running off the UI thread can hand them
        ' to Me.Invoke. frmLogWindow_WriteToOutput and disposeAllOpenForms both use
        ' UpdateLogWindowFunctionInstance this way.
        UpdateLogWindowFunctionInstance = AddressOf UpdateLogWindow
        CloseSimulationSchedulerFunctionInstance = AddressOf CloseSimulationScheduler
        ' These are fixed float bounds. The project manager floats at 420x420, or at 420x700 when
        ' it reports its tall height. The assumption composers float at 900x600, offset to
        ' 150,150.
        pmRectangle_Small = New Rectangle(100, 100, 420, 420)
        pmRectangle_Big = New Rectangle(100, 100, 420, 700)
        acRectangle = New Rectangle(150, 150, 900, 600)

        SetupStatusBar()
        UpdateThirdPartyToolMenu()
        InitMyFormObjects()
        ' The form starts in the no-project state, so menus are disabled here.
        ' SetToolbarUser(Nothing) below finds no user, which disables every toolbar button and
        ' clears its tooltip.
        EnableMenusOnOpenCloseProject(False)
        UpdateRecentProjectsMenuItems()
        UpdateToolboxTitle()
        SetToolbarUser(Nothing)
        Toolboxloaded()

        ' The project is opened only after menus, recent-project list, title and toolbar are
        ' initialised, so opening it can move them out of the no-project state.
        OpenInitialProject()
    End Sub

    ''' <summary>
    ''' The splash is hidden and closed when it raises TimesUp. The constructor does not wait for
    ''' it.
    ''' </summary>
    Private Sub _frmSplash_TimesUp() Handles _frmSplash.TimesUp
        _frmSplash.Hide()
        _frmSplash.Close()
    End Sub
#End Region

#Region "Message Window"
    ''' <summary>
    ''' An empty string means clear. disposeAllOpenForms relies on this to wipe the output on
    ''' project close. Any other text is appended with a CRLF. This must run on the UI thread.
    ''' </summary>
    Private Sub UpdateLogWindow(ByVal text As String)
        If text = "" Then
            txtOutput.Clear()
        Else
            txtOutput.AppendText(text & vbCrLf)
        End If
    End Sub

    ''' <summary>
    ''' Nothing messages are dropped. Messages from other threads are marshalled with Invoke, which
    ''' blocks the calling thread until the UI thread has appended the text.
    ''' </summary>
    Private Sub frmLogWindow_WriteToOutput(ByVal msg As String) Handles frmLogWindow.WriteToOutput
        If msg Is Nothing Then Exit Sub
        If txtOutput.InvokeRequired Then
            Me.Invoke(UpdateLogWindowFunctionInstance, New Object() {msg})
        Else
            UpdateLogWindow(msg)
        End If
    End Sub

    ''' <summary>
    ''' After every change the caret moves to the end and the box scrolls to it, so the newest
    ''' output line stays in view.
    ''' </summary>
    Private Sub txtOutput_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtOutput.TextChanged
        txtOutput.SelectionStart = txtOutput.TextLength
        txtOutput.ScrollToCaret()
    End Sub
#End Region

#Region "Toolbar"
    ''' <summary>
    ''' This is a depth-first search. ctrl itself is returned if it implements IToolBarButtons;
    ''' otherwise the first match in Controls order wins, searching each child's subtree before the
    ''' next sibling. With visibleOnly, hidden children and everything under them are skipped, but
    ''' ctrl's own visibility is never checked.
    ''' </summary>
    Private Function FindToolbarUser(ByVal ctrl As Control, ByVal visibleOnly As Boolean) As Interfaces.IToolBarButtons
        If ctrl Is Nothing Then Return Nothing
        If TypeOf ctrl Is Interfaces.IToolBarButtons Then Return CType(ctrl, Interfaces.IToolBarButtons)
        For Each child As Control In ctrl.Controls
            If visibleOnly AndAlso Not child.Visible Then Continue For
            Dim found As Interfaces.IToolBarButtons = FindToolbarUser(child, visibleOnly)
            If found IsNot Nothing Then Return found
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The old user's enability event is unhooked before the swap, so a control that lost focus can
    ''' no longer change the buttons. A visible implementer is preferred. For example, a dock
    ''' holding a hidden editor A and a visible editor B picks B, and falls back to A only if
    ''' nothing visible implements the interface.
    ''' </summary>
    Private Sub SetToolbarUser(ByVal dc As Control)
        If _toolbarUser IsNot Nothing Then RemoveHandler _toolbarUser.UpdateToolbarButtonsEnability, AddressOf UpdateToolbarButtons
        _toolbarUser = FindToolbarUser(dc, True)
        If _toolbarUser Is Nothing Then _toolbarUser = FindToolbarUser(dc, False)
        If _toolbarUser IsNot Nothing Then AddHandler _toolbarUser.UpdateToolbarButtonsEnability, AddressOf UpdateToolbarButtons
        ' The buttons are refreshed at once, covering the case where no user was found and
        ' everything must be disabled.
        UpdateToolbarButtons()
    End Sub

    ''' <summary>
    ''' buttons, enabled and tips are parallel arrays matched by index. A new toolbar button must be
    ''' added at the same position in all three, or enabled states and tooltips shift onto the wrong
    ''' buttons.
    ''' </summary>
    Private Sub UpdateToolbarButtons()
        Dim u As Interfaces.IToolBarButtons = _toolbarUser
        Dim buttons() As TD.SandBar.ButtonItem = {mbtnOpen, mbtnSave, mbtnNewFolder, mbtnNew, mbtnEdit, mbtnRename, mbtnRemove, mbtnCopy, mbtnGraph, mbtnReset}
        ' With no toolbar user, every button is disabled and its tooltip emptied, so nothing stale
        ' is left from the previous user.
        If u Is Nothing Then
            For Each b As TD.SandBar.ButtonItem In buttons
                b.Enabled = False
                b.ToolTipText = ""
            Next
            Exit Sub
        End If
        Dim enabled() As Boolean = {u.Open, u.Save, u.NewFolder, u.New, u.Edit, u.Rename, u.Remove, u.Copy, u.Graph, u.Reset}
        Dim tips() As String = {u.TTOpen, u.TTSave, u.TTNewFolder, u.TTNew, u.TTEdit, u.TTRename, u.TTRemove, u.TTCopy, u.TTGraph, u.TTReset}
        For i As Integer = 0 To buttons.Length - 1
            buttons(i).Enabled = enabled(i)
            buttons(i).ToolTipText = tips(i)
        Next
    End Sub

    ''' <summary>
    ''' Focus on any search form or second-part dock window makes it the toolbar source. A sender
    ''' that is not a Control becomes Nothing, which disables the toolbar.
    ''' </summary>
    Private Sub CallSetToolbarUserFromSystemEventHandler(ByVal sender As Object, ByVal e As EventArgs) Handles _
            _frmClimateSearch.GotFocus, _frmDEESearch.GotFocus, _frmDMESearch.GotFocus, _frmDefaultDataEditor.GotFocus, _
            _frmGCESearch.GotFocus, _frmInventoryEditor.GotFocus, _frmTRESearch.GotFocus, dcTutorials.GotFocus, _
            dcCE2ndPartMain.GotFocus, dcDEE2ndPartMain.GotFocus, dcDME2ndPartMain.GotFocus, dcGCE2ndPartMain.GotFocus, _
            dcInvDefn2ndPartMain.GotFocus, dcInvEditor2ndPartMain.GotFocus, dcResults2ndPartMain.GotFocus, dcTRE2ndPartMain.GotFocus
        SetToolbarUser(TryCast(sender, Control))
    End Sub

    ''' <summary>
    ''' A mouse press on a dock container is treated like a focus change, so clicking a container's
    ''' tab area also retargets the toolbar.
    ''' </summary>
    Private Sub dcrMainFor2ndParts_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles _
            dcrMainFor2ndParts.MouseDown, dcrDEE.MouseDown, dcrDME.MouseDown, dcrGCE.MouseDown, dcrResults.MouseDown, dcrTRE.MouseDown
        CallSetToolbarUserFromSystemEventHandler(sender, e)
    End Sub

    ''' <summary>
    ''' Each toolbar click is first forwarded to the current toolbar user, if there is one. The
    ''' public event is then raised regardless, so outside listeners see the click even when no user
    ''' is set.
    ''' </summary>
    Private Sub mbtnOpen_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnOpen.Activate
        If _toolbarUser IsNot Nothing Then _toolbarUser.OpenHandler(sender, e)
        RaiseEvent btnOpen_Clicked(sender, e)
    End Sub

    Private Sub mbtnSave_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnSave.Activate
        If _toolbarUser IsNot Nothing Then _toolbarUser.SaveHandler(sender, e)
        RaiseEvent btnSave_Clicked(sender, e)
    End Sub

    Private Sub mbtnNewFolder_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnNewFolder.Activate
        If _toolbarUser IsNot Nothing Then _toolbarUser.NewFolderHandler(sender, e)
        RaiseEvent btnNewFolder_Clicked(sender, e)
    End Sub

    Private Sub mbtnNew_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnNew.Activate
        If _toolbarUser IsNot Nothing Then _toolbarUser.NewHandler(sender, e)
        RaiseEvent btnNew_Clicked(sender, e)
    End Sub

    Private Sub mbtnEdit_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnEdit.Activate
        If _toolbarUser IsNot Nothing Then _toolbarUser.EditHandler(sender, e)
        RaiseEvent btnEdit_Clicked(sender, e)
    End Sub

    Private Sub mbtnRename_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnRename.Activate
        If _toolbarUser IsNot Nothing Then _toolbarUser.RenameHandler(sender, e)
        RaiseEvent btnRename_Clicked(sender, e)
    End Sub

    Private Sub mbtnRemove_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnRemove.Activate
        If _toolbarUser IsNot Nothing Then _toolbarUser.RemoveHandler(sender, e)
        RaiseEvent btnRemove_Clicked(sender, e)
    End Sub

    Private Sub mbtnCopy_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnCopy.Activate
        If _toolbarUser IsNot Nothing Then _toolbarUser.CopyHandler(sender, e)
        RaiseEvent btnCopy_Clicked(sender, e)
    End Sub

    Private Sub mbtnGraph_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnGraph.Activate
        If _toolbarUser IsNot Nothing Then _toolbarUser.GraphHandler(sender, e)
        RaiseEvent btnGraph_Clicked(sender, e)
    End Sub

    ''' <summary>
    ''' Reset is forwarded only to the toolbar user. No public event is raised for it.
    ''' </summary>
    Private Sub mbtnReset_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mbtnReset.Activate
        If _toolbarUser IsNot Nothing Then _toolbarUser.ResetHandler(sender, e)
    End Sub
#End Region

#Region "Layout"
    ''' <summary>
    ''' The whole SandDock arrangement is written as text to layoutFile. Write failures such as a
    ''' bad path or a locked file are logged as warnings and not rethrown, so a project close that
    ''' calls this still continues.
    ''' </summary>
    Private Sub SaveToolboxLayout(ByVal layoutFile As String)
        Try
            File.WriteAllText(layoutFile, SandDockManager1.GetLayout())
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' If the file is missing or unreadable, or SetLayout rejects its text, a warning is logged and
    ''' the current layout is left untouched.
    ''' </summary>
    Private Sub RestoreToolboxLayout(ByVal layoutFile As String)
        Try
            SandDockManager1.SetLayout(File.ReadAllText(layoutFile))
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Warning)
        End Try
    End Sub
#End Region

#Region "Project Manager"
    Private Sub _frmProjManager_HideProjectManager()
        dcProjectManager.Close()
    End Sub

    ''' <summary>
    ''' Only a floating project manager is resized; a docked one is left to the dock manager. A
    ''' height equal to HeightWithFindMoreProjects selects the 420x700 rectangle. Any other height
    ''' selects 420x420.
    ''' </summary>
    Private Sub _frmProjManager_ProjectManagerHeightChanged(ByVal yHeight As Integer)
        If Not dcProjectManager.IsFloating Then Exit Sub
        If yHeight = _frmProjManager.HeightWithFindMoreProjects Then
            dcProjectManager.Float(pmRectangle_Big)
        Else
            dcProjectManager.Float(pmRectangle_Small)
        End If
    End Sub
#End Region

#Region "Second parts"
    ''' <summary>
    ''' A control with blank text gets a default title built from the main dock's tab text and id.
    ''' Tab text "X" with id 12 gives "X 12", and an empty id gives "X " with a trailing space. The
    ''' launched control then becomes the toolbar user.
    ''' </summary>
    Private Sub LaunchDocument(ByRef mainDock As DockControl, ByRef subContainer As DocumentContainer, ByVal ctrl As Control, ByVal id As Object, Optional ByVal replace As Boolean = False)
        If ctrl.Text = "" Then ctrl.Text = mainDock.TabText & " " & CStr(id)
        Launch2ndPart(mainDock, subContainer, ctrl, mainDock.TabText, ctrl.Text, replace)
        SetToolbarUser(ctrl)
    End Sub

    Private Sub CE_2ndPart(ByVal climateScenarioID As Integer)
        LaunchDocument(dcCE2ndPartMain, dcrCE, New ucClimate.ucClimate(climateScenarioID), climateScenarioID)
    End Sub

    ''' <summary>
    ''' The DEE summary, like the results graph, is launched with replace set to True and an empty
    ''' id. The ID-based editors keep the default of False.
    ''' </summary>
    Private Sub DEE_2ndPart(ByVal summary As ucDEE.ctrGraphSummary)
        LaunchDocument(dcDEE2ndPartMain, dcrDEE, summary, "", True)
    End Sub

    Private Sub DME_2ndPart(ByVal matrixEditor As DMEditor.ctrDMListGrid)
        LaunchDocument(dcDME2ndPartMain, dcrDME, matrixEditor, "")
    End Sub

    Private Sub GCE_2ndPart(ByVal gcID As Integer)
        LaunchDocument(dcGCE2ndPartMain, dcrGCE, New ucGCE.ucGCDetail(gcID), gcID)
    End Sub

    ''' <summary>
    ''' The editor's search-again event is wired to the TRE menu handler before launch, so the
    ''' editor can reopen the TRE search.
    ''' </summary>
    Private Sub TRE_2ndPart(ByVal spuGrpTrID As Short)
        Dim editor As New TRE.ucTREditor(spuGrpTrID)
        AddHandler editor.EventLaunchSerarchFormAgain, AddressOf mnuDETRE_Activate
        LaunchDocument(dcTRE2ndPartMain, dcrTRE, editor, spuGrpTrID)
    End Sub

    Private Sub ResultsExplorer_2ndPart(ByVal graph As Control)
        LaunchDocument(dcResults2ndPartMain, dcrResults, graph, "", True)
    End Sub

    Private Sub HandleResExpCloseRequest()
        dcResExp.Close()
    End Sub

    Private Sub _ucAC_launchTreEvent(ByVal spuGrpTrID As Short) Handles _ucAC.launchTreEvent
        TRE_2ndPart(spuGrpTrID)
    End Sub

    Private Sub _ucAC_CloseAssumptionComposers() Handles _ucAC.CloseAssumptionComposers
        dcAssumptionComposers.Close()
    End Sub

    ''' <summary>
    ''' Non-editable simulations of the current project are collected, and their KeyIds are gathered
    ''' into a list. Their status is reset only when at least one exists. The project status is then
    ''' updated in every case.
    ''' </summary>
    Private Sub _ucAC_EventResetSimulation() Handles _ucAC.EventResetSimulation
        Dim projectId As Integer = Options.getInstance("", True).ProjectID
        Dim processed As New ArrayList
        Dim simulations As New ArrayList
        ArchiveIndexDataset.SimulationController.getNonEditableSimulations(projectId, processed)
        For Each sim As ArchiveIndexDataset.CompStatus In processed
            simulations.Add(sim.KeyId)
        Next
        If simulations.Count > 0 Then ArchiveIndexDataset.Utilities.ResetSimulationStatus(simulations)
        ProjectStatus.ProjectStatus.updateProjectStatus(projectId)
    End Sub

    ''' <summary>
    ''' The default DM search form is recreated only if it was never built or has been disposed. The
    ''' handler is attached only on creation, so DME_2ndPart is never hooked twice to the same form.
    ''' </summary>
    Private Sub OnToolsEditDefaultDMSelected()
        If _frmDMEDefaultSearch Is Nothing OrElse _frmDMEDefaultSearch.IsDisposed Then
            _frmDMEDefaultSearch = New DMEditor.frmDMDefaultSearch
            AddHandler _frmDMEDefaultSearch.EventEditDistMatrixClicked, AddressOf DME_2ndPart
        End If
        _frmDMEDefaultSearch.BringToFront()
        _frmDMEDefaultSearch.Show()
    End Sub

    ''' <summary>
    ''' When the default data editor closes, its DM search form, if still alive, and the DME
    ''' second-part dock window are closed with it.
    ''' </summary>
    Private Sub onFrmDefaultEditorClosed()
        If _frmDMEDefaultSearch IsNot Nothing AndAlso Not _frmDMEDefaultSearch.IsDisposed Then _frmDMEDefaultSearch.Close()
        dcDME2ndPartMain.Close()
    End Sub
#End Region

#Region "Menus"
    ''' <summary>
    ''' The composer control is built on first use. The dock window is opened, activated and floated
    ''' at acRectangle only when it is not already open, so an open, user-placed window keeps its
    ''' position. The tab is then chosen from the sender, and any failure is logged.
    ''' </summary>
    Private Sub MenuButtonItemComposers_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles _
            MenuButtonItemGrowthMultipliers.Activate, MenuButtonItemDisturbanceMultipliers.Activate, MenuButtonItemHistoricGC.Activate, _
            MenuButtonItemHistoricDistTypes.Activate, MenuButtonItemDistMult.Activate, MenuButtonItemNonForestInitialization.Activate
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document)
                dcAssumptionComposers.Activate()
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If

            If sender Is MenuButtonItemGrowthMultipliers Then
                _ucAC.TabControl1.SelectedTab = _ucAC.TabPageRunGrowthMultiplierScenario
            ElseIf sender Is MenuButtonItemHistoricGC Then
                _ucAC.TabControl1.SelectedTab = _ucAC.TabPageHistoricGC
            ElseIf sender Is MenuButtonItemHistoricDistTypes Then
                _ucAC.TabControl1.SelectedTab = _ucAC.TabPageHistoricDistTypes
            ElseIf sender Is MenuButtonItemNonForestInitialization Then
                _ucAC.TabControl1.SelectedTab = _ucAC.TabPageNonForestInitialization
            Else
                _ucAC.TabControl1.SelectedTab = _ucAC.TabPageDistMult
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' An existing forest type form is reused unless it was disposed. Its text is reloaded from the
    ''' resources on every call before launch.
    ''' </summary>
    Private Sub mnuForestTypes_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuForestTypes.Activate
        If _frmForestType Is Nothing OrElse _frmForestType.IsDisposed Then
            _frmForestType = New InventoryDefinitions.FrmForestType()
        End If
        _frmForestType.Text = StringUtilities.GetStringResource("InvDefForestTypeTabName")
        Launch2ndPart(dcInvDefn2ndPartMain, dcrInvDefn, _frmForestType, StringUtilities.GetStringResource("InvDefMainTabPageName"), _frmForestType.Text, False)
    End Sub

    Private Sub mnuSpatialUnitsnBoundaries_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSpatialUnitsnBoundaries.Activate
        If _frmSPU Is Nothing OrElse _frmSPU.IsDisposed Then
            _frmSPU = New InventoryDefinitions.ucSpuAdmEco()
        End If
        _frmSPU.Text = StringUtilities.GetStringResource("InvDefSpatialUnitsTabName")
        Launch2ndPart(dcInvDefn2ndPartMain, dcrInvDefn, _frmSPU, StringUtilities.GetStringResource("InvDefMainTabPageName"), _frmSPU.Text, False)
    End Sub

    ''' <summary>
    ''' Unlike the forest type and spatial unit editors, a new age class form is built on every
    ''' call.
    ''' </summary>
    Private Sub LaunchAgeClassEditor()
        Dim ageClasses As New InventoryDefinitions.frmAgeClass()
        ageClasses.Text = StringUtilities.GetStringResource("InvDefAgeClassTabName")
        Launch2ndPart(dcInvDefn2ndPartMain, dcrInvDefn, ageClasses, StringUtilities.GetStringResource("InvDefMainTabPageName"), ageClasses.Text, False)
    End Sub

    ''' <summary>
    ''' Every inventory definition editor is launched in turn. All of them share the same sender and
    ''' arguments and go into the inventory definition dock.
    ''' </summary>
    Private Sub mnuShowAll_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuShowAll.Activate
        LaunchAgeClassEditor()
        mnuClassifiers_Activate(sender, e)
        mnuSpeciesTypes_Activate(sender, e)
        mnuDisturbanceTypes_Activate(sender, e)
        mnuSpatialUnitsnBoundaries_Activate(sender, e)
        mnuForestTypes_Activate(sender, e)
        mnuInventoryGroups_Activate(sender, e)
        mnuGCGroups_Activate(sender, e)
    End Sub

    ''' <summary>
    ''' Menu enablement is recomputed from isProjectSelected each time the Data Editors menu opens.
    ''' </summary>
    Private Sub mnuDataEditors_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDataEditors.Activate
        EnableMenusOnOpenCloseProject(isProjectSelected)
    End Sub

    ''' <summary>
    ''' Old results are cleared and the task list is shown if unchecked. The QC helper is created
    ''' only once and reused. Each check runs on a new thread, and its findings arrive through
    ''' ToolboxQCMessage.
    ''' </summary>
    Private Sub mnuProjQCCheck_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuProjQCCheck.Activate
        lvTaskList.Items.Clear()
        If Not mnuTaskList.Checked Then mnuTaskList_Activate(sender, e)
        If qcHelper Is Nothing Then qcHelper = New QCLibrary.QC()
        QCThread = New Thread(AddressOf qcHelper.QCCheckCurrentProject)
        QCThread.Start()
    End Sub

    ''' <summary>
    ''' This is raised on the QC thread, so it re-invokes itself on the list view's thread and
    ''' returns. Each row holds type, message, tool name and the tool's numeric value.
    ''' lvTaskList_DoubleClick reads that value back from colLaunchToolID.
    ''' </summary>
    Private Sub qcHelper_ToolboxQCMessage(ByVal type As String, ByVal msg As String, ByVal toolName As QCLibrary.QCConstHelper.CBMTools) Handles qcHelper.ToolboxQCMessage
        If lvTaskList.InvokeRequired Then
            lvTaskList.Invoke(New Action(Of String, String, QCLibrary.QCConstHelper.CBMTools)(AddressOf qcHelper_ToolboxQCMessage), type, msg, toolName)
            Exit Sub
        End If
        lvTaskList.Items.Add(New ListViewItem(New String() {type, msg, toolName.ToString(), CStr(CInt(toolName))}))
    End Sub

    ''' <summary>
    ''' The tool is rebuilt by converting the stored numeric text back to the enum. A double-click
    ''' with no selection, or on a tool not listed below, does nothing. The four spatial tools share
    ''' one editor.
    ''' </summary>
    Private Sub lvTaskList_DoubleClick(ByVal sender As Object, ByVal e As EventArgs) Handles lvTaskList.DoubleClick
        If lvTaskList.SelectedItems.Count = 0 Then Exit Sub
        Dim tool As QCLibrary.QCConstHelper.CBMTools = CType(CInt(lvTaskList.SelectedItems(0).SubItems(colLaunchToolID.Index).Text), QCLibrary.QCConstHelper.CBMTools)
        Select Case tool
            Case QCLibrary.QCConstHelper.CBMTools.AGECLASSES : LaunchAgeClassEditor()
            Case QCLibrary.QCConstHelper.CBMTools.CLASSIFIERS : mnuClassifiers_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.FORESTTYPES : mnuForestTypes_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.ADMINBOUNDARY, QCLibrary.QCConstHelper.CBMTools.ECOBOUNDARY, _
                 QCLibrary.QCConstHelper.CBMTools.SPUS, QCLibrary.QCConstHelper.CBMTools.SPUGROUPS : mnuSpatialUnitsnBoundaries_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.DISTURBANCETYPES : mnuDisturbanceTypes_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.SPECIESTYPES : mnuSpeciesTypes_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.INVENTORYEDITOR : mnuDEInventory_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.CLIMATEEDITOR : mnuDEClimate_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.GROWTHCURVEEDITOR : mnuDEGrowthCurve_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.TRANSITIONRULESEDITOR : mnuDETRE_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.DISTURBANCEEVENTSEDITOR : mnuDEDistEvents_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.DISTURBANCEMATRIXEDITOR : mnuDEDistMatrices_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.SIMULATIONCOMPOSER : mnuComSim_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.STANDINITCOMPOSER : mnuComStandInit_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.RUNCOMPOSER : mnuComModelRun_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.BIOMASSTURNOVERCOMPOSER : mnuComBioTurnover_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.CLIMATECOMPOSER : mnuComClimate_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.DOMTURNOVERCOMPOSER : mnuComDOMTurnover_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.DISTURBANCEMATRIXCOMPOSER : mnuComDistMatrices_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.DISTURBANCECOMPOSER : mnuComDistEvents_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.GROWTHCOMPOSER : mnuComGrowthYeild_Activate(sender, e)
            Case QCLibrary.QCConstHelper.CBMTools.VOLUMETOBIOMASSCOMPOSER : mnuComVolToBio_Activate(sender, e)
        End Select
    End Sub

    ''' <summary>
    ''' The scheduler window is reused while alive. Otherwise a new one is created, then shown and
    ''' brought to the front.
    ''' </summary>
    Private Sub mnuSimSched_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSimSched.Activate
        If frmSimulationScheduler Is Nothing OrElse frmSimulationScheduler.IsDisposed Then
            frmSimulationScheduler = New Scheduler.frmRunScheduler()
        End If
        frmSimulationScheduler.Show()
        frmSimulationScheduler.BringToFront()
    End Sub

    ''' <summary>
    ''' Clearing the shared field on Closing makes the next Simulation Scheduler click build a fresh
    ''' window instead of reusing a closing one.
    ''' </summary>
    Private Shared Sub frmSimulationScheduler_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles frmSimulationScheduler.Closing
        frmSimulationScheduler = Nothing
    End Sub

    Private Sub mnuCCProject_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuCCProject.Activate
        OnThirdPartyToolSelected(sender, e)
    End Sub

    ''' <summary>
    ''' The help file name comes from HelpProvider1's keyword for this form, resolved against the
    ''' application's start-up folder.
    ''' </summary>
    Private Sub mnuHelp_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuHelp.Activate
        Help.ShowHelp(Me, Path.Combine(Application.StartupPath, HelpProvider1.GetHelpKeyword(Me)))
    End Sub

    ' F1 opens HelpProvider1's help file (Mono's X11 driver raises no help request on F1).
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        ' Returning True marks F1 as handled. Every other key is passed on to the base processing
        ' unchanged.
        If keyData = Keys.F1 Then
            Help.ShowHelp(Me, Path.Combine(Application.StartupPath, HelpProvider1.HelpNamespace))
            Return True
        End If
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    ''' <summary>
    ''' The known-issues page is opened from a path relative to the application's start-up folder.
    ''' </summary>
    Private Sub mnuKnownIssues_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuKnownIssues.Activate
        Help.ShowHelp(Me, Path.Combine(Application.StartupPath, "html\KnownIssues.htm"))
    End Sub

    ''' <summary>
    ''' The browser is created once and kept. Each click relaunches its dock window and navigates
    ''' again to index.htm in the tutorials folder under the start-up path.
    ''' </summary>
    Private Sub mnuTutorials_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuTutorials.Activate
        If _wbTutorialContainer Is Nothing Then _wbTutorialContainer = New WebBrowser()
        Launch2ndPart(dcTutorials, _wbTutorialContainer)
        _wbTutorialContainer.Navigate(Path.Combine(Path.Combine(Application.StartupPath, Options.Defaults.tutorialsDirectory), "index.htm"))
    End Sub

    ''' <summary>
    ''' A new About form is created and shown modally on every click.
    ''' </summary>
    Private Sub mnuAbout_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAbout.Activate
        _frmAbout = New frmAbout()
        _frmAbout.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' A new language selector is shown modally, owned by this form.
    ''' </summary>
    Private Sub mnuDisplayLanguage_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuDisplayLanguage.Activate
        Dim selectLanguage As New frmLanguageSelectorFromMenu
        selectLanguage.ShowDialog(Me)
    End Sub
#End Region

End Class
