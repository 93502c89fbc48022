' Handles the main toolbox form's menu commands, each of which opens, docks or toggles a tool
' window. The toggle items (message window, properties, project manager, toolbar, task list,
' project summary) use the menu item's Checked flag as the only record of whether their window is
' showing: when checked they close and uncheck, otherwise they build the content if needed, open,
' activate and check. The scenario composer handlers share one composer control and one dock
' window, and differ only in the tab they select. The data editor and inventory definition
' handlers keep one form per field and rebuild it only when it is Nothing or disposed, then show
' it or pass it to Launch2ndPart.
#Region " Imports"
Imports Toolbox.ToolboxEnums.ScenarioEnums
Imports Toolbox.ToolboxEnums
Imports Toolbox.ToolboxScenarioController
Imports Toolbox.ToolboxScenario
Imports System.Text.RegularExpressions
Imports System.Windows.Forms.Form
Imports Toolbox.AboutBox1
Imports ToolboxProperties.ToolboxInterface
Imports Toolbox.frmToolboxControlContainer
Imports Toolbox.frmCodeReview
Imports ProjectDatasetUtilities
Imports Toolbox.frmConfirmProjects
Imports Toolbox.frmNewProject
Imports Toolbox.frmMergeProject
Imports System.Math
Imports System.Threading.Thread
Imports Toolbox.TimeSeriesVariable
Imports System.Windows.Forms.DialogResult
Imports Logger
Imports Log = Logger.Log
Imports TD.SandDock
Imports [Global]
#End Region

Partial Public Class frmToolbox
    Inherits System.Windows.Forms.Form
    Implements Interfaces.ILog

