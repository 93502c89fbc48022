' Lets a user pick simulations from the archive index, order them into a run queue, run them one
' after another and reset their status, while three detail controls follow the current selection.
' The state lives in two pairs of parallel structures: availableSimulationIds with
' availableSimulationListBox, and chosenSimulationIds with chosenSimulationListBox, where each id
' sits at the same index as its display text. Selecting a row sets SelectedSimulationId and calls
' PositionAllDataSets, which positions the simulation first and then its stand initialization and
' CbmRun stages from ids the simulation holds. PrepareDataSets must run before any positioning,
' because CurrentSimulation throws while no simulation exists; PositionAllDataSets calls it on
' demand. Running and reloading refresh the available list through displayAllSimulationIds once
' they have changed the data.
Imports ArchiveIndexDataset
Imports [Global]
Imports [Global].StringUtilities
Partial Public Class frmRunScheduler

#Region "Component Declarations"

    ''' <summary>
    ''' Set by displayAllSimulationIds only in queued-only mode and only when at least one row is
    ''' listed; PrepareDataSets reads it to choose between the no-rows message and an error report,
    ''' so a failure during construction, before any listing, takes the no-rows path.
    ''' </summary>
    Dim _queuedSimulationRowsExist As Boolean = False
    ''' <summary>
    ''' Starts True, so the available list shows only rows with status 2 until the checkbox or
    ''' ResetStatusButton_Click switches it.
    ''' </summary>
    Dim _displayOnlyQueuedSimulations As Boolean = True
    Dim _currentLogger As Logger.Log
    ''' <summary>
    ''' Created in PrepareDataSets; ClientId reads through it, so the field is Nothing until that
    ''' method has run.
    ''' </summary>
    Dim _serviceController As ServiceControlForm

    ''' <summary>
    ''' Holds simulation ids index-aligned with availableSimulationListBox.Items; every add or
    ''' remove must touch both at the same index, or the text shown and the id acted on drift apart.
    ''' </summary>
    Private availableSimulationIds As System.Collections.ArrayList
    ''' <summary>
    ''' Paired by index with chosenSimulationListBox.Items in the same way; its order is the order
    ''' RunButton_Click runs the simulations in.
    ''' </summary>
    Private chosenSimulationIds As System.Collections.ArrayList
    ''' <summary>
    ''' Set before each PositionAllDataSets call; LoadSimulationDetails hands it to
    ''' SimulationControl1 to find the row.
    ''' </summary>
    Private _selectedSimulationId As Integer

    Private runFullInputDbPath As String
    Private validInputDbPath As Boolean

    ''' <summary>
    ''' Declared WithEvents, so the Handles clauses below attach to its events when PrepareDataSets
    ''' assigns it; the stand initialization and CbmRun fields are taken from this object in the
    ''' same method.
    ''' </summary>
    Private WithEvents _simulation As Simulation
    Private WithEvents _standInitialization As StandInitialization
    Private WithEvents _cbmRun As CbmRun

    Private _clientId As Integer
#End Region

#Region "Properties"


    Private ReadOnly Property PreviouslyCompleted() As Boolean
        Get
            Return (CurrentSimulation.Status = 0)
        End Get
    End Property

    Private ReadOnly Property ReadyToRun() As Boolean
        Get
            ' True when the simulation has status 2 and at least one of its two stages also has
            ' status 2, e.g. simulation 2, CbmRun 0, stand initialization 2 gives True. And and Or
            ' evaluate every operand, so both stage objects are read even when the simulation
            ' status already fails, and CurrentSimulation throws if nothing is prepared.
            Return (CurrentSimulation.Status = 2 And (CurrentCbmRun.Status = 2 Or CurrentStandInitialization.Status = 2))
        End Get
    End Property

    Public ReadOnly Property ClientId() As Integer
        Get
            ' Reads through the controller made in PrepareDataSets; before that call the
            ' controller field is Nothing.
            Return _serviceController.ClientId
        End Get
    End Property

    Public Property SelectedSimulationId() As Integer
        Get
            Return _selectedSimulationId
        End Get
        Set(ByVal Value As Integer)
            _selectedSimulationId = Value
        End Set
    End Property

    Public Property WorkingDirectory() As String
        Get
            ' Reads and writes go through Options.getInstance rather than a field of this form, so
            ' the value is held outside the form.
            Return Options.getInstance("", True).SimulationSchedulerWorkingDirectory
        End Get

        Set(ByVal Value As String)
            Options.getInstance("", True).SimulationSchedulerWorkingDirectory = Value
        End Set
    End Property

    Public ReadOnly Property CurrentSimulation() As Simulation
        Get
            ' Throws ApplicationException until PrepareDataSets has created the simulation;
            ' SetNoRowsExist catches exactly this type to ignore the unprepared case.
            If _simulation Is Nothing Then
                Throw New ApplicationException("NoSelectedSimulation")
            End If
            Return _simulation
        End Get
    End Property

    Public ReadOnly Property CurrentStandInitialization() As StandInitialization
        Get
            Return _standInitialization
        End Get
    End Property

    Public ReadOnly Property CurrentCbmRun() As CbmRun
        Get
            Return _cbmRun
        End Get
    End Property

    Public ReadOnly Property SimulationIds() As System.Collections.ArrayList
        Get
            Return availableSimulationIds
        End Get
    End Property

    Public ReadOnly Property ScheduledSimulationIds() As System.Collections.ArrayList
        Get
            Return chosenSimulationIds
        End Get
    End Property

    Public Property SimulationId() As Integer
        Get
            ' Returns the prepared simulation's Id, which matches SelectedSimulationId only after
            ' PositionAllDataSets has run for it.
            Return CurrentSimulation.Id
        End Get

        Set(ByVal Value As Integer)
            ' Choosing by id copies the matching available entry into the chosen list; an id not
            ' in the available list gives IndexOf -1, which addAvailableSimulationToChosenList
            ' ignores, so then only SelectedSimulationId changes.
            SelectedSimulationId = Value
            addAvailableSimulationToChosenList(availableSimulationIds.IndexOf(Value), False)
        End Set
    End Property

    Public Property ArchiveIndexPath() As String
        Get
            Return runFullInputDbPath
        End Get

        Set(ByVal dataBasePath As String)
            runFullInputDbPath = dataBasePath
        End Set
    End Property

#End Region

