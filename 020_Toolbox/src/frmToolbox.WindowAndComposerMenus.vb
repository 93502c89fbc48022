' Manages the toolbox's docked explorer and viewer windows as a project is opened and closed, and
' imports an older project's assumptions into the archive index. Each explorer launcher builds its
' control only once, subscribes its events, hosts it in a dock container and opens it, while the
' menu toggles close or relaunch it and keep the check marks in step. Closing a project saves the
' layout and then calls disposeAllOpenForms, which closes the containers, removes the handlers the
' launchers added and drops the cached references so the next launch builds fresh controls. After
' that the options are reset and saved. ImportOldProject maps old stand initialization and run IDs
' to archive indexes so that simulation rows can point at the new entries. invokeComposer sends
' explorer edit requests to the matching menu handler, chosen by table name.
Option Explicit On
Option Strict On

Imports System.Threading

Partial Public Class frmToolbox
    Inherits System.Windows.Forms.Form
    Implements Interfaces.ILog


#Region " Window Menu "




    ''' <summary>
    ''' Close all the windows that have been opened
    ''' </summary>
    Private Sub disposeAllOpenForms()
        ' All cleanup runs in one Try, so an exception at any step skips every later step and is
        ' only shown in a message box. Windows after the failing step therefore stay open and
        ' their handlers stay attached.
        Try

            'dispose of SandDock windows
            dcCE2ndPartMain.Close()
            dcDEE2ndPartMain.Close()
            dcDME2ndPartMain.Close()
            dcGCE2ndPartMain.Close()
            dcTRE2ndPartMain.Close()
            dcResults2ndPartMain.Close()
            dcInvDefn2ndPartMain.Close()
            dcInvEditor2ndPartMain.Close()
            dcTutorials.Close()

            Toolbox.frmDock.FrmDock2nd.Refresh()

            'Dispose of ResultsExplorer
            If dcResExp IsNot Nothing Then
                ' The hosted control is removed from the container before the container closes.
                ' Together with setting the field to Nothing below, this makes
                ' LaunchResultsExplorer construct a new view manager on its next call instead of
                ' reopening the old one.
                dcResExp.Controls.Clear()
                dcResExp.Close()
            End If
            If _frmResExp IsNot Nothing Then
                ' These three removals mirror the three AddHandler calls in LaunchResultsExplorer.
                ' Without them the dropped control would still hold delegates that call back into
                ' this form.
                RemoveHandler _frmResExp.GraphGenerated, AddressOf ResultsExplorer_2ndPart
                RemoveHandler _frmResExp.Load, AddressOf CallSetToolbarUserFromSystemEventHandler
                RemoveHandler _frmResExp.CloseRequest, AddressOf HandleResExpCloseRequest
                _frmResExp = Nothing
            End If

            'dispose of projectSimulationExplorer
            If (dcProjExp IsNot Nothing) Then
                dcProjExp.Controls.Clear()
                dcProjExp.Close()
            End If
            ' Same pattern as the Results Explorer: unsubscribe the two handlers that
            ' LaunchProjExplorer adds, then clear the field so the next launch builds an explorer
            ' for whatever project file the options hold at that time.
            If _ucProjExp IsNot Nothing Then
                RemoveHandler _ucProjExp.EditItemEvent, AddressOf invokeComposer
                RemoveHandler _ucProjExp.GotFocus, AddressOf CallSetToolbarUserFromSystemEventHandler
                _ucProjExp = Nothing
            End If

            If dcSimExp IsNot Nothing Then
                dcSimExp.Controls.Clear()
                dcSimExp.Close()
            End If
            ' Mirrors LaunchSimExplore, which adds exactly these two handlers.
            If _ucSimExp IsNot Nothing Then
                RemoveHandler _ucSimExp.EditItemEvent, AddressOf Me.invokeComposer
                RemoveHandler _ucSimExp.GotFocus, AddressOf CallSetToolbarUserFromSystemEventHandler
                _ucSimExp = Nothing
            End If

            If dcProp IsNot Nothing Then
                dcProp.Close()
            End If
            ' The shared properties instance is reset whether or not its dock container existed.
            ToolboxProperties.ToolboxInterface.ToolboxProp.ResetInstance()

            'dispose of projectManager
            If (dcProjectManager IsNot Nothing) Then
                dcProjectManager.Close()
            End If

            'dispose of tasklist
            If (dcTaskList IsNot Nothing) Then
                dcTaskList.Close()
            End If
            ' Task list entries are cleared so they do not carry over into the next opened
            ' project.
            If (lvTaskList IsNot Nothing) Then
                lvTaskList.Items.Clear()
            End If

            ' dispose of message window
            If (dcOutput IsNot Nothing) Then
                dcOutput.Close()
            End If
            ' The log text box may only be touched on its UI thread. From another thread the
            ' empty-string update is marshalled through Invoke and the delegate instance; on the
            ' UI thread UpdateLogWindow is called directly. Both paths clear the log the same way.
            If txtOutput.InvokeRequired Then
                Me.Invoke(UpdateLogWindowFunctionInstance, New Object() {""})
            Else
                UpdateLogWindow("")
            End If

            ' dispose of the Assumption Composers window
            If (dcAssumptionComposers IsNot Nothing) Then
                ' _ucAC is disposed only inside this null check and only after its container is
                ' closed. If dcAssumptionComposers is Nothing, _ucAC keeps whatever it referenced.
                dcAssumptionComposers.Close()
                ' Now that the sanddock control is closed dispose of the user control
                If _ucAC IsNot Nothing Then
                    _ucAC.Dispose()
                    _ucAC = Nothing
                End If
            End If

            'remove all the opened forms
            If Not frmLogWindow Is Nothing Then
                frmLogWindow = Nothing
            End If

            If Not _frmSpeciesType Is Nothing Then
                _frmSpeciesType = Nothing
            End If

            If Not _frmClassifiers Is Nothing Then
                _frmClassifiers = Nothing
            End If

            If Not _frmDistType Is Nothing Then
                _frmDistType = Nothing
            End If

            If Not _frmForestType Is Nothing Then
                _frmForestType = Nothing
            End If

            If Not _frmSPU Is Nothing Then
                _frmSPU = Nothing
            End If

            'close the opened viewers
            If Not _frmClimateSearch Is Nothing Then
                RemoveHandler _frmClimateSearch.ClimateScenario_Changed, AddressOf Me.CE_2ndPart
                _frmClimateSearch.Close()
            End If
            If Not _frmDEESearch Is Nothing Then
                RemoveHandler _frmDEESearch.ViewEventsSummaryClicked, AddressOf Me.DEE_2ndPart
                _frmDEESearch.Close()
            End If

            If Not _frmDMESearch Is Nothing Then
                RemoveHandler _frmDMESearch.EventEditDistMatrixClicked, AddressOf Me.DME_2ndPart
                _frmDMESearch.Close()
            End If

            ' The default disturbance-matrix search raises the same kind of event as the regular
            ' one and shares the DME_2ndPart handler.
            If Not _frmDMEDefaultSearch Is Nothing Then
                RemoveHandler _frmDMEDefaultSearch.EventEditDistMatrixClicked, AddressOf Me.DME_2ndPart
                _frmDMEDefaultSearch.Close()
            End If


            If Not _frmGCESearch Is Nothing Then
                RemoveHandler _frmGCESearch.GCDetail_Launch, AddressOf Me.GCE_2ndPart
                _frmGCESearch.Close()
            End If


            ' The TR search has two subscriptions: one for TR clicks and one that opens the
            ' disturbance events composer through its menu handler. Both are removed before Close.
            If Not _frmTRESearch Is Nothing Then
                RemoveHandler _frmTRESearch.TRClicked, AddressOf Me.TRE_2ndPart
                RemoveHandler _frmTRESearch.LaunchDisturbanceEventsAssumptionComposer, AddressOf Me.mnuComDistEvents_Activate
                _frmTRESearch.Close()
            End If

            If Not _frmInventoryEditor Is Nothing Then
                _frmInventoryEditor = Nothing
            End If

            ' Both handlers are removed before Close, so onFrmDefaultEditorClosed can no longer be
            ' reached through FrmColsedEvent from this instance.
            If Not _frmDefaultDataEditor Is Nothing Then
                RemoveHandler _frmDefaultDataEditor.EditDmEvent, AddressOf Me.OnToolsEditDefaultDMSelected
                RemoveHandler _frmDefaultDataEditor.FrmColsedEvent, AddressOf Me.onFrmDefaultEditorClosed

                _frmDefaultDataEditor.Close()
            End If

            ' Collection runs after the references above are dropped. The dataset refresh and the
            ' connection close follow, and the connection is closed only when AnyProjectOpened is
            ' true.
            CollectGarbage()
            GeneratedDataset.RefreshAll.DoRefreshAll()

            If AnyProjectOpened Then
                GeneratedDataset.Utilities.EnsureConnectionIsClosed()
            End If

        Catch oEx As Exception
            MsgBox(oEx.ToString, MsgBoxStyle.Exclamation)

        End Try
    End Sub

#End Region ' Window Menu

#Region " Explorers Tools - Launch"
    ''' <summary>
    ''' Builds the explorer only when _ucProjExp is Nothing, meaning on first use or after
    ''' disposeAllOpenForms. Later calls just reopen the existing container. The project file is
    ''' read from the options at construction, so a project must already be loaded. Setting the
    ''' check mark keeps mnuProjExp_Activate's toggle in step.
    ''' </summary>
    Private Sub LaunchProjExplorer()
        If _ucProjExp Is Nothing Then
            _ucProjExp = New ProjectSimulationExplorer.FrmProjExplorer([Global].Options.getInstance("", True).ProjectFile)
            AddHandler _ucProjExp.EditItemEvent, AddressOf invokeComposer
            AddHandler _ucProjExp.GotFocus, AddressOf CallSetToolbarUserFromSystemEventHandler
            dcProjExp.Controls.Add(_ucProjExp)
            _ucProjExp.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        dcProjExp.Open()
        mnuProjExp.Checked = True
    End Sub

    ' This is called from LaunchExplorers
    Private Sub LaunchSimExplore()
        If _ucSimExp Is Nothing Then
            _ucSimExp = New ProjectSimulationExplorer.FrmSimuExplorer([Global].Options.getInstance("", True).ProjectFile)
            AddHandler _ucSimExp.EditItemEvent, AddressOf Me.invokeComposer
            AddHandler _ucSimExp.GotFocus, AddressOf CallSetToolbarUserFromSystemEventHandler
            dcSimExp.Controls.Add(_ucSimExp)
            _ucSimExp.Dock = System.Windows.Forms.DockStyle.Fill
        End If
        dcSimExp.Open()
        mnuSimExp.Checked = True
    End Sub

    Private Sub LaunchResultsExplorer()
        Try

            If _frmResExp Is Nothing Then
                ' The current thread's UI culture is set before the view manager is constructed,
                ' so resources it loads use that culture. The setting applies to the whole UI
                ' thread from then on, not only to this control.
                Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci
                _frmResExp = New PostProcessorVisualization.frmViewManager()
                AddHandler _frmResExp.GraphGenerated, AddressOf ResultsExplorer_2ndPart
                AddHandler _frmResExp.Load, AddressOf CallSetToolbarUserFromSystemEventHandler
                AddHandler _frmResExp.CloseRequest, AddressOf HandleResExpCloseRequest
                dcResExp.Controls.Add(_frmResExp)
                _frmResExp.Dock = System.Windows.Forms.DockStyle.Fill
            End If


            ' Open followed by Activate brings the container to the front even if it was already
            ' open. This launcher does not set mnuResExp.Checked; mnuResExp_Activate sets it
            ' before calling. On failure the error is logged and the container closed, but a
            ' _frmResExp assigned before the failure stays set, and the next call will skip
            ' construction.
            dcResExp.Open()
            dcResExp.Activate()

        Catch oEx As Exception
            Logger.Log.WriteLine(oEx.ToString, Logger.EnumModule.LogIcons.text)
            dcResExp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Raised by the new-project dialog. Nothing happens unless ProjectFile is non-empty. The title
    ''' uses the combined input database path; for example "D:\proj" and "in.mdb" give
    ''' "D:\proj\in.mdb". The task list and message window are opened by calling their menu handlers
    ''' with Nothing for sender and event.
    ''' </summary>
    Protected Sub LaunchExplorers() Handles frmNewProj.launchExplorers
        Try
            If [Global].Options.getInstance("", True).ProjectFile <> "" Then
                UpdateToolboxTitle(System.IO.Path.Combine([Global].Options.getInstance("", True).InputDbPath, [Global].Options.getInstance("", True).InputDbFileName))
                LaunchProjExplorer()
                LaunchResultsExplorer()
                LaunchSimExplore()
                mnuTaskList_Activate(Nothing, Nothing)
                mnuMsgWin_Activate(Nothing, Nothing)
            End If
        Catch ex As Exception
            ' Two message boxes follow each other: first a fixed notice, then the full exception
            ' text.
            MsgBox("Temporary Message: An error has occured while trying to launch the explorers!", Microsoft.VisualBasic.MsgBoxStyle.Information)
            MsgBox(ex.ToString())
        End Try
    End Sub

#End Region 'Explorers - Launch

#Region " Assumption Composers Tools Menu "

    ''' <summary>
    '''    1)	launches the Volume To Biomass Assumption Composer from the tools menu.
    ''' </summary>
    Private Sub LaunchVolToBioAssumptionComposer()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    '''    2)	launches the Bio Turnover and Production Assumption Composer from the tools menu.
    ''' </summary>
    Private Sub LaunchBioTurnoverAssumptionComposer()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    '''   3)	launches the Climate Change Assumption Composer from the tools menu.
    ''' </summary>
    Private Sub LaunchClimateAssumptionComposer()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    '''    4)	launches the Disturbance Event Assumption Composer from the tools menu.
    ''' </summary>
    Private Sub LaunchDisturbanceActivityAssumptionComposer()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    '''    5)	launches the Disturbance Matrices Assumption Composer from the tools menu.
    ''' </summary>
    Private Sub LaunchDMAssumptionComposer()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    '''    6)	launches the DOM Turnover and Production Assumption Composer from the tools menu.
    ''' </summary>
    Private Sub LaunchDOMTurnoverAssumptionComposer()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    '''   7)	launches the growth yield from the tools menu.
    ''' </summary>
    Private Sub LaunchGrowthAssumptionComposer()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    '''   8)	launches the model run assumption composer from the tools menu.
    ''' </summary>
    Private Sub LaunchModelRunAssumptionComposer()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    '''  9)  launches the simulation assumption composer from the tools menu.
    ''' </summary>
    Private Sub LaunchSimulationAssumptionComposer()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    '''     10)	launches the stand initialization assumption composer from the tools menu.
    ''' </summary>
    Private Sub LaunchStandInitAssumptionComposer()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the open project's stand initialization, run and simulation rows into the archive
    ''' index. Each stage has its own Try, so a failure in one stage is logged and the next stage
    ''' still runs. The two hashtables map old StandInitID and RunID values to the indexes used for
    ''' the new archive rows, and the simulation stage looks up its references there.
    ''' </summary>
    Private Sub ImportOldProject()

        Dim standInitIdHash As New Hashtable
        Dim cbmRunIdHash As New Hashtable
        Dim row As GeneratedDataset.StandInitializationData.tblStandInitializationRow
        Dim cbmrow As GeneratedDataset.RunTableData.tblRunTableRow
        Dim simRow As GeneratedDataset.SimulationAssumptionData.tblSimulationRow

        ' Each index starts at 0 and is passed into its AddRow call. The stand init and run
        ' indexes are then stored in the hashtables against the old IDs. This method never
        ' increments them itself.
        Dim inputForm_archivedInputDBID As Integer = 0
        Dim cbmRunIndex As Integer = 0
        Dim simulationIndex As Integer = 0
        Dim standInitIndex As Integer = 0

        Dim op As [Global].Options
        Dim CbmRunName, BaseCbmRunDescription As String
        Dim SimulationName, BaseSimulationDescription As String
        Dim standInitName, baseStandInitDescription As String

        ' Tick zero is DateTime.MinValue. It is written as the date values of every new row, and
        ' ConvertZeroDateTimesToNull later turns these values into nulls in all three tables.
        Dim minDate As DateTime = New DateTime(0)


        op = [Global].Options.getInstance("", True)
        'Adds the new entry in the ArchiveIndex table in Toolbox
        Try
            Dim inputDBdescription, ArchivePath, FileName As String

            ' ToShortDateString follows the current culture, so the stored description text
            ' differs between locales.
            inputDBdescription = "Added on " + Now().ToShortDateString()
            ArchivePath = System.IO.Path.GetDirectoryName(op.InputDbPath)
            FileName = System.IO.Path.GetFileName(op.InputDbFileName)

            ' The archive entry records the input database's folder and file name separately, plus
            ' the permanent archive ID from the options.
            ArchiveIndexDataset.InputDBForm.AddRow(inputForm_archivedInputDBID, _
                                                   FileName, _
                                                    inputDBdescription, _
                                                    ArchivePath, _
                                                    op.inputPermArchId)
        Catch ex As Exception
            Logger.Log.WriteLine(String.Format([Global].StringUtilities.GetStringResource("TBerrorWithArchiveIndex"), [Global].StringUtilities.GetStringResource("TBaddProjectDB")), Logger.EnumModule.LogIcons.text)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try



        'add stand init assumption
        Try
            ' Each new name appends the index to the old name; a row named "Base" with
            ' standInitIndex 0 becomes "Base Imported for 0".
            For Each row In GeneratedDataset.StandInitializationForm.Table.Rows
                standInitName = row.Name + " Imported for " + CStr(standInitIndex)
                baseStandInitDescription = row.Description + " (Imported on " + Now().ToShortDateString() + ")"

                ArchiveIndexDataset.StandInitController.AddRow(standInitIndex, _
                                        standInitName, _
                                        baseStandInitDescription, _
                                        op.standardImportAuthorName, _
                                        op.status, _
                                        minDate, _
                                        minDate, _
                                        op.clientId, _
                                        inputForm_archivedInputDBID, _
                                        row.StandInitID, _
                                        op.makelistVersionId)


                ' Hashtable.Add throws on a duplicate key. That ends this loop, so the remaining
                ' stand init rows are skipped, and the error is logged.
                standInitIdHash.Add(row.StandInitID, standInitIndex)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(String.Format([Global].StringUtilities.GetStringResource("TBerrorWithArchiveIndex"), [Global].StringUtilities.GetStringResource("TBimportStandInitAssumptions")), Logger.EnumModule.LogIcons.text)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try

        'Adds the CBM run assumption
        Try
            For Each cbmrow In GeneratedDataset.RunTableForm.Table.Rows
                CbmRunName = cbmrow.Name + " Imported for " + CStr(cbmRunIndex)
                BaseCbmRunDescription = cbmrow.Description + " (Imported on " + Now().ToShortDateString() + ")"

                'add row by calling the includeInterval to true
                ArchiveIndexDataset.CbmRunController.AddRow( _
                                cbmRunIndex, _
                                CbmRunName, _
                                BaseCbmRunDescription, _
                                op.standardImportAuthorName, _
                                cbmrow.RunID, _
                                inputForm_archivedInputDBID, _
                                op.status, _
                                op.cbmVersionId, _
                                op.clientId, _
                                minDate, _
                                minDate)

                ' Same mapping for runs. A duplicate RunID ends the run stage in the same way.
                cbmRunIdHash.Add(cbmrow.RunID, cbmRunIndex)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(String.Format([Global].StringUtilities.GetStringResource("TBerrorWithArchiveIndex"), [Global].StringUtilities.GetStringResource("TBimportModelRunAssumptions")), Logger.EnumModule.LogIcons.text)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try

        Try
            ' Simulation rows take their stand init and run references from the hashtables. A
            ' lookup of a missing key returns Nothing, and CInt(Nothing) is 0. So if an earlier
            ' stage failed partway, the affected simulations are written with 0 instead of a
            ' mapped index.
            For Each simRow In GeneratedDataset.SimulationAssumptionForm.Table.Rows

                SimulationName = simRow.Name + " Imported for " + CStr(simulationIndex)
                BaseSimulationDescription = simRow.Description + " (Imported on " + Now().ToShortDateString() + ")"
                ' Both comment fields are written as a single space. Results database name, path
                ' and flags come from the current options, not from the imported row.
                ArchiveIndexDataset.SimulationController.AddRow(simulationIndex, _
                                            SimulationName, _
                                            BaseSimulationDescription, _
                                            op.standardImportAuthorName, _
                                            CInt(standInitIdHash(simRow.StandInitID)), _
                                            CInt(cbmRunIdHash(simRow.RunID)), _
                                            inputForm_archivedInputDBID, _
                                            simRow.SimulationID, _
                                            " ", _
                                            " ", _
                                            op.RunResultsDbFileName, _
                                            op.RunResultsDbPath, _
                                            op.resultsPermArchId, _
                                            op.rulesVersionId, _
                                            op.allSPUsProcessed, _
                                            op.isArchived, _
                                            op.isInCombinedArchive, _
                                            minDate, _
                                            minDate, _
                                            op.status, _
                                            op.yearsInTimestep)
            Next

            ' Replace all blank or invalid date with nulls so the dxc will be happy
            ArchiveIndexDataset.Utilities.WrapDelegateInTransaction(AddressOf ConvertZeroDateTimesToNull, True)
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("TBimportSimulationAssumptions"), Logger.EnumModule.LogIcons.text)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

    ''' <summary>
    ''' Runs inside the transaction wrapper at the end of ImportOldProject, and only if the
    ''' simulation loop finished without an exception. It covers all three tables, including stand
    ''' init and run rows added by earlier stages.
    ''' </summary>
    Private Sub ConvertZeroDateTimesToNull()
        ArchiveIndexDataset.Utilities.ConvertZeroDateTimesToNull(ArchiveIndexDataset.SimulationController.Table)
        ArchiveIndexDataset.Utilities.ConvertZeroDateTimesToNull(ArchiveIndexDataset.StandInitController.Table)
        ArchiveIndexDataset.Utilities.ConvertZeroDateTimesToNull(ArchiveIndexDataset.CbmRunController.Table)
    End Sub

#End Region ' Assumption Composer Menus

#Region " Toolbox Menu"

    Protected Sub CloseExistingProject() Handles frmNewProj.closeExistingProject
        ' Closing from the new-project dialog goes through the same path as the Close menu,
        ' including saving the layout and resetting the options.
        mnuClose_Activate(Nothing, Nothing)
    End Sub

    Protected Sub RestoreDefaultLayout() Handles frmNewProj.restoreDefaultLayout
        Try
            'restore the default layout by placing the dock win
            'dock the task list by default
            If dcOutput IsNot Nothing AndAlso dcTaskList IsNot Nothing Then
                ' The task list is docked into the output window's layout system, so both
                ' containers must exist. If either is missing, nothing changes.
                dcTaskList.PerformDock(dcOutput.LayoutSystem)
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.text)
        End Try
    End Sub

#End Region 'Toolbox Menu


    Protected Sub OnNewSimulationSelected(ByVal sender As Object, ByVal e As EventArgs)

    End Sub


    'This is a temporary fix. We should separate out the functionality from the toolboxExplorer and 
    'Should incorporate the same here.
    Private Sub invokeComposer(ByVal sender As Object, ByVal e As ProjectSimulationExplorer.EditEvent)

        Try
            ' The table name from the explorer's edit event selects the handler. Assumption
            ' composer handlers are called with Nothing for sender and event, while the classifier
            ' and type handlers get the original sender and event. A name that matches no case
            ' does nothing, and "AgeClasses" returns at once.
            Dim tname As String = e.tblName.ToString
            Select Case tname
                'Ideally we should get this from AC itself.That will make the process simpler...currently un able to access the action...
                Case DbXmlUtilities.DBName.TBL_RUN_DIST_MAN_SCENARIO
                    mnuComDistEvents_Activate(Nothing, Nothing)
                Case DbXmlUtilities.DBName.TBL_RUN_CLIMATE_SCENARIO
                    mnuComClimate_Activate(Nothing, Nothing)
                Case DbXmlUtilities.DBName.TBL_RUN_GROWTH_SCENARIO
                    mnuComGrowthYeild_Activate(Nothing, Nothing)
                Case DbXmlUtilities.DBName.TBL_RUN_DM_SCENARIO
                    mnuComDistMatrices_Activate(Nothing, Nothing)
                Case DbXmlUtilities.DBName.TBL_RUN_BIO_CONV_SCENARIO
                    mnuComVolToBio_Activate(Nothing, Nothing)
                Case DbXmlUtilities.DBName.TBL_RUN_BIO_TURN_SCENARIO
                    mnuComBioTurnover_Activate(Nothing, Nothing)
                Case DbXmlUtilities.DBName.TBL_RUN_DOM_TURN_SCENARIO
                    mnuComDOMTurnover_Activate(Nothing, Nothing)
                Case DbXmlUtilities.DBName.TBL_STAND_INPUT
                    mnuComStandInit_Activate(Nothing, Nothing)
                Case DbXmlUtilities.DBName.TBL_RUN_INPUT
                    mnuComModelRun_Activate(Nothing, Nothing)
                Case DbXmlUtilities.DBName.TBL_SIMULATION_INPUT
                    mnuComSim_Activate(Nothing, Nothing)
                Case "AgeClasses" 'This is ageclasses click.We do not have any Assumption Composer for that.
                    Return
                Case "Classifiers"  'This is classifiers click.
                    mnuClassifiers_Activate(sender, e)
                Case "Disturbance Types"  'This is DisturbanceTypes click.
                    mnuDisturbanceTypes_Activate(sender, e)
                Case "Forest Types" 'This is ForestTypes click
                    mnuForestTypes_Activate(sender, e)
                Case "Species Types" 'This is SpeciesTypes click
                    mnuSpeciesTypes_Activate(sender, e)
                ' Four explorer node names share one handler for spatial units and boundaries.
                Case "Spatial Units", "Spatial Unit Groups", "Administrative Boundaries", "Ecological Boundaries"
                    mnuSpatialUnitsnBoundaries_Activate(sender, e)
            End Select
        Catch ex As Exception

        End Try
    End Sub


    Private Sub mnuNewProj_Activate(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles mnuNewProj.Activate
        ' A new dialog is built on each call and ShowDialog blocks until it closes. Events it
        ' raises while open, such as launchExplorers, closeExistingProject and
        ' restoreDefaultLayout, reach the Handles-bound methods above because frmNewProj is
        ' declared WithEvents.
        frmNewProj = New frmNewProject(Me)
        frmNewProj.ShowDialog(Me)
        CollectGarbage()
    End Sub


    Private Sub mnuOpen_Activate(ByVal sender As System.Object, _
                                 ByVal e As System.EventArgs) Handles mnuOpen.Activate
        ' The wait cursor is restored in Finally, whether the dialog is cancelled, the project
        ' opens, or OpenProject throws.
        Cursor = Cursors.WaitCursor

        Dim FileSelectDialog As New OpenFileDialog()

        FileSelectDialog.Title = [Global].StringUtilities.GetStringResource("TBToolBrowseForCBMProjectFile")
        FileSelectDialog.InitialDirectory = [Global].Options.ProjectsPath
        FileSelectDialog.Filter = "CBM Project File (*.cbmproj)|*.cbmproj|" _
                                & "All files (*.*)|*.*"
        FileSelectDialog.FilterIndex = 1
        FileSelectDialog.RestoreDirectory = True
        FileSelectDialog.Multiselect = False

        Try
            If FileSelectDialog.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                OpenProject(FileSelectDialog.FileName)
            End If

            CollectGarbage()

        Catch ex As Exception
            ' On an error the menus are put back into the closed-project state, so project-only
            ' commands are not left enabled.
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("TBerrorEncounteredLoadingCBMprojectFile"), Logger.EnumModule.LogIcons.bad)
            EnableMenusOnOpenCloseProject(False)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub mnuClose_Activate(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles mnuClose.Activate
        ' The order matters. The layout file name is built from the current project path before
        ' that path is cleared; "a.cbmproj" becomes "a.cbmproj.layout". Windows are disposed
        ' before the project options are dumped and the toolbox options reloaded.
        Try

            Dim projectId As Integer
            projectId = [Global].Options.getInstance("", True).ProjectID
            'update project status
            ProjectStatus.ProjectStatus.updateProjectStatus(projectId)

            Dim LayoutFilename As String

            _oldCBMPROJfullPathnName = _currentCBMPROJfullPathnName
            If _oldCBMPROJfullPathnName <> "" Then
                LayoutFilename = _oldCBMPROJfullPathnName + ".layout"
                SaveToolboxLayout(LayoutFilename)
            End If
            _currentCBMPROJfullPathnName = ""

            disposeAllOpenForms()
            EnableMenusOnOpenCloseProject(False)
            UpdateToolboxTitle("")

            'Reload the project option to Toolbox options
            [Global].Options.getInstance("", True).DumpProjectOptionsAndReloadToolboxOptions()
            ' With no project file after the reload, the input database is pointed at the
            ' template. The results database name and path are always cleared before the options
            ' are saved.
            If ([Global].Options.getInstance("", True).ProjectFile = "") Then
                [Global].Options.getInstance("", True).InputDbFileName = [Global].Options.getInstance("", True).InputDbTemplateFileName
                [Global].Options.getInstance("", True).InputDbPath = [Global].Options.getInstance("", True).InputDbTemplatePath
            End If

            [Global].Options.getInstance("", True).RunResultsDbFileName = ""
            [Global].Options.getInstance("", True).RunResultsDbPath = ""

            [Global].Options.getInstance("", True).save()

            'tell toolboxExplorer we're logging out 
            SetToolbarUser(Nothing)

            CollectGarbage()
        Catch ex As Exception
            MsgBox("Temporary Message - Error occured while trying to close the project!", Microsoft.VisualBasic.MsgBoxStyle.Information)
            MsgBox(ex.ToString())
        End Try
    End Sub


    Private Sub mnuRecentProj_Activate(ByVal sender As Object, _
                                     ByVal e As System.EventArgs) Handles mnuRecentProj.Activate
        ' The sender's ToString is used directly as the project file path to open.
        OpenProject(sender.ToString)
    End Sub


    Private Sub mnuExit_Activate(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles mnuExit.Activate

        ' The close runs only while mnuClose is enabled, so layout saving and the options reset
        ' happen only when a project is open.
        If mnuClose.Enabled Then
            mnuClose_Activate(Nothing, Nothing)
        End If
        Me.Close()
    End Sub

    Private Sub mnuProjExp_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuProjExp.Activate
        ' The check mark is the only state this toggle reads. Closing keeps _ucProjExp, so
        ' reopening shows the same control without building a new one.
        If mnuProjExp.Checked Then
            dcProjExp.Close()
            mnuProjExp.Checked = False
        Else
            LaunchProjExplorer()
        End If
    End Sub

    Private Sub mnuSimExp_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSimExp.Activate
        If mnuSimExp.Checked Then
            dcSimExp.Close()
            mnuSimExp.Checked = False
        Else
            LaunchSimExplore()
        End If
    End Sub

    Private Sub mnuResExp_Activate(ByVal sender As Object, ByVal e As EventArgs) Handles mnuResExp.Activate
        ' Unlike the other two toggles, the check is set here before launching, because
        ' LaunchResultsExplorer does not set it.
        If mnuResExp.Checked Then
            dcResExp.Close()
            mnuResExp.Checked = False
        Else
            mnuResExp.Checked = True
            LaunchResultsExplorer()
        End If
    End Sub

End Class 'frmToolbox