#Region "App Level Help Menu Handlers"
    ''' <summary>
    ''' Toggles the output dock window. The TextBox is kept in txtOutput across closes, so reopening
    ''' shows the same control with its earlier text.
    ''' </summary>
    Private Sub mnuMsgWin_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuMsgWin.Activate
        Try
            ' Checked is cleared only after Close returns, so if Close throws, the item stays
            ' checked and matches the still-open window.
            If mnuMsgWin.Checked = True Then
                dcOutput.Close()
                mnuMsgWin.Checked = False
            Else
                ' The TextBox is created on first open only, and docked with Fill so it covers the
                ' whole dock window.
                If txtOutput Is Nothing Then
                    txtOutput = New TextBox
                    txtOutput.Text = ""
                    dcOutput.Controls.Add(txtOutput)
                    txtOutput.Dock = DockStyle.Fill
                End If

                ' Open makes the window visible and Activate gives it focus; Checked is set last,
                ' so a failure in either leaves the item unchecked.
                dcOutput.Open()
                dcOutput.Activate()
                mnuMsgWin.Checked = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the properties dock window. Its content is built only while dcProp holds no
    ''' controls, so the instance reset happens on the first open and not on later reopens.
    ''' </summary>
    Private Sub mnuProp_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProp.Activate
        Try
            If mnuProp.Checked = True Then
                mnuProp.Checked = False
                dcProp.Close()
            Else
                ' clear existing instance first to force repopulation of ddl caused by changes to user level
                If dcProp.Controls.Count <= 0 Then
                    ToolboxProp.ResetInstance()
                    ' GetInstance is called twice with the same argument, and IndexOf must find
                    ' the control just added. If the second call returned a different control,
                    ' IndexOf would give -1 and the indexer would throw, which is caught below.
                    dcProp.Controls.Add(ToolboxProp.GetInstance(Me.isProjectSelected).ContainerCtrl())
                    dcProp.Controls(dcProp.Controls.IndexOf(ToolboxProp.GetInstance(Me.isProjectSelected).ContainerCtrl())).Dock = DockStyle.Fill
                End If

                dcProp.Open() ' ensure the container is open
                dcProp.Activate()
                ' SetToolbarUser runs on every open, not only when the content is first built, so
                ' the toolbar user level is applied each time the window is shown.
                mnuProp.Checked = True

                ' Set toolbar.uselevel if a project is opened
                SetToolbarUser(dcProp)

            End If
        Catch ex As Exception
            ' Failures here are shown to the user through showMessage, while the other handlers in
            ' this region only write the exception to the log.
            Log.getInstance.showMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Toggles the embedded project manager. The form is built on the first open and kept in
    ''' _frmProjManager. Later opens reuse it and reload its project list.
    ''' </summary>
    Private Sub mnuProjManager_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProjManager.Activate
        Try
            If mnuProjManager.Checked = True Then
                mnuProjManager.Checked = False
                dcProjectManager.Close()
            Else
                ' Checked is set before the form is built or shown, so the item reads as checked
                ' even if a later step throws.
                mnuProjManager.Checked = True
                Me.Cursor = Cursors.WaitCursor
                If _frmProjManager Is Nothing Then
                    ' Constuct the new projmanager form because it may have been closed by the user.
                    _frmProjManager = New ProjectManager2.frmProjectManager
                    _frmProjManager.Text = "Project Manager"
                    ' The four event handlers are attached only when the form is created.
                    ' Attaching them again on each reopen would make every handler run once per
                    ' open.
                    AddHandler _frmProjManager.NewProject, AddressOf HandleProjectManagersNewProjectRequest
                    AddHandler _frmProjManager.Open, AddressOf OpenProject
                    AddHandler _frmProjManager.HideProjectManager, AddressOf _frmProjManager_HideProjectManager
                    AddHandler _frmProjManager.ProjectManagerHeightChanged, AddressOf _frmProjManager_ProjectManagerHeightChanged
                    dcProjectManager.Controls.Add(_frmProjManager)
                    _frmProjManager.Dock = DockStyle.Fill
                Else
                    ' This is the reuse path: it reloads the project list instead of rebuilding
                    ' the form, so the list reflects projects added since the last open.
                    _frmProjManager.LoadProjectsFromAI()
                End If

                ' Set projmanager as floating
                dcProjectManager.Open(DockLocation.Document) ' ensure the container is open
                dcProjectManager.Activate()
                ' The window is floated to pmRectangle_Small only while it is docked. A window the
                ' user has already floated keeps its current position.
                If dcProjectManager.IsFloating = False Then dcProjectManager.Float(pmRectangle_Small)
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shows or hides the toolbar, then flips Checked. The flag is inverted rather than read back
    ''' from the toolbar, so it depends on the two starting out in step.
    ''' </summary>
    Private Sub mnuToolbar_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuToolbar.Activate
        If mnuToolbar.Checked = True Then
            ToolBar.Hide()
        Else
            ToolBar.Show()
        End If
        mnuToolbar.Checked = Not mnuToolbar.Checked
    End Sub

    ' Task List Dock Window
    Private Sub mnuTaskList_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuTaskList.Activate

        ' Toggles the task list dock window, creating the ListView on first use and keeping it in
        ' lvTaskList across closes.
        Try
            If mnuTaskList.Checked = True Then
                dcTaskList.Close()
                mnuTaskList.Checked = False
            Else
                If lvTaskList Is Nothing Then
                    lvTaskList = New ListView
                    lvTaskList.Text = "Task List"
                    dcTaskList.Controls.Add(lvTaskList)
                    lvTaskList.Dock = DockStyle.Fill
                End If

                dcTaskList.Open() ' ensure the container is open

                ' When bottomSandDock already holds windows, the task list joins the layout of the
                ' first docked one, so the two share that area. Floating windows are skipped, and
                ' Exit For stops at the first match. If none are docked, the task list stays where
                ' Open put it.
                If bottomSandDock.Controls.Count > 0 Then

                    ' If messagewindow is already docked, just re-use the dock.
                    For Each ctrl As DockControl In bottomSandDock.Controls
                        If ctrl.IsFloating = False Then
                            dcTaskList.PerformDock(ctrl.LayoutSystem)
                            Exit For
                        End If
                    Next
                End If

                dcTaskList.Activate()
                mnuTaskList.Checked = True
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Toggles the project summary. Unchecking closes _frmProjectSummary directly, and checking
    ''' hands the work to LaunchProjectSummary. The flag is set before either call.
    ''' </summary>
    Private Sub mnuProjectSummary_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuProjectSummary.Activate
        If mnuProjectSummary.Checked = True Then
            mnuProjectSummary.Checked = False
            _frmProjectSummary.Close()
        Else
            mnuProjectSummary.Checked = True
            Me.LaunchProjectSummary()
        End If
    End Sub


#End Region