#Region "Constructor"

    ''' <summary>
    ''' Builds the form, applies the captions, optionally replaces the stored working directory,
    ''' loads data inside the transaction wrapper and fills the available list; failures are written
    ''' to the log window instead of escaping, so the form is still created.
    ''' </summary>
    Public Sub New(Optional ByVal workingDirectoryPath As String = "")

        MyBase.New()

        System.Threading.Thread.CurrentThread.CurrentUICulture = ci

        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'Design the form
            Try
                InitializeComponent()
            Catch ex As Exception
                ' A layout failure is logged but construction goes on, so later control access may
                ' fail and land in the outer handler.
                showErrorMessage(ex)
            End Try

            InitializeControlNames()

            ' An empty argument keeps the directory already stored in Options.
            If workingDirectoryPath.Length > 0 Then
                WorkingDirectory = workingDirectoryPath
            End If

            'set up listbox lists
            chosenSimulationIds = New System.Collections.ArrayList
            ' Both lists must exist before displayAllSimulationIds runs below, since it reads and
            ' fills them.
            availableSimulationIds = New System.Collections.ArrayList

            'Load the data
            ArchiveIndexDataset.Utilities.WrapDelegateInTransaction(AddressOf PrepareDataSets, False)

            'Set up list box display
            displayAllSimulationIds()

            Me.AcceptButton = addButton

        Catch ex As Exception
            showErrorMessage(ex)

        Finally
            ' The cursor is reset in Finally so a failure does not leave the wait cursor showing.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Creates the service controller and a new Simulation with its two stage objects, then
    ''' connects their reload and update events to the matching detail controls. Each call replaces
    ''' all three objects, so both ReloadSafe and the lazy path in PositionAllDataSets get new
    ''' instances.
    ''' </summary>
    Private Sub PrepareDataSets()
        Try
            _serviceController = New ServiceControlForm(False)
            SchedulerControl.TraceState(_serviceController)

            'set the simulation to valid code
            SelectedSimulationId = 1

            'Create Schedule Items with Datasets
            SimulationControl1.LoadDataSet()

            _simulation = New Simulation(WorkingDirectory)
            _standInitialization = _simulation.StandInitialization
            _cbmRun = _simulation.CbmRun

            AddHandler _simulation.DataSetNeedsReload, AddressOf simulation_DataSetNeedsReload
            AddHandler _standInitialization.DataSetNeedsReload, AddressOf standInitialization_DataSetNeedsReload
            AddHandler _cbmRun.DataSetNeedsReload, AddressOf cbmRun_DataSetNeedsReload

            'AddHandler dataset changed to simulation object
            AddHandler _simulation.DataSetNeedsUpdate, AddressOf simulation_DataSetNeedsUpdate
            AddHandler _standInitialization.DataSetNeedsUpdate, AddressOf standInitialization_DataSetNeedsUpdate
            AddHandler _cbmRun.DataSetNeedsUpdate, AddressOf cbmRun_DataSetNeedsUpdate

            'AddHandler DataSetUpdated
            RemoveHandler SimulationControl1.DataSetUpdated, AddressOf simulation_DataSetUpdated
            ' Removing before adding keeps repeated calls of this method from stacking more than
            ' one subscription added here.
            AddHandler SimulationControl1.DataSetUpdated, AddressOf simulation_DataSetUpdated
        Catch ex As Exception
            ' QueuedSimulationRowsExist is still False on the first call, so an error then is
            ' treated as an empty queue rather than reported.
            If Not QueuedSimulationRowsExist Then
                SetNoRowsExist()
            Else
                showErrorMessage(ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Disables Add, clears the simulation's data sets and tells the user no simulations are
    ''' queued; both parts are skipped while _isLoading is set by the Reload button. The caught
    ''' ApplicationException is the one CurrentSimulation throws before any simulation exists.
    ''' </summary>
    Private Sub SetNoRowsExist()
        Try
            If Not _isLoading Then
                addButton.Enabled = False
                CurrentSimulation.ClearAllDataSets()
            End If
        Catch Ex As ApplicationException
        End Try

        If Not _isLoading Then
            Logger.Log.getInstance().showMessage(GetStringResource("NoSimulationsQueuedForProcessing"))
            showLogger()
        End If
    End Sub

    Private Sub showErrorMessage(ByVal e As Exception)
        showLogger()
        ' Writes the exception message with the critical icon after bringing the log window
        ' forward.
        Logger.Log.WriteLine(e.Message, Logger.EnumModule.LogIcons.critical)
    End Sub

    Private Sub showLogger()
        Logger.Log.Show(Me.ParentForm)
        Logger.Log.Activate()
    End Sub

    ''' <summary>
    ''' Rebuilds the available list from the joined simulation table and does nothing while a run is
    ''' in progress or the table is empty, so the lists keep their contents then. In queued-only
    ''' mode, rows not at status 2 are hidden and also dropped from the chosen list; rows already
    ''' chosen are skipped, so after this method an id appears in at most one of the two lists.
    ''' </summary>
    Private Sub displayAllSimulationIds()
        Try
            If _isRunningSimulations Then
                Exit Sub
            End If

            If Not SimulationRowsExist Then
                Exit Sub
            End If

            Dim simulation As ArchiveIndexDataset.SimulationJoinData.qrySimulationJoinRow
            Dim simId As Integer
            Dim simName As String
            Dim displaySimulation As Boolean
            Dim posn As Integer

            availableSimulationListBox.Items.Clear()
            SimulationIds.Clear()
            ' Cleared before the loop; it becomes True only when a queued-only pass lists a row.
            QueuedSimulationRowsExist = False

            'Get simulations which meet criteria and load listbox
            For Each simulation In ArchiveIndexDataset.SimulationJoinController.Table.Rows
                displaySimulation = True

                If DisplayOnlyQueuedSimulations AndAlso simulation.Status <> 2 Then
                    displaySimulation = False
                    removeChosenSimulationId(simulation.SimulationID)
                End If

                If SimulationAlreadyChosen(simulation.SimulationID) Then
                    displaySimulation = False
                End If

                If displaySimulation Then
                    simId = simulation.SimulationID
                    simName = simulation.Name

                    SimulationIds.Add(simId)
                    ' The text is the name followed by the id in parentheses, e.g. a row named
                    ' Alpha with id 7 shows Alpha (7); it is added in the same step as the id so
                    ' the two stay index-aligned.
                    posn = availableSimulationListBox.Items.Add(simName & " (" & simId.ToString & ")")

                    If DisplayOnlyQueuedSimulations Then
                        QueuedSimulationRowsExist = True
                    End If
                End If
            Next

            ' Selecting index 0 fires SelectedIndexChanged, which positions the detail controls on
            ' the first listed simulation; with nothing listed and nothing chosen it falls back to
            ' SetNoRowsExist.
            SelectFirstSimulation()

        Catch ex As Exception
            showErrorMessage(ex)
        End Try
    End Sub

    Public Property DisplayOnlyQueuedSimulations() As Boolean
        Get
            Return _displayOnlyQueuedSimulations
        End Get
        Set(ByVal Value As Boolean)
            _displayOnlyQueuedSimulations = Value
        End Set
    End Property

    ''' <summary>
    ''' Swaps the chosen entry at pos with a neighbour in both the list box and the id list. For
    ''' direction -1 the entry at pos moves to pos - 1; for +1 the entry at pos + 1 moves to pos,
    ''' pushing the one at pos down. Both collections get identical moves so their indices stay
    ''' paired.
    ''' </summary>
    Private Sub swapChosenSimulationListItems(ByVal pos As Integer, ByVal direction As Integer)
        Try
            If direction < 0 Then
                moveListItem(chosenSimulationListBox.Items, chosenSimulationListBox.Items(pos), pos + direction)
                moveListItem(chosenSimulationIds, chosenSimulationIds(pos), pos + direction)
            Else
                Dim simulationId As Object = chosenSimulationListBox.Items(pos + direction)
                moveListItem(chosenSimulationListBox.Items, simulationId, pos)
                simulationId = chosenSimulationIds(pos + direction)
                moveListItem(chosenSimulationIds, simulationId, pos)
            End If
        Catch ex As Exception
            showErrorMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves an item that sits at insertAtIndex + 1 to insertAtIndex: the Insert leaves the old
    ''' copy two places on, which RemoveAt deletes. E.g. A,B,C,D moving D to index 2: Insert gives
    ''' A,B,D,C,D and RemoveAt(4) gives A,B,D,C.
    ''' </summary>
    Private Sub moveListItem(ByVal list As IList, ByVal listItem As Object, ByVal insertAtIndex As Integer)
        list.Insert(insertAtIndex, listItem)
        list.RemoveAt(insertAtIndex + 2)
    End Sub

    Private Sub fillChosenSimulationListBox()
        chosenSimulationListBox.Items.Clear()

        Dim simId As Object
        For Each simId In chosenSimulationIds
            Dim simName As String = chosenSimulationListBox.Items(chosenSimulationIds.IndexOf(simId))
            chosenSimulationListBox.Items.Add(simName)
        Next
    End Sub

    Private Function validRun(ByVal runId As Integer) As Boolean

        Return True

    End Function


#End Region

#Region "Control Events"

    Private Sub CloseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles closeButton.Click
        TraceState()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Run is enabled exactly when the chosen list is non-empty; the detail controls are then
    ''' repositioned on SelectedSimulationId, which is saved and put back around the button change.
    ''' </summary>
    Private Sub UpdateRunButton()
        Dim currentSimulationId As Integer = SelectedSimulationId
        If chosenSimulationIds.Count = 0 Then
            runButton.Enabled = False
        Else
            runButton.Enabled = True
        End If
        SelectedSimulationId = currentSimulationId

        PositionAllDataSets()

    End Sub

    ''' <summary>
    ''' While chosen entries exist, Remove is only switched on here when something is selected,
    ''' never off; with an empty chosen list Run, Remove, Up and Down all go off. Reset Chosen
    ''' Status follows whether anything is selected in the available list.
    ''' </summary>
    Private Sub UpdateRunAndRemoveButtons()
        UpdateRunButton()
        If chosenSimulationIds.Count > 0 Then
            ' Remove button is enabled when something selected.
            If chosenSimulationListBox.SelectedItems.Count > 0 Then
                removeButton.Enabled = True
            End If
        Else
            runButton.Enabled = False
            removeButton.Enabled = False
            upButton.Enabled = False
            downButton.Enabled = False
        End If

        If availableSimulationListBox.SelectedIndices.Count > 0 Then
            resetChosenStatusButton.Enabled = True
        Else
            resetChosenStatusButton.Enabled = False
        End If
    End Sub

    Private Sub UpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles upButton.Click
        Dim pos As Integer = chosenSimulationListBox.SelectedIndex

        ' Can't move first item up, or if nothing is selected.
        If pos = -1 Or pos = 0 Then Exit Sub

        Try
            swapChosenSimulationListItems(pos, -1)
            ' Selection follows the moved entry to its new index, and the buttons are recomputed
            ' for that position.
            chosenSimulationListBox.SelectedIndex = pos - 1
            UpdateUpDownButtons()
        Catch ex As Exception
            showErrorMessage(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Up is off at the first row and Down at the last, so with a single entry both are off.
    ''' </summary>
    Private Sub UpdateUpDownButtons()
        Dim pos As Integer = chosenSimulationListBox.SelectedIndex

        If pos = 0 Then
            upButton.Enabled = False
        Else
            upButton.Enabled = True
        End If

        If pos = chosenSimulationListBox.Items.Count - 1 Then
            downButton.Enabled = False
        Else
            downButton.Enabled = True
        End If
    End Sub

    Private Sub DownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles downButton.Click
        Dim pos As Integer = chosenSimulationListBox.SelectedIndex

        ' Can't move last item down, or if nothing is selected.
        If pos = -1 Or pos = chosenSimulationListBox.Items.Count - 1 Then Exit Sub

        Try
            swapChosenSimulationListItems(pos, 1)

            ' Selection moves to pos + 1 only when that is not the last index; moving into the
            ' last place leaves SelectedIndex where the list box put it.
            If pos < chosenSimulationListBox.Items.Count - 2 Then
                chosenSimulationListBox.SelectedIndex = pos + 1
            End If

            UpdateUpDownButtons()
        Catch ex As Exception
            showErrorMessage(ex)
        End Try
    End Sub

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles addButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Add selected Simulations into correct order into Chosen Simulation listbox
        Dim availableSimulationListBoxIndex As Integer

        ' First pass copies each selected available entry into the chosen list in ascending index
        ' order, skipping ids already chosen.
        For Each availableSimulationListBoxIndex In availableSimulationListBox.SelectedIndices
            addAvailableSimulationToChosenList(availableSimulationListBoxIndex, False)
        Next

        Dim simulationIndex As Integer
        ' Second pass removes the same entries from both available collections from the highest
        ' selected index down; removing a lower index first would shift the higher ones and shrink
        ' SelectedIndices under the loop. E.g. selected 1 and 3 are removed as 3 then 1.
        For simulationIndex = availableSimulationListBox.SelectedIndices.Count - 1 To 0 Step -1
            availableSimulationListBoxIndex = availableSimulationListBox.SelectedIndices(simulationIndex)
            ' Remove the listitem from the control and "available" collection
            availableSimulationIds.RemoveAt(availableSimulationListBoxIndex)
            availableSimulationListBox.Items.RemoveAt(availableSimulationListBoxIndex)
        Next

        Dim chosenSimulationId As Integer
        ' The whole chosen list is reset to black, then each chosen id is positioned; the first
        ' one that is not ReadyToRun turns the list red and shows one warning, and the red check
        ' stops repeats for later ones.
        chosenSimulationListBox.ForeColor = Color.Black
        For Each chosenSimulationId In chosenSimulationIds.ToArray()
            SelectedSimulationId = chosenSimulationId
            PositionAllDataSets()

            If Not ReadyToRun Then
                If chosenSimulationListBox.ForeColor.ToArgb <> System.Drawing.Color.Red.ToArgb Then
                    chosenSimulationListBox.ForeColor = Color.Red
                    Dim msgUnqueuedSimulation As String
                    msgUnqueuedSimulation = GetStringResource("UnqueuedSimulationWarning")
                    MessageBox.Show(msgUnqueuedSimulation)
                End If
            End If
        Next

        UpdateRunAndRemoveButtons()

        availableSimulationListBox.ClearSelected()

        ' Selecting index 0 fires the chosen list's SelectedIndexChanged, which positions and
        ' updates the buttons before the explicit call below.
        chosenSimulationListBox.SelectedIndex = 0
        PositionAllDataSets()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    'The dataset in Simulation, StandInit, CbmRun has changed regarding row status. No need to reload, because pointer points to element, not Dataset.

    'updates related JoinTables by going back through classes to the stage Tables; when control connected to qry table then changes won't be detected by control
    Private Sub simulation_DataSetNeedsUpdate(ByVal sender As Object, ByVal e As EventArgs) Handles _simulation.DataSetNeedsUpdate
        CurrentSimulation.UpdateDataSet()
    End Sub

    Private Sub standInitialization_DataSetNeedsUpdate(ByVal sender As Object, ByVal e As EventArgs) Handles _standInitialization.DataSetNeedsUpdate
        CurrentStandInitialization.UpdateDataSet()
    End Sub

    Private Sub cbmRun_DataSetNeedsUpdate(ByVal sender As Object, ByVal e As EventArgs) Handles _cbmRun.DataSetNeedsUpdate
        CurrentCbmRun.UpdateDataSet()
    End Sub

    ''' <summary>
    ''' Reload requests reload the detail control bound to that object, not the object itself.
    ''' </summary>
    Private Sub simulation_DataSetNeedsReload(ByVal sender As Object, ByVal e As EventArgs) Handles _simulation.DataSetNeedsReload
        SimulationControl1.LoadDataSet()
    End Sub

    Private Sub standInitialization_DataSetNeedsReload(ByVal sender As Object, ByVal e As EventArgs) Handles _standInitialization.DataSetNeedsReload
        StandInitializationControl1.LoadDataSet()
    End Sub

    Private Sub cbmRun_DataSetNeedsReload(ByVal sender As Object, ByVal e As EventArgs) Handles _cbmRun.DataSetNeedsReload
        CbmRunControl1.LoadDataSet()
    End Sub

    ''' <summary>
    ''' Reloads SimulationControl1 and, on failure, clears the simulation's data sets. The Finally
    ''' rebuilds the available list only when the form is visible and in queued-only mode, so calls
    ''' through LoadDataSets on a hidden form leave the lists alone.
    ''' </summary>
    Private Sub simulation_DataSetUpdated(ByVal sender As Object, ByVal e As EventArgs) Handles SimulationControl1.DataSetUpdated
        Try

            'load new data sets
            SimulationControl1.LoadDataSet()

        Catch ex As Exception
            'mark simulation invalid 
            showErrorMessage(ex)
            CurrentSimulation.ClearAllDataSets()
        Finally
            If Me.Visible And DisplayOnlyQueuedSimulations Then
                displayAllSimulationIds()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Copies the available entry at index into the chosen list without removing it from available;
    ''' callers do the removal. Index -1 is ignored and an id already chosen is not added twice.
    ''' With moveToNextIndex the next available row is selected, firing SelectedIndexChanged and
    ''' repositioning; at the last row the selection stays.
    ''' </summary>
    Private Sub addAvailableSimulationToChosenList(ByVal index As Integer, Optional ByVal moveToNextIndex As Boolean = True)
        Try

            Dim simulationId As Integer = 0
            Dim simulationName As String

            If index <> -1 Then

                simulationId = availableSimulationIds(index)
                simulationName = availableSimulationListBox.Items(index)

                If Not validRun(simulationId) Then Exit Sub

                ' Consistency check: always add.
                If Not chosenSimulationIds.Contains(simulationId) Then
                    chosenSimulationIds.Add(simulationId)
                    chosenSimulationListBox.Items.Add(simulationName)
                End If

                If moveToNextIndex Then
                    Dim simCount As Integer = availableSimulationListBox.Items.Count
                    If index < simCount - 1 Then
                        availableSimulationListBox.SelectedIndex = index + 1
                        simulationId = availableSimulationIds(availableSimulationListBox.SelectedIndex)
                    End If
                End If

            End If

        Catch ex As Exception
            showErrorMessage(ex)
        End Try
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles removeButton.Click
        Dim i As Integer
        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'move items selected to be removed from chosenSimulationListbox into availablSimulationsListbox
            For Each i In chosenSimulationListBox.SelectedIndices
                If i <> -1 Then
                    If Not availableSimulationIds.Contains(chosenSimulationIds(i)) Then
                        availableSimulationIds.Add(chosenSimulationIds(i))
                        availableSimulationListBox.Items.Add(chosenSimulationListBox.Items(i))
                    End If

                End If
            Next

            'remove selected items from chosenSimulationListBox
            For i = chosenSimulationListBox.SelectedIndices.Count - 1 To 0 Step -1
                Dim selectedIndex As Integer = chosenSimulationListBox.SelectedIndices(i)
                chosenSimulationListBox.Items.RemoveAt(selectedIndex)
                chosenSimulationIds.RemoveAt(selectedIndex)
            Next

            UpdateRunAndRemoveButtons()
        Catch ex As Exception
            showErrorMessage(ex)
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Selecting in one list clears the selection in the other; the chosen list's handler then sees
    ''' index -1 and returns. With nothing selected, Add is disabled and no positioning happens.
    ''' </summary>
    Private Sub availableSimulationIds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles availableSimulationListBox.SelectedIndexChanged

        Dim selectedIndex As Integer = availableSimulationListBox.SelectedIndex

        If selectedIndex = -1 Then
            addButton.Enabled = False
            Exit Sub
        Else
            addButton.Enabled = True
        End If

        chosenSimulationListBox.ClearSelected()

        SelectedSimulationId = availableSimulationIds(selectedIndex)
        PositionAllDataSets()

    End Sub

    ''' <summary>
    ''' Index -1, which clearing the selection produces, returns at once; otherwise the chosen id is
    ''' positioned and the Up/Down and Run/Remove buttons are recomputed for it.
    ''' </summary>
    Private Sub chosenSimulationIds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chosenSimulationListBox.SelectedIndexChanged

        Dim Index As Integer = chosenSimulationListBox.SelectedIndex

        If Index = -1 Then Exit Sub

        availableSimulationListBox.ClearSelected()

        SelectedSimulationId = chosenSimulationIds.Item(Index)
        PositionAllDataSets()

        UpdateUpDownButtons()
        UpdateRunAndRemoveButtons()
    End Sub

    ''' <summary>
    ''' When finishing, the running flag must be cleared before displayAllSimulationIds, which does
    ''' nothing while it is set.
    ''' </summary>
    Private Sub SetStateRunning(Optional ByVal inProgress As Boolean = True)

        'Clear available lists
        If inProgress Then
            _isRunningSimulations = True
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            EnableRunControls(False)
        Else
            _isRunningSimulations = False
            displayAllSimulationIds()
            UpdateRunAndRemoveButtons()
            EnableRunControls()
        End If
    End Sub

    ''' <summary>
    ''' Switches the two list boxes and the listed buttons together; ShowLogsButton,
    ''' resetChosenStatusButton and the checkbox are not touched, so the log window stays reachable
    ''' during a run.
    ''' </summary>
    Private Sub EnableRunControls(Optional ByVal enabled As Boolean = True)

        availableSimulationListBox.Enabled = enabled
        chosenSimulationListBox.Enabled = enabled

        addButton.Enabled = enabled
        removeButton.Enabled = enabled
        upButton.Enabled = enabled
        downButton.Enabled = enabled
        runButton.Enabled = enabled

        closeButton.Enabled = enabled
        reloadButton.Enabled = enabled
        resetStatusButton.Enabled = enabled

    End Sub

#End Region

#Region "Run Simulations"

    ''' <summary>
    ''' SimulationStarted is raised once before the run loop, SimulationCompleted after each
    ''' successful run and at the end of ResetStatus, and RefreshAllGUIs once when a run finishes.
    ''' </summary>
    Public Event SimulationCompleted()
    Public Event SimulationReset()
    Public Event SimulationStarted()
    Public Event RefreshAllGUIs()

    ''' <summary>
    ''' Positions each chosen id in order and stops at the first that is not ReadyToRun: with
    ''' interactive logging the user's Yes or No becomes the answer and later ids are not checked.
    ''' Without interactive logging no prompt appears and the loop goes on, ending in True. E.g.
    ''' chosen 4 and 9 with only 9 not ready: one prompt, for 9.
    ''' </summary>
    Private Function RerunPreviouslyCompletedSimulations() As Boolean
        Dim simulationId As Integer = 0
        For Each simulationId In chosenSimulationIds.ToArray()
            SelectedSimulationId = simulationId
            PositionAllDataSets()

            If Not ReadyToRun Then
                If Logger.Log.getInstance().IsInteractive Then
                    Dim msg As String = GetStringResource("RerunSimulationWarning")
                    Dim caption As String = GetStringResource("RerunSimulationCaption")
                    If MessageBox.Show(msg, caption, MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.Yes Then
                        Return True
                    Else
                        Return False
                    End If
                End If
            End If
        Next
        Return True
    End Function

    Private Sub RunButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles runButton.Click
        'Move the selected ids from the chosen list to the run list

        'Save original options
        Dim completedSimulationIds As New System.Collections.ArrayList
        Dim incompletedSimulationIds As New System.Collections.ArrayList
        ' Captured so the Finally can write back these two settings, replacing whatever the runs
        ' left in them.
        Dim origoInputDbFileName As String = Options.getInstance("", True).InputDbFileName
        Dim origoInputDbPath As String = Options.getInstance("", True).InputDbPath
        ' Each id is checked by this object before it is positioned or run.
        Dim simulationToCheck As QCLibrary.QC = New QCLibrary.QC

        ' A No answer returns before any state change, so the lists and controls are untouched.
        If Not RerunPreviouslyCompletedSimulations() Then
            Return
        End If

        Dim simulationId As Integer

        'always update data sets
        LoadDataSets()

        'Preset
        SetStateRunning(True)

        Try
            showLogger()

            'Event handler on start button
            RaiseEvent SimulationStarted()

            ' The loop walks a copy of chosenSimulationIds, because an id can be removed from the
            ' list inside it, and changing an ArrayList during For Each makes the enumerator throw.
            For Each simulationId In chosenSimulationIds.ToArray() 'ok not use the foreach loop, must have events.

                ' Ids failing the check are not run and go into neither result list, so they stay
                ' in the chosen list; a message names the failing simulation.
                If simulationToCheck.QCCheckCurrentSimulation(simulationId) Then

                    SelectedSimulationId = simulationId
                    PositionAllDataSets()

                    Dim runSuccessful As Boolean

                    ' Run populates the run history file

                    TraceState()
                    runSuccessful = False

                    Try
                        Dim runResult As String
                        runResult = RunCurrentSimulation()

                        ' Check result.
                        If Not runResult Is Nothing AndAlso System.IO.Path.GetFileName(runResult).Length <> Nothing Then
                            runSuccessful = True

                            Logger.Log.WriteLine(GetStringResource("Success") & " " & _
                                                    GetStringResource("SimulationName") & " Id: " & _
                                                    (SelectedSimulationId).ToString(), Logger.EnumModule.LogIcons.information)

                            'Add simulation Id into collection to be removed
                            completedSimulationIds.Add(simulationId)

                            'Event Handler after simulation thread completes
                            RaiseEvent SimulationCompleted()

                        Else
                            CurrentSimulation.SetInvalid(GetStringResource("Invalid") & " " & _
                                                            GetStringResource("SimulationName") & _
                                                            " Id: " & (SelectedSimulationId).ToString())
                        End If

                    Catch ioex As System.IO.IOException
                        ' An IOException leaves this inner block; its Finally still records the id
                        ' as incomplete, then the outer handler reports a fatal error and the
                        ' remaining ids are not run.
                        Throw ioex

                    Catch ex As Exception
                        'mark simulation invalid 
                        showErrorMessage(ex)
                        ' Any other exception marks only this simulation invalid, and the loop
                        ' moves to the next id.
                        CurrentSimulation.SetInvalid(ex.ToString)

                    Finally
                        ' Each attempted id that did not succeed is recorded here, whether its
                        ' result was rejected or it threw.
                        If runSuccessful = False Then incompletedSimulationIds.Add(simulationId)
                        ScheduleItem.CollectGarbage()
                    End Try
                Else
                    MsgBox(String.Format(GetStringResource("QCSimFailedCheck"), SimulationController.Table.FindBySimulationID(simulationId).Name))
                End If
            Next

        Catch ex As Data.DBConcurrencyException
            ShowConcurrencyException(ex)
        Catch ex As Exception
            showErrorMessage(New ApplicationException(getFatalSimulationExceptionMessage(ex), ex))
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            'Report results
            Dim stateDescription As String = GetStringResource("Success")
            ' Counts are reported before the lists are trimmed, so the chosen-list size in each
            ' message still includes the ids just run.
            reportResults(completedSimulationIds.Count, stateDescription)
            If incompletedSimulationIds.Count > 0 Then
                stateDescription = GetStringResource("Invalid")
                reportResults(incompletedSimulationIds.Count, stateDescription)
            End If

            ' Remove the successful completions from the chosen list.
            removeChosenSimulationIds(completedSimulationIds)
            'Remove the unsuccessful from the chosen list.
            removeChosenSimulationIds(incompletedSimulationIds)

            'update available and chosen listbox
            SetStateRunning(False)
            displayAllSimulationIds()
            UpdateRunAndRemoveButtons()

            'Restore the original options
            Options.getInstance("", True).InputDbFileName = origoInputDbFileName
            Options.getInstance("", True).InputDbPath = origoInputDbPath
            RaiseEvent RefreshAllGUIs()
            ScheduleItem.CollectGarbage()
        End Try
    End Sub

    ''' <summary>
    ''' Joins the localized prefix, the simulation label, the id selected when the failure happened
    ''' and the full exception text on a new line.
    ''' </summary>
    Private Function getFatalSimulationExceptionMessage(ByVal ex As Exception) As String
        Return GetStringResource("FatalError") & _
                            GetStringResource("SimulationName") & _
                            " Id: " & SelectedSimulationId.ToString & _
                            ControlChars.NewLine & ex.ToString
    End Function

    Private Sub ShowConcurrencyException(ByVal e As Data.DBConcurrencyException)
        ' Give fully descriptive message for this exception type.
        Dim concurrencyErrMsg As String = getFatalSimulationExceptionMessage(e) & ". " & GetStringResource("DatabaseConcurrencyWarning")
        showErrorMessage(New ApplicationException(concurrencyErrMsg, e))
    End Sub

    ''' <summary>
    ''' Shows a summary only with interactive logging, so non-interactive runs get no dialog; the
    ''' format receives the state text, the run count and the current chosen-list size, in that
    ''' order.
    ''' </summary>
    Private Sub reportResults(ByVal numberOfRuns As Integer, ByVal stateDescription As String)
        'find out if the user is not running a service
        If Logger.Log.getInstance().IsInteractive Then
            'Display results
            Dim message As String = String.Format(GetStringResource("SimulationStageResults"), stateDescription, numberOfRuns, chosenSimulationIds.Count)
            MessageBox.Show(message)
        End If
    End Sub

    Private Sub removeChosenSimulationIds(ByVal idsToRemove As System.Collections.ArrayList)
        Dim simulationId As Integer = 0
        For Each simulationId In idsToRemove
            removeChosenSimulationId(simulationId)
        Next
    End Sub

    ''' <summary>
    ''' Negative ids are ignored. The removal index is found again from the list box text at
    ''' position i, which contains the id, so it matches i while entry texts differ.
    ''' </summary>
    Private Sub removeChosenSimulationId(ByVal idToRemove As Integer)
        If idToRemove < 0 Then Exit Sub
        Dim i As Integer = chosenSimulationIds.IndexOf(idToRemove)
        If i >= 0 And i < chosenSimulationIds.Count Then
            Dim simName As String = chosenSimulationListBox.Items(i)
            Dim simIndex As Integer = chosenSimulationListBox.Items.IndexOf(simName)
            chosenSimulationIds.RemoveAt(simIndex)
            chosenSimulationListBox.Items.RemoveAt(simIndex)
        End If
    End Sub

    ''' <summary>
    ''' The id arrives as text and goes through CInt, so a non-numeric string throws; an id not in
    ''' the list changes nothing.
    ''' </summary>
    Private Sub removeAvaliableSimulationId(ByVal idToRemove As String)

        Dim i As Integer = availableSimulationIds.IndexOf(CInt(idToRemove))

        If i >= 0 Then
            availableSimulationIds.RemoveAt(i)
            availableSimulationListBox.Items.RemoveAt(i)
        End If
    End Sub

    ''' <summary>
    ''' Points the simulation and its two stages at the rows for SelectedSimulationId. The
    ''' simulation must be positioned first, because the stand initialization and CbmRun lookups
    ''' read ids from CurrentSimulation. With an empty simulation table it returns before touching
    ''' any control.
    ''' </summary>
    Public Sub PositionAllDataSets()
        Try
            'Make sure the _SimulationSchedule is populated even if error on form running
            If _simulation Is Nothing Then
                PrepareDataSets()
            End If

            If Not SimulationRowsExist Then Exit Sub

            CurrentSimulation.RowId = LoadSimulationDetails()

            'Set SimulationConrolId to SchedulerId to disable Add, delete, (changing stages not queued) on other controls
            If CurrentSimulation.Id <> SimulationControl1.SchedulerId Then
                SimulationControl1.SchedulerId = CurrentSimulation.Id
            End If

            _standInitialization.RowId = LoadStandInitializationDetails()
            _cbmRun.RowId = LoadCbmRunDetails()
        Catch ex As ApplicationException
            ' An ApplicationException marks the simulation invalid, takes its id out of both lists
            ' and rebuilds the available list; other exceptions are only logged and leave the
            ' lists as they were.
            showErrorMessage(ex)
            'setval invalide simulation
            CurrentSimulation.SetInvalid(ex.ToString)
            removeAvaliableSimulationId(_simulation.Id.ToString)
            removeChosenSimulationId(_simulation.Id)
            displayAllSimulationIds()
        Catch ex2 As Exception
            showErrorMessage(ex2)
        End Try

    End Sub

    Private Property QueuedSimulationRowsExist() As Boolean
        Get
            Return _queuedSimulationRowsExist
        End Get
        Set(ByVal Value As Boolean)
            _queuedSimulationRowsExist = Value
        End Set
    End Property

    Private ReadOnly Property SimulationRowsExist() As Boolean
        Get
            ' Same test as NoSimulationRowsExist, inverted, on the table displayAllSimulationIds
            ' lists.
            If SimulationJoinController.Table.Rows.Count = 0 Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Hands the selected id to SimulationControl1 and returns the row position SetPosition
    ''' reports, which PositionAllDataSets stores as the simulation's RowId.
    ''' </summary>
    Public Function LoadSimulationDetails() As Integer
        SimulationControl1.SchedulerId = SelectedSimulationId
        Return SimulationControl1.SetPosition()
    End Function

    Public Function LoadStandInitializationDetails() As Integer
        ' Uses the stand initialization id and input simulation id from the already positioned
        ' simulation, reloads the control with them set, then returns its row position.
        StandInitializationControl1.SchedulerId = CurrentSimulation.StandInitializationId
        CurrentStandInitialization.InputSimulationId = CurrentSimulation.InputSimulationId
        StandInitializationControl1.LoadDataSet()
        Return StandInitializationControl1.SetPosition()
    End Function

    Public Function LoadCbmRunDetails() As Integer
        ' Same steps as the stand initialization lookup, using the simulation's CbmRun id.
        CbmRunControl1.SchedulerId = CurrentSimulation.CbmRunId
        CurrentCbmRun.InputSimulationId = CurrentSimulation.InputSimulationId
        CbmRunControl1.LoadDataSet()
        Return CbmRunControl1.SetPosition()
    End Function


    ''' <summary>
    ''' Set only by SetStateRunning; while True, displayAllSimulationIds leaves the lists untouched.
    ''' </summary>
    Private _isRunningSimulations As Boolean
    ''' <summary>
    ''' Set only during ReloadButton_Click; while True, SetNoRowsExist neither disables Add nor
    ''' shows its message.
    ''' </summary>
    Private _isLoading As Boolean = False

    Public Sub TraceState()
    End Sub

    ' set up run options:

    Public Function RunCurrentSimulation() As String
        ' Sets the status text, client id and working directory on the current simulation, runs it
        ' by its own Id and returns the path Run gives back; RunButton_Click treats Nothing or a
        ' path without a file name as failure.
        Dim runFullPath As String = Nothing

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Startup state.
        CurrentSimulation.FormatClientStatus(GetStringResource("Processing"), "")
        CurrentSimulation.TraceState()

        CurrentSimulation.CurrentClientId = ClientId

        ' Workingdirectory and run id must correlate.
        CurrentSimulation.WorkingDirectory = WorkingDirectory

        runFullPath = CurrentSimulation.Run(CurrentSimulation.Id)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        Return runFullPath
    End Function

#End Region

#Region "Initialization"
    ''' <summary>
    ''' Sets each caption from string resources by key.
    ''' </summary>
    Private Sub InitializeControlNames()
        simulationTab.Text = GetStringResource("SimulationDetails")
        standInitTab.Text = GetStringResource("StandInitializationDetails")
        cbmRunTab.Text = GetStringResource("CBMRunDetails")
        closeButton.Text = GetStringResource("Close")
        lblChosenSimulations.Text = GetStringResource("SimulationsToProcess")
        runButton.Text = GetStringResource("Run")
        lblAvailableSimulations.Text = GetStringResource("AvailableSimulations")
        addButton.Text = GetStringResource("Add")
        removeButton.Text = GetStringResource("Remove")
        reloadButton.Text = GetStringResource("Reload")
        resetStatusButton.Text = GetStringResource("ResetStatus")
        resetChosenStatusButton.Text = GetStringResource("ResetChosenStatus")
        ShowLogsButton.Text = GetStringResource("ShowLogs")
        Me.Text = GetStringResource("SimulationScheduler")
    End Sub


    Public Delegate Sub ReloadCallback()
    ''' <summary>
    ''' Reload passes this delegate to Invoke so ReloadSafe runs on the thread that owns the form's
    ''' controls.
    ''' </summary>
    Public ReloadCallbackInstance As ReloadCallback = AddressOf ReloadSafe

    'Use invoke to make call to Reload based on whether or not in same thread.
    Public Sub ReloadSafe()
        'Remove the selected ids from the run list and add to run list
        chosenSimulationIds.Clear()
        ' Both chosen collections are emptied together, so a reload starts with no queued order.
        chosenSimulationListBox.Items.Clear()

        'Load the data
        ArchiveIndexDataset.Utilities.WrapDelegateInTransaction(AddressOf PrepareDataSets, False)

        ' With an empty simulation table it stops here, leaving the chosen list empty and the form
        ' hidden or shown as it was.
        If Not SimulationRowsExist Then Exit Sub

        'Set up list box display
        LoadDataSets()
        displayAllSimulationIds()
        SelectFirstSimulation()

        ' Makes the form visible and brings it forward once the lists are rebuilt.
        Me.Visible = True
        Activate()

    End Sub

    Public Sub Reload()


        ' A call from another thread is marshalled with Invoke, which waits for ReloadSafe to
        ' finish; same-thread calls go straight through.
        If chosenSimulationListBox.InvokeRequired Then
            Me.Invoke(ReloadCallbackInstance)
        Else
            ReloadSafe()
        End If
    End Sub

    Private Sub LoadDataSets()
        ' Calls the three reload handlers directly with no event arguments; the simulation one can
        ' also rebuild the available list.
        simulation_DataSetUpdated(Me, Nothing)
        standInitialization_DataSetNeedsReload(Me, Nothing)
        cbmRun_DataSetNeedsReload(Me, Nothing)

    End Sub

    Private Sub ReloadButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles reloadButton.Click
        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Stays True for the whole reload and is cleared in Finally even if Reload throws.
            _isLoading = True

            'Remove all tyhe data set
            Reload()

        Catch ex As Exception
            showErrorMessage(ex)

        Finally
            _isLoading = False
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End Try

    End Sub


    ''' <summary>
    ''' Selects the first available row if there is one; when both lists are empty it falls back to
    ''' SetNoRowsExist, and with only chosen rows it changes nothing.
    ''' </summary>
    Public Sub SelectFirstSimulation()

        If SimulationIds.Count > 0 Then
            SelectedSimulationId = SimulationIds(0)
            availableSimulationListBox.SelectedIndex = 0
            UpdateRunAndRemoveButtons()
        ElseIf chosenSimulationIds.Count = 0 Then
            SetNoRowsExist()
        End If

    End Sub

    ''' <summary>
    ''' Status is reset in the archive first, then each simulation is positioned and its run status
    ''' reset. Exceptions here are written to Trace and then passed on to the caller.
    ''' </summary>
    Public Sub ResetStatus(ByVal simulationList As System.Collections.ArrayList)

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ArchiveIndexDataset.Utilities.ResetSimulationStatus(simulationList)

            Dim simulationId As Integer = 0
            For Each simulationId In simulationList
                ' Each id is positioned before ResetRunStatus so that call acts on the row for
                ' that id.
                SelectedSimulationId = simulationId
                PositionAllDataSets()

                CurrentSimulation.ResetRunStatus(True)

            Next


            'UpdateAllDataSets to convertAllDateTime to null because of bug in .NET
            ArchiveIndexDataset.Utilities.WrapDelegateInTransaction(AddressOf ConvertZeroDateTimesToNull, True)

            RaiseEvent SimulationCompleted()

        Catch ex As Exception
            Trace.WriteLine(ex.ToString)
            Throw
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' One conversion call per stage table: simulation, stand initialization and CbmRun.
    ''' </summary>
    Private Sub ConvertZeroDateTimesToNull()
        ArchiveIndexDataset.Utilities.ConvertZeroDateTimesToNull(ArchiveIndexDataset.SimulationController.Table)
        ArchiveIndexDataset.Utilities.ConvertZeroDateTimesToNull(ArchiveIndexDataset.StandInitController.Table)
        ArchiveIndexDataset.Utilities.ConvertZeroDateTimesToNull(ArchiveIndexDataset.CbmRunController.Table)
    End Sub

    Private Sub ResetStatusButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles resetStatusButton.Click
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try

            ' An empty simulation table triggers a reload first, through the Reload button's
            ' handler.
            If NoSimulationRowsExist Then
                ReloadButton_Click(Me, Nothing)
            End If

            ' When no row in any of the three join tables is off status 2 there is nothing to
            ' reset; the property logs the reason itself.
            If Not UnqueuedSimulationStagesExist Then
                Exit Sub
            End If

            'Remove all the chose simulation Ids and list box
            chosenSimulationIds.Clear()
            chosenSimulationListBox.Items.Clear()

            ' With the chosen list empty and every row shown, availableSimulationIds holds every
            ' simulation row, and that list is what ResetStatus then resets.
            DisplayOnlyQueuedSimulations = False
            displayAllSimulationIds()

            ResetStatus(availableSimulationIds)

            ' Reached only when ResetStatus returns normally; if it throws, the display stays in
            ' show-all mode.
            DisplayOnlyQueuedSimulations = True

        Catch ex As Data.DBConcurrencyException
            ShowConcurrencyException(ex)
        Catch ex As Exception
            showErrorMessage(ex)
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private ReadOnly Property NoSimulationRowsExist() As Boolean
        Get
            Return (ArchiveIndexDataset.SimulationJoinController.Table.Rows.Count = 0)
        End Get
    End Property

    Private Function GetUnqueuedSimulations() As ArchiveIndexDataset.SimulationJoinData.qrySimulationJoinRow()
        ' Builds a DataTable.Select filter of the form column <> 2, e.g. Status <> 2 for a column
        ' named Status, and casts the matching rows to the typed row array.
        Dim filterExpression As String = String.Format("{0:G} <> {1:G}", ArchiveIndexDataset.SimulationJoinController.StatusColumnName, 2)
        Dim unqueuedSimulationRows As ArchiveIndexDataset.SimulationJoinData.qrySimulationJoinRow() = CType(ArchiveIndexDataset.SimulationJoinController.Table.Select(filterExpression), ArchiveIndexDataset.SimulationJoinData.qrySimulationJoinRow())
        Return unqueuedSimulationRows
    End Function

    Private Function GetUnqueuedStandInits() As ArchiveIndexDataset.StandInitJoinData.qryStandInitializationJoinRow()
        ' Same filter against the stand initialization join table.
        Dim filterExpression As String = String.Format("{0:G} <> {1:G}", ArchiveIndexDataset.StandInitJoinController.StatusColumnName, 2)
        Dim unqueuedStandInitRows As ArchiveIndexDataset.StandInitJoinData.qryStandInitializationJoinRow() = CType(ArchiveIndexDataset.StandInitJoinController.Table.Select(filterExpression), ArchiveIndexDataset.StandInitJoinData.qryStandInitializationJoinRow())
        Return unqueuedStandInitRows
    End Function

    Private Function GetUnqueuedCbmRuns() As ArchiveIndexDataset.CbmRunJoinData.qryCBMRunJoinRow()
        ' Same filter against the CbmRun join table.
        Dim filterExpression As String = String.Format("{0:G} <> {1:G}", ArchiveIndexDataset.CbmRunJoinController.StatusColumnName, 2)
        Dim unqueuedCbmRunRows As ArchiveIndexDataset.CbmRunJoinData.qryCBMRunJoinRow() = CType(ArchiveIndexDataset.CbmRunJoinController.Table.Select(filterExpression), ArchiveIndexDataset.CbmRunJoinData.qryCBMRunJoinRow())
        Return unqueuedCbmRunRows
    End Function

    Private ReadOnly Property UnqueuedCbmRunsExist() As Boolean
        Get
            If GetUnqueuedCbmRuns.Length > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property
    Private ReadOnly Property UnqueuedStandInitsExist() As Boolean
        Get
            If GetUnqueuedStandInits.Length > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    Private ReadOnly Property UnqueuedSimulationsExist() As Boolean
        Get
            If GetUnqueuedSimulations.Length > 0 Then
                Return True
            End If
            Return False
        End Get
    End Property

    Private Sub ShowLogsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowLogsButton.Click
        showLogger()
    End Sub

    Private ReadOnly Property UnqueuedSimulationStagesExist() As Boolean
        Get
            ' Or evaluates all three lookups. When none finds rows, the getter writes an
            ' information message and opens the log window before returning False, so each such
            ' read has that side effect.
            If UnqueuedSimulationsExist Or UnqueuedCbmRunsExist Or UnqueuedStandInitsExist Then
                Return True
            End If

            Logger.Log.WriteLine(GetStringResource("frmRSnoUnqueuedSimStagesExist"), Logger.EnumModule.LogIcons.information)
            showLogger()

            Return False
        End Get
    End Property

    Private Sub resetChosenStatus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles resetChosenStatusButton.Click
        'Save original options
        Dim origoInputDbFileName As String = Options.getInstance("", True).InputDbFileName
        Dim origoInputDbPath As String = Options.getInstance("", True).InputDbPath
        Dim availableSimulationListBoxIndex As Integer

        Try
            Dim simulationId As Integer
            'Array of items to be processed
            Dim itemsToResetList As New System.Collections.ArrayList

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'Add listbox selected items into array
            'loop through collection
            For Each availableSimulationListBoxIndex In availableSimulationListBox.SelectedIndices
                simulationId = 0
                If availableSimulationListBoxIndex <> -1 Then
                    simulationId = availableSimulationIds(availableSimulationListBoxIndex)
                    itemsToResetList.Add(simulationId)
                End If
            Next

            ResetStatus(itemsToResetList)

            ' Reloads through the Reload button handler, so _isLoading holds back the no-rows
            ' feedback while the lists are rebuilt from the reset data.
            ReloadButton_Click(Me, Nothing)
        Catch ex As Exception
            showErrorMessage(ex)
        Finally
            'Restore the original options
            Options.getInstance("", True).InputDbFileName = origoInputDbFileName
            Options.getInstance("", True).InputDbPath = origoInputDbPath

        End Try


    End Sub

    Private Sub showInvalidCheckbox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles displayUnqueuedSimulationsCheckbox.CheckedChanged
        ' Checked means show every row, so the queued-only flag is its inverse; the simulation
        ' control reloads before the list is rebuilt and the buttons recomputed.
        DisplayOnlyQueuedSimulations = (Not (displayUnqueuedSimulationsCheckbox.Checked))
        simulation_DataSetNeedsReload(Me, Nothing)
        displayAllSimulationIds()
        UpdateRunAndRemoveButtons()
    End Sub

    Private Function SimulationAlreadyChosen(ByVal id As Integer) As Boolean
        If chosenSimulationIds.IndexOf(id) <> -1 Then
            Return True
        Else
            Return False
        End If

    End Function

#End Region


    Private Sub frmRunScheduler_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