#Region "Project Menu Handlers"
    ''' <summary>
    ''' A new frmAddNewData is built on every click and shown modally with this form as owner.
    ''' RefreshAll runs after the dialog closes, whatever result it returned.
    ''' </summary>
    Private Sub mnuAddToProj_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAddToProj.Activate
        Me.frmAddDataToCurrentProject = New frmAddNewData(Me)
        Me.frmAddDataToCurrentProject.ShowDialog(Me)
        GeneratedDataset.RefreshAll.DoRefreshAll()
    End Sub

    ''' <summary>
    ''' Creates a fresh Updater on each click and starts a scan for updates. Nothing is kept between
    ''' clicks.
    ''' </summary>
    Private Sub mnuCheckForUpdates_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuCheckForUpdates.Activate
        Dim check As New ParameterUpdater.Updater()
        check.ScanForAnyUpdates()
    End Sub

#End Region

#Region "Scenario Menu Handlers"
    ''' <summary>
    ''' Each composer handler follows this sequence. It builds _ucAC on first use through
    ''' KickstartAssumptionComposerControl. It opens and floats dcAssumptionComposers to acRectangle
    ''' only when the window is closed. It then selects the tab for the command. If the window is
    ''' already open, only the tab changes.
    ''' </summary>
    Private Sub mnuComSim_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComSim.Activate
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document) ' ensure the container is open
                dcAssumptionComposers.Activate()

                ' Set Composers control as floating
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If
            ' If _ucAC is still Nothing after the kickstart, this line throws, and the exception
            ' is only written to the log.
            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageSimulation
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as mnuComSim_Activate, ending on the stand initialization tab.
    ''' </summary>
    Private Sub mnuComStandInit_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComStandInit.Activate
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document) ' ensure the container is open
                dcAssumptionComposers.Activate()

                ' Set Composers control as floating
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If

            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageStandInitialization
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as mnuComSim_Activate, ending on the model run tab.
    ''' </summary>
    Private Sub mnuComModelRun_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComModelRun.Activate
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document) ' ensure the container is open
                dcAssumptionComposers.Activate()

                ' Set Composers control as floating
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If

            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageCBMRun
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as mnuComSim_Activate, ending on the biomass turnover tab.
    ''' </summary>
    Private Sub mnuComBioTurnover_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComBioTurnover.Activate
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document) ' ensure the container is open
                dcAssumptionComposers.Activate()

                ' Set Composers control as floating
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If

            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageBiomassTurnover
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as mnuComSim_Activate, ending on the climate tab.
    ''' </summary>
    Private Sub mnuComClimate_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComClimate.Activate
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document) ' ensure the container is open
                dcAssumptionComposers.Activate()

                ' Set Composers control as floating
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If

            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageClimate
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as mnuComSim_Activate, ending on the DOM turnover tab.
    ''' </summary>
    Private Sub mnuComDOMTurnover_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComDOMTurnover.Activate
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document) ' ensure the container is open
                dcAssumptionComposers.Activate()

                ' Set Composers control as floating
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If

            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageDOMTurnover
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as mnuComSim_Activate, ending on the disturbance matrices tab.
    ''' </summary>
    Private Sub mnuComDistMatrices_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComDistMatrices.Activate
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document) ' ensure the container is open
                dcAssumptionComposers.Activate()

                ' Set Composers control as floating
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If

            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageDisturbanceMatrices
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Besides its menu item, this handler is also wired to
    ''' LaunchDisturbanceEventsAssumptionComposer on both the disturbance events and transition
    ''' rules search forms. It ignores sender, so every source ends on the disturbance and
    ''' management tab.
    ''' </summary>
    Private Sub mnuComDistEvents_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComDistEvents.Activate, _frmDEESearch.LaunchDisturbanceEventsAssumptionComposer, _frmTRESearch.LaunchDisturbanceEventsAssumptionComposer
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document) ' ensure the container is open
                dcAssumptionComposers.Activate()

                ' Set Composers control as floating
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If

            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageDisturbanceAndManagement
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Same sequence as mnuComSim_Activate, ending on the growth and yield tab.
    ''' </summary>
    Private Sub mnuComGrowthYeild_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComGrowthYeild.Activate
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document) ' ensure the container is open
                dcAssumptionComposers.Activate()

                ' Set Composers control as floating
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If

            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageGrowthAndYield
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same sequence as mnuComSim_Activate, ending on the volume to biomass tab, plus an extra
    ''' index step afterwards.
    ''' </summary>
    Private Sub mnuComVolToBio_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuComVolToBio.Activate
        Try
            If _ucAC Is Nothing Then Me.KickstartAssumptionComposerControl()

            If dcAssumptionComposers.IsOpen = False Then
                dcAssumptionComposers.Open(DockLocation.Document) ' ensure the container is open
                dcAssumptionComposers.Activate()

                ' Set Composers control as floating
                If dcAssumptionComposers.IsFloating = False Then dcAssumptionComposers.Float(acRectangle)
            End If

            _ucAC.TabControl1.SelectedTab = _ucAC.TabPageVolumeToBiomassConversion
            ' refresh the UI
            _ucAC.TabControl1.SelectedIndex -= 1
            ' Assigning the already selected tab raises no selection change. Stepping the index
            ' away and back makes the tab control's selection handling run again for this page.
            _ucAC.TabControl1.SelectedIndex += 1
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Forwards the climate scenario id carried by the composer's event to CE_2ndPart. Any
    ''' exception from that call is discarded.
    ''' </summary>
    Protected Sub launchCeFromComposer(ByVal sender As Object, ByVal e As AssumptionComposers.CeEvent) Handles _ucAC.LaunchCeEvent
        Try
            Me.CE_2ndPart(e.sgsClimId)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens the disturbance events summary for the given disturbance group scenarios
    ''' </summary>
    ''' <param name="lstOfdistGrpScnID">The disturbance group scenario IDs to show</param>        
    Private Sub LaunchDEEFromComposer(ByVal lstOfdistGrpScnID As ArrayList, ByVal distTypeName As String) Handles _ucAC.launchDeeEvent
        ' Builds the graph summary control from the list of disturbance group scenario ids and
        ' hands it to DEE_2ndPart for display.
        Dim ucDeesum As ucDEE.ctrGraphSummary = New ucDEE.ctrGraphSummary(lstOfdistGrpScnID)
        Me.DEE_2ndPart(ucDeesum)
    End Sub
    Private Sub LaunchDMEFromComposer(ByVal dmId As Short, ByVal dmName As String, ByVal dmStrucId As Short) Handles _ucAC.launchDmEditor
        ' Builds a disturbance matrix list grid for the given matrix id, name and structure id,
        ' passing True, and hands it to DME_2ndPart, the same method the matrix search form uses.
        Me.DME_2ndPart(New DMEditor.ctrDMListGrid(dmId, dmName, dmStrucId, True))
    End Sub
#End Region

#Region "Data Editor Menu Handlers"

    ''' <summary>
    ''' Runs the close-menu handler before showing the default data editor. The editor is rebuilt
    ''' only when it is Nothing or disposed, so its two handlers are attached once per instance.
    ''' Show opens it without blocking.
    ''' </summary>
    Private Sub mnuDEDefault_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDEDefault.Activate
        Try
            mnuClose_Activate(Me, New System.EventArgs())
            If _frmDefaultDataEditor Is Nothing OrElse _frmDefaultDataEditor.IsDisposed Then
                _frmDefaultDataEditor = New DefaultInputEditor.FrmDefaultInputEditor()
                AddHandler _frmDefaultDataEditor.EditDmEvent, AddressOf OnToolsEditDefaultDMSelected
                AddHandler _frmDefaultDataEditor.FrmColsedEvent, AddressOf onFrmDefaultEditorClosed
            End If
            _frmDefaultDataEditor.Show()
        Catch ex As Exception
            ' Each editor handler reports a failure in the same way. It logs a localized
            ' launch-failure message built from the form's name resource, then the exception text,
            ' and then shows the log window.
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TBerrorLaunching"), StringUtilities.GetStringResource("TBdefaultDataEditor")), EnumModule.LogIcons.iconError)
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.iconError)
            Log.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the climate search in SearchOnly mode. Its ClimateScenario_Changed event feeds
    ''' CE_2ndPart, the same target the composer's climate event uses.
    ''' </summary>
    Private Sub mnuDEClimate_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDEClimate.Activate
        Try
            If _frmClimateSearch Is Nothing OrElse _frmClimateSearch.IsDisposed Then
                _frmClimateSearch = New ucClimate.frmClimateSearch(ucClimate.frmClimateSearch.DisplayState.SearchOnly)
                AddHandler _frmClimateSearch.ClimateScenario_Changed, AddressOf CE_2ndPart
            End If

            ' BringToFront comes before Show, so a form that is already open but hidden behind
            ' others comes to the top, and a new form is shown.
            _frmClimateSearch.BringToFront()
            _frmClimateSearch.Show()
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TBerrorLaunching"), StringUtilities.GetStringResource("TBclimateDataSearchForm")), EnumModule.LogIcons.iconError)
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.iconError)
            Log.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the disturbance events search. Its summary request goes to DEE_2ndPart, the same
    ''' method the composer's event uses.
    ''' </summary>
    Private Sub mnuDEDistEvents_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDEDistEvents.Activate
        Try
            If _frmDEESearch Is Nothing OrElse _frmDEESearch.IsDisposed Then
                _frmDEESearch = New ucDEE.frmDistInfoSearch
                AddHandler _frmDEESearch.ViewEventsSummaryClicked, AddressOf DEE_2ndPart
            End If

            _frmDEESearch.BringToFront()
            _frmDEESearch.Show()
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TBerrorLaunching"), StringUtilities.GetStringResource("TBdistGroupAssumptionSearchForm")), EnumModule.LogIcons.iconError)
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.iconError)
            Log.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the disturbance matrix search. Its edit request goes to DME_2ndPart.
    ''' </summary>
    Private Sub mnuDEDistMatrices_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDEDistMatrices.Activate
        Try
            If _frmDMESearch Is Nothing OrElse _frmDMESearch.IsDisposed Then
                _frmDMESearch = New DMEditor.frmDMSearch
                AddHandler _frmDMESearch.EventEditDistMatrixClicked, AddressOf DME_2ndPart
            End If

            _frmDMESearch.BringToFront()
            _frmDMESearch.Show()
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TBerrorLaunching"), StringUtilities.GetStringResource("TBdistMatrixSearchForm")), EnumModule.LogIcons.iconError)
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.iconError)
            Log.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the growth curve search, whose detail launch goes to GCE_2ndPart.
    ''' </summary>
    Private Sub mnuDEGrowthCurve_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDEGrowthCurves.Activate
        Try
            If _frmGCESearch Is Nothing OrElse _frmGCESearch.IsDisposed Then
                _frmGCESearch = New ucGCE.frmGCSearch
                AddHandler _frmGCESearch.GCDetail_Launch, AddressOf GCE_2ndPart
            End If

            _frmGCESearch.BringToFront()
            _frmGCESearch.Show()
        Catch ex As Exception
            ' This handler logs the form-name resource text directly instead of formatting it into
            ' the TBerrorLaunching message.
            Log.WriteLine(StringUtilities.GetStringResource("TBgrowthAndYieldSearchForm"), EnumModule.LogIcons.iconError)
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.iconError)
            Log.Show()
        End Try
    End Sub

    ''' <summary>
    ''' The inventory editor is not shown as a separate window. It is handed to the two-argument
    ''' Launch2ndPart together with dcInvEditor2ndPartMain.
    ''' </summary>
    Private Sub mnuDEInventory_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDEInventory.Activate
        Try
            If _frmInventoryEditor Is Nothing OrElse _frmInventoryEditor.IsDisposed Then
                _frmInventoryEditor = New InventoryEditor.ctrInventoyEditor()
            End If

            ' Dock the inventory editor in the second panel
            Launch2ndPart(dcInvEditor2ndPartMain, _frmInventoryEditor)

        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TBerrorLaunching"), StringUtilities.GetStringResource("TBinventoryEditor")), EnumModule.LogIcons.iconError)
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.iconError)
            Log.Show()
        End Try
    End Sub

    ''' <summary>
    ''' Opens the transition rules search. Clicking a rule goes to TRE_2ndPart, and its composer
    ''' request goes to mnuComDistEvents_Activate.
    ''' </summary>
    Private Sub mnuDETRE_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDETre.Activate
        Try
            If _frmTRESearch Is Nothing OrElse _frmTRESearch.IsDisposed Then
                _frmTRESearch = New TRE.frmTRSearch

                AddHandler _frmTRESearch.TRClicked, AddressOf TRE_2ndPart
                AddHandler _frmTRESearch.LaunchDisturbanceEventsAssumptionComposer, AddressOf mnuComDistEvents_Activate
            End If

            _frmTRESearch.BringToFront()
            _frmTRESearch.Show()
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TBerrorLaunching"), StringUtilities.GetStringResource("TBtransitionRulesSearchForm")), EnumModule.LogIcons.iconError)
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.iconError)
            Log.Show()
        End Try
    End Sub

#End Region

#Region "Inventory Definitions Menu Handlers"


    Private Sub dcInvDefn2ndPartMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dcInvDefn2ndPartMain.TextChanged
        Dim s As String = dcInvDefn2ndPartMain.Text

    End Sub

    ''' <summary>
    ''' Each inventory definition handler builds its form if needed and resets the form's Text from
    ''' resources on every call. It then passes the form to the six-argument Launch2ndPart with the
    ''' shared main tab page name and False.
    ''' </summary>
    Private Sub mnuSpeciesTypes_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuSpeciesTypes.Activate
        Dim tp As String = StringUtilities.GetStringResource("InvDefMainTabPageName")

        If _frmSpeciesType Is Nothing OrElse _frmSpeciesType.IsDisposed Then
            _frmSpeciesType = New InventoryDefinitions.frmSpeciesType()
        End If

        _frmSpeciesType.Text = StringUtilities.GetStringResource("InvDefSpeciesTypeTabName")
        ' Text is set before this call because it is passed as the caption under which the form is
        ' placed.
        Launch2ndPart(dcInvDefn2ndPartMain, dcrInvDefn, _frmSpeciesType, tp, _frmSpeciesType.Text, False)
    End Sub

    ''' <summary>
    ''' Same steps as mnuSpeciesTypes_Activate for the classifiers form.
    ''' </summary>
    Private Sub mnuClassifiers_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClassifiers.Activate
        Dim tp As String = StringUtilities.GetStringResource("InvDefMainTabPageName")

        If _frmClassifiers Is Nothing OrElse _frmClassifiers.IsDisposed Then
            _frmClassifiers = New InventoryDefinitions.frmClassifiers()
        End If

        _frmClassifiers.Text = StringUtilities.GetStringResource("InvDefClassifiersTabName")
        Launch2ndPart(dcInvDefn2ndPartMain, dcrInvDefn, _frmClassifiers, tp, _frmClassifiers.Text, False)
    End Sub

    ''' <summary>
    ''' Same steps as mnuSpeciesTypes_Activate for the disturbance types form.
    ''' </summary>
    Private Sub mnuDisturbanceTypes_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuDisturbanceTypes.Activate
        Dim tp As String = StringUtilities.GetStringResource("InvDefMainTabPageName")

        If _frmDistType Is Nothing OrElse _frmDistType.IsDisposed Then
            _frmDistType = New InventoryDefinitions.frmDType()
        End If

        _frmDistType.Text = StringUtilities.GetStringResource("InvDefDisturbanceTypeTabName")
        Launch2ndPart(dcInvDefn2ndPartMain, dcrInvDefn, _frmDistType, tp, _frmDistType.Text, False)
    End Sub

    ''' <summary>
    ''' Same steps as mnuSpeciesTypes_Activate for the inventory groups form.
    ''' </summary>
    Private Sub mnuInventoryGroups_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuInventoryGroups.Activate
        Dim tp As String = StringUtilities.GetStringResource("InvDefMainTabPageName")

        If _frmInventoryGroup Is Nothing OrElse _frmInventoryGroup.IsDisposed Then
            _frmInventoryGroup = New InventoryDefinitions.FrmInventoryGroup()
        End If

        _frmInventoryGroup.Text = StringUtilities.GetStringResource("InvDefInventoryGroupsTabName")
        Launch2ndPart(dcInvDefn2ndPartMain, dcrInvDefn, _frmInventoryGroup, tp, _frmInventoryGroup.Text, False)
    End Sub

    ''' <summary>
    ''' Same steps as mnuSpeciesTypes_Activate for the growth curve groups form.
    ''' </summary>
    Private Sub mnuGCGroups_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGCGroups.Activate
        Dim tp As String = StringUtilities.GetStringResource("InvDefMainTabPageName")

        If _frmGCGroup Is Nothing OrElse _frmGCGroup.IsDisposed Then
            _frmGCGroup = New InventoryDefinitions.FrmGCGroup()
        End If

        _frmGCGroup.Text = StringUtilities.GetStringResource("InvDefGrowthCurveGroupsTabName")
        Launch2ndPart(dcInvDefn2ndPartMain, dcrInvDefn, _frmGCGroup, tp, _frmGCGroup.Text, False)
    End Sub


#End Region

End Class
