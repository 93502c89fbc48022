' Loads the text output files of one CBM run into a run results database (RRDB) and keeps the
' run's archive index fields in step with it. ShowGUI wires the form's events to
' OnOutputDirValidateRequested, OnDatabaseValidateRequested and doLoad, while Load calls those
' three directly, in that order, without showing the form. Output-directory validation reads
' report.fil, the SPU lists and the file-name table; database validation checks the chosen RRDB
' path; doLoad seeds or backs up the RRDB and translates the files on a background call. Each
' undoable step ORs a bit into _rollbackState for RollBack, and ReInitialize clears the per-run
' fields afterwards.
Imports PostProcessorVisualization
Imports Exceptions
Imports Logger

<Welvevik.VB.Comments.VBXmlComment( _
  "The controller and processor (data model) for frmGUI.", _
  "This class could be split into two classes, each performing one of the above two functions, " & _
  "and the data model being an instance variable of the form." _
  )> _
Public Class Loader
    Implements IDisposable

    ''' <summary>
    ''' Created by ShowGUI, or by Load with the two paths and never shown. Several handlers test its
    ''' Visible property to throw an exception instead of showing a message box, so a headless load
    ''' fails back to its caller.
    ''' </summary>
    Private _loaderGui As frmLoader
    Private _strConnArchInd As String
    ''' <summary>
    ''' Shared ArchiveIndexDB instance; its string indexer reads and writes fields such as RunID,
    ''' InputDBNameAndPath, RulesVersionID, AllSPUsProcessed, RunResultsNameAndPath and
    ''' InputSimulationID.
    ''' </summary>
    Private _archInd As ArchiveIndexDB
    Private _strConnRules As String
    Private _ruleVersionID As Integer
    ''' <summary>
    ''' Input database opened by doLoad from _inputDBNameAndPath, which output-directory validation
    ''' reads from the archive index; it supplies the tables copied into a new RRDB.
    ''' </summary>
    Private _inpDB As PreProcessorDB
    ''' <summary>
    ''' Set by doLoad when no file exists at the RRDB path. True means the template is copied and
    ''' seeded; False means the existing file is backed up first and then appended to.
    ''' </summary>
    Private _newRunResultsDB As Boolean
    ''' <summary>
    ''' True when the count of SPUs processed this time differs from the count of all SPUs for the
    ''' run. It decides whether SPUs go into the archive index and whether RollBack re-inserts them.
    ''' </summary>
    Private _isPartialRun As Boolean
    ''' <summary>
    ''' Set only when the user answers Yes that a recorded RRDB that cannot be found belongs to a
    ''' partial run processed elsewhere.
    ''' </summary>
    Private _separateRunResultsDB As Boolean
    Private _runResultsNameAndPathCommitted As Boolean 'This is to track whether the Run Result Name and Path textbox is committed.
    ''' <summary>
    ''' True when output-directory validation took the RRDB path from the archive index;
    ''' OnDatabaseValidateRequested then only stores that path and skips every check on it.
    ''' </summary>
    Private _rrDBPathSetProgrammatically As Boolean
    ''' <summary>
    ''' Created for each load in doLoad; it raises the file and record progress events and is told
    ''' to stop through StopRequested when the user cancels.
    ''' </summary>
    Private _transMan As TranslatorManager
    ''' <summary>
    ''' RRDB being filled, opened in doLoad or in RollBack when processed switches must be cleared;
    ''' it raises the table and row update events that drive the progress bar.
    ''' </summary>
    Private _poDB As DestDB
    ''' <summary>
    ''' Shared, so every Loader sees one value, also through the State property. The cancel handler
    ''' sets CancelRequested while doLoad is polling, and doLoad reads it after translation ends to
    ''' choose rollback over saving.
    ''' </summary>
    Private Shared _state As LoaderState
    ''' <summary>
    ''' _tempBackup holds the path of the copy of an existing RRDB made before appending. RollBack
    ''' restores from it, and both RollBack and Initialize delete the file and clear the path.
    ''' </summary>
    Private _cbmOutputDirectory, _inputDBNameAndPath, _runResultsNameAndPath, _tempBackup As String
    ''' <summary>
    ''' Archive-index simulation ID, taken from the simID argument during output-directory
    ''' validation and written into the archive index as RunID; the input run number is looked up
    ''' separately from it.
    ''' </summary>
    Private _runID As Long
    ''' <summary>
    ''' Every SPU of the run as read from the input database; when AllSPUsProcessed is set it also
    ''' serves as the already-processed list.
    ''' </summary>
    Private _allSPUs As ArrayList
    ''' <summary>
    ''' SPUs this load covers; created empty at the start of output-directory validation, compared
    ''' by count with _allSPUs, used to expand per-SPU file patterns and written as processed
    ''' switches.
    ''' </summary>
    Private _spusProcessedThisTime As ArrayList
    ''' <summary>
    ''' SPUs an earlier partial load already covered; any overlap with this time's list stops
    ''' validation.
    ''' </summary>
    Private _spusAlreadyProcessed As ArrayList
    ''' <summary>
    ''' Key is an actual file name in the output directory, value is the rule pattern it came from
    ''' (the name itself for single files); TranslatorManager receives the table.
    ''' </summary>
    Private _fileNamesFilePatterns As Hashtable
    ''' <summary>
    ''' Bits are combined with Or as each undoable step finishes. Zero means nothing to undo, and
    ''' both a successful load and a successful RollBack set it back to zero.
    ''' </summary>
    Private _rollbackState As RollbackStateValue 'Keeps track of the state of post processing in case of errors and rollback.
    ''' <summary>
    ''' Delegate for TranslatorManager.doTranslation and, below it, the handle of its asynchronous
    ''' call, which doLoad polls for IsCompleted and passes to EndInvoke.
    ''' </summary>
    Private _delTrans As TranslationDelegate
    Private _ar As IAsyncResult
    Private _disposed As Boolean
    ''' <summary>
    ''' Name of the CBM report file that is read first from the chosen output directory.
    ''' </summary>
    Private Const _kReportFileName As String = "report.fil"

    <Welvevik.VB.Comments.VBXmlComment( _
      "Fired by OnOutputDirValidateRequested method. ", _
      "This event indicates to frmLoader that it is done, what the runResultDBNameAndPath is, and whether the " & _
      "txtOutputDir_Validating event should be cancelled in frmLoader.  " & _
      "<br /><br />This event could be removed if OnOutputDirValidateRequested was called as a regular method, " & _
      "and the runResultDBNameAndPath value was returned to frmLoader as a property of Loader." _
      )> _
    Public Event CBMOutputDirectoryValidated As CBMOutputDirectoryValidatedEventHandler
    <Welvevik.VB.Comments.VBXmlComment( _
      "Fired by OnDatabaseValidateRequested method. ", _
      "This event indicates to frmLoader that it is done, and whether the " & _
      "txtDatabase_Validating event should be cancelled in frmLoader.  " & _
      "<br /><br />This event could be removed if OnDatabaseValidateRequested was called as a regular method." _
      )> _
    Public Event RrDatabaseValidated As RrDatabaseValidatedEventHandler

    ''' <summary>
    ''' Called after a load completes or is cancelled, and after some validation errors. State is
    ''' set to CleaningUp before Initialize because Initialize clears the paths, flags, SPU lists
    ''' and file table only in that state; the form and rollback flags are reset next, and the state
    ''' returns to ReadyForNewRun.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlComment( _
        "Initializes the Loader class and its GUI after each run or partial run, so it can process another.", _
        "" _
        )> _
    Public Sub ReInitialize()
        _state = LoaderState.CleaningUp
        Me.Initialize()
        _loaderGui.PrepareForNewRun()
        _rollbackState = RollbackStateValue.ReadyForNewRun
        _state = LoaderState.ReadyForNewRun
    End Sub

    ''' <summary>
    ''' Builds the connection strings, reads the rules version, attaches the archive index instance
    ''' and deletes any leftover temporary RRDB backup. Only in the CleaningUp state does it also
    ''' clear every per-run field; the constructors call it in the Initializing state, so that last
    ''' step is skipped there.
    ''' </summary>
    Protected Sub Initialize()
        _runID = 0

        _runResultsNameAndPathCommitted = False
        _strConnArchInd = IO.Path.Combine(PostOptions.ConnectionStringWithoutPath, PostOptions.ArchiveIndexNameAndPath)
        _strConnRules = IO.Path.Combine(PostOptions.ConnectionStringWithoutPath, PostOptions.ConversionRulesDBNameAndPath)
        _ruleVersionID = PostOptions.CbmOutputFileConversionRulesVersion
        Try
            ' The archive index is one shared instance: it is reused if it exists, otherwise
            ' created from the connection prefix joined directly to the file path.
            If ArchiveIndexDB.HasInstance Then
                _archInd = ArchiveIndexDB.GetInstance()
            Else
                _archInd = ArchiveIndexDB.GetInstance(PostOptions.ConnectionStringWithoutPath & PostOptions.ArchiveIndexNameAndPath)
            End If
        Catch ex As PostProcessorException
            ' A PostProcessorException keeps the ExceptionState its thrower set, while any other
            ' exception first sets WarnTheUser. Both leave as a LoaderException holding the base
            ' exception.
            Throw New LoaderException(ex.Message, ex.GetBaseException)
        Catch ex As Exception
            ExceptionState.State = ExceptionState.ExceptionStateValues.WarnTheUser
            Throw New LoaderException(ex.Message, ex.GetBaseException)
        End Try
        ' A failed delete is only reported; the Finally clears the path either way, so the same
        ' file is not tried again on the next call.
        If _tempBackup IsNot Nothing AndAlso _tempBackup <> String.Empty Then 'Remove any temp backup of RRDB file that may have been created.
            Try
                IO.File.Delete(_tempBackup)
            Catch ex As Exception
                Log.getInstance().showMessage(String.Format([Global].StringUtilities.GetStringResource("UnableToDeleteTempBackup"), _tempBackup, ControlChars.NewLine & ControlChars.NewLine))
            Finally
                _tempBackup = String.Empty
            End Try
        End If
        ' Only ReInitialize enters in this state; a constructor enters in Initializing and skips
        ' the reset.
        If _state = LoaderState.CleaningUp Then
            _cbmOutputDirectory = String.Empty
            _inputDBNameAndPath = String.Empty
            _runResultsNameAndPath = String.Empty
            _rrDBPathSetProgrammatically = False
            _runResultsNameAndPathCommitted = False
            _newRunResultsDB = False
            _isPartialRun = False
            _separateRunResultsDB = False
            _runResultsNameAndPathCommitted = False
            _rrDBPathSetProgrammatically = False
            _runID = 0
            _allSPUs = Nothing
            _spusProcessedThisTime = Nothing
            _spusAlreadyProcessed = Nothing
            _fileNamesFilePatterns = Nothing
        End If

    End Sub


    ''' <summary>
    ''' Builds a Loader for a first run. Initialize runs in the Initializing state, so its per-run
    ''' reset is skipped, and the form is not created until ShowGUI or Load.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlComment( _
        "Default Constructor.", _
        "Initializes the Loader for first run; does not initialize GUI as it is not open yet.  If controller is separated " & _
        "from the processor (see class description for recommendations), the private method ReInitialize may become unnecessary." _
        )> _
    Public Sub New()
        _state = LoaderState.Initializing
        Initialize()

        _state = LoaderState.ReadyForNewRun

        _rollbackState = RollbackStateValue.ReadyForNewRun

    End Sub

    ''' <summary>
    ''' Sets the current thread's culture and primes the shared options with projFile before
    ''' Initialize runs; the rest matches the parameterless constructor.
    ''' </summary>
    Public Sub New(ByVal projFile As String)
        'this was added to enforce CA culture fix for ticket # 861
        System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-CA")
        [Global].Options.getInstance(projFile, True) ' call options as a singleton class

        _state = LoaderState.Initializing

        Initialize()

        _state = LoaderState.ReadyForNewRun

        _rollbackState = RollbackStateValue.ReadyForNewRun

    End Sub

    ''' <summary>
    ''' Disposes the members, then tells the garbage collector that no finalization is needed.
    ''' </summary>
    Public Sub Dispose() Implements System.IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Disposes the form, archive index, input DB, translator manager and RRDB when called with
    ''' True. _disposed is set on every call, so a second call releases nothing more.
    ''' </summary>
    Public Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me._disposed Then
            If disposing Then
                ' Release the managed resources you added in
                ' this derived class here.
                If Not _loaderGui Is Nothing Then _loaderGui.Dispose()
                If Not _archInd Is Nothing Then _archInd.Dispose()
                If Not _inpDB Is Nothing Then _inpDB.Dispose()
                If Not _transMan Is Nothing Then _transMan.Dispose()
                If Not _poDB Is Nothing Then _poDB.Dispose()
            End If
        End If

        Me._disposed = True
    End Sub

    ''' <summary>
    ''' Shared accessor for _state; setting it from anywhere affects every Loader, including the
    ''' CancelRequested test in doLoad.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlComment( _
        "Keeps track of state of the Loader.", _
        "****Fill in*****" _
        )> _
    Public Shared Property State() As LoaderState
        Get
            Return _state
        End Get
        Set(ByVal Value As LoaderState)
            _state = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the archive index instance attached in Initialize and fetched again during
    ''' output-directory validation.
    ''' </summary>
    Public ReadOnly Property ArchiveIndexDB() As ArchiveIndexDB
        Get
            Return _archInd
        End Get
    End Property

    ''' <summary>
    ''' The form is created and wired on the first call only, so repeated calls reuse it and add no
    ''' duplicate handlers. A Nothing parent shows it modally; otherwise it opens as an MDI child.
    ''' </summary>
    <Welvevik.VB.Comments.VBXC_Param( _
          "parent", "A form object that will be the GUI's parent MDI form." _
        )> _
    <Welvevik.VB.Comments.VBXmlComment( _
        "Show the loader form. This function is used when user's interaction (locating the cbmOutputfiles and rrdb) is required", _
        "To show this form in its own context (ie, not inside an MDI form) if you set the parent argument to Nothing." _
        )> _
    Public Sub ShowGUI(ByRef parent As Form)
        If _loaderGui Is Nothing Then ' do not show once again when it is already there
            _loaderGui = New frmLoader
            _loaderGui.MdiParent = parent

            ' The form receives this Loader first. The three handlers are how the form's
            ' validation and load requests reach this class.
            _loaderGui.setProcessor(Me)
            AddHandler _loaderGui.OutputDirectoryValidating, AddressOf Me.OnOutputDirValidateRequested
            AddHandler _loaderGui.RrDatabaseValidateRequested, AddressOf Me.OnDatabaseValidateRequested
            AddHandler _loaderGui.LoadRequested, AddressOf Me.doLoad
        End If

        ' ShowDialog blocks this call until the form closes, while Show returns at once and leaves
        ' the form inside its parent.
        If _loaderGui.MdiParent Is Nothing Then
            _loaderGui.ShowDialog()
        Else
            _loaderGui.Show()
        End If
    End Sub

    ''' <summary>
    ''' Runs a load without user interaction on the form: the form is built but never shown, and the
    ''' two validators and doLoad are called directly in the order the form would use.
    ''' </summary>
    <Welvevik.VB.Comments.VBXC_Param( _
          "cbmOutputDir", "The directory in which the output files from CBM reside. Loader will translate these files into rrdb-tables" _
        )> _
    <Welvevik.VB.Comments.VBXC_Param( _
                      "rrdbPathAndName", "Full path and name to rrdb to which data will be loaded" _
                    )> _
    <Welvevik.VB.Comments.VBXmlComment( _
        "No Feedback Loader. In here the function only loads and user doesn't know what da ??? is going on" _
        )> _
    Public Sub Load(ByVal cbmOutputDir As String, ByVal rrdbPathAndName As String, ByVal simID As Integer)

        ' Trims spaces and every trailing backslash, so "C:\out\ " becomes "C:\out". Later code
        ' builds paths both with Path.Combine and by appending "\", which would otherwise double
        ' the separator.
        Me._cbmOutputDirectory = cbmOutputDir.Trim().TrimEnd("\"c)
        _runResultsNameAndPath = rrdbPathAndName.Trim

        _loaderGui = New frmLoader(_cbmOutputDirectory, _runResultsNameAndPath)
        ' Order matters. Output-directory validation sets _runID, the input DB path, the SPU lists
        ' and the file table that doLoad uses, and it may set the RRDB path that database
        ' validation then leaves unchecked.
        OnOutputDirValidateRequested(_cbmOutputDirectory, simID)
        OnDatabaseValidateRequested(_runResultsNameAndPath)
        doLoad()
    End Sub

    ''' <summary>
    ''' Runs the load itself: it prepares the RRDB, seeds a new one, marks the SPUs, translates the
    ''' files on a background call and then saves or rolls back. Each undoable step adds its flag
    ''' right after it succeeds, so a failure undoes only what was done.
    ''' </summary>
    Private Sub doLoad()
        Try
            _state = LoaderState.PreparingToTranslate
            ' A missing file means a new RRDB. A file deleted by OnDatabaseValidateRequested after
            ' the user agreed to overwrite it also lands here as new.
            _newRunResultsDB = Not IO.File.Exists(_runResultsNameAndPath)
            If _newRunResultsDB Then
                ' The template is copied to the target, and the flag lets RollBack delete the
                ' copy.
                IO.File.Copy(PostOptions.TemplateDBNameAndPath, _runResultsNameAndPath)
                _rollbackState = _rollbackState Or RollbackStateValue.NewRrdbCreated
            Else
                ' The existing RRDB is copied to a free backup name beside it before anything is
                ' appended, so RollBack can restore the earlier content.
                _tempBackup = GetTempBackupName(_runResultsNameAndPath)
                IO.File.Copy(_runResultsNameAndPath, _tempBackup)
                _rollbackState = _rollbackState Or RollbackStateValue.TempBackupCreated
            End If
            _archInd("RunResultsNameAndPath") = _runResultsNameAndPath
            ' From here RollBack treats the RRDB as written: an existing one is replaced from the
            ' backup, a new one is deleted, and the archive index path is cleared.
            _rollbackState = _rollbackState Or RollbackStateValue.RunResultsDBNamePathSet Or RollbackStateValue.HasWrittenTextFileDataToDataSource
            _poDB = New DestDB(PostOptions.ConnectionStringWithoutPath & _runResultsNameAndPath)
            _inpDB = New PreProcessorDB(PostOptions.ConnectionStringWithoutPath & _inputDBNameAndPath)
            If _newRunResultsDB Then
                ' Seeding happens only for a new RRDB: the run's tables from the input DB, the
                ' column-mapping rules, the archive index's default tables, the run ID, the years
                ' per time step, and the disturbance groups built by LoadDistGroup.
                _inpDB.CopyTables(_runResultsNameAndPath, _poDB.TablesToGetFromInputDB(_runID))
                _inpDB.CopyTable(_poDB.ConnectionString, New DataView(_archInd.GetColMappingRules))
                _archInd.CopyDefaultTables(_runResultsNameAndPath, _poDB.TablesToGetFromAIDB(_runID))
                _poDB.SetRunID(CInt(_runID))
                _poDB.SetYearsInTimeStep(_archInd.GetYearsInTimeStep(CInt(_runID)))
                LoadDistGroup(CInt(_runID))
            End If
            ' Processed switches go into the RRDB on every load, but into the archive index only
            ' for a partial run. Each has its own flag, so RollBack clears just the ones that were
            ' set.
            _poDB.SetSPUsProcessedThisTime(_spusProcessedThisTime, True)
            _rollbackState = _rollbackState Or RollbackStateValue.SetSPUsProcessedThisTimePostProc
            If _isPartialRun Then
                _archInd.UpdateSpuProcessedSwitches(_spusProcessedThisTime, True)
                _rollbackState = _rollbackState Or RollbackStateValue.SetSPUsProcessedThisTimeArchInd
            End If
            ' An empty dataset is shaped to the rules' destination table list, and the translation
            ' fills it.
            _poDB.CreateEmptyDataSet(RulesProvider.GetDestTableList())
            Dim classifierObject As New classifiers(_inpDB, _poDB)
            _transMan = New TranslatorManager(_poDB, _fileNamesFilePatterns, _cbmOutputDirectory, _loaderGui)
            ' Progress handlers feed the form. The cancel handler is flagged so RollBack detaches
            ' it if the load fails before the handler is removed below.
            AddHandler _transMan.RecordRead, AddressOf OnRecordRead
            AddHandler _transMan.FileOpening, AddressOf OnFileOpening
            AddHandler _poDB.DataSetTableUpdating, AddressOf OnDataSetTableUpdating
            AddHandler _poDB.DataSetRowUpdated, AddressOf OnDataSetRowUpdated
            AddHandler _loaderGui.CancelThreadRequested, AddressOf OnCancelThreadRequested
            _rollbackState = _rollbackState Or RollbackStateValue.CancelThreadRequestedEventHandlerAdded

            _state = LoaderState.Translating
            ' BeginInvoke runs doTranslation on a thread-pool thread with no callback. This thread
            ' polls IsCompleted every 20 ms instead of blocking, so a shown form still delivers
            ' cancel clicks to OnCancelThreadRequested.
            _delTrans = New TranslationDelegate(AddressOf _transMan.doTranslation)
            _ar = _delTrans.BeginInvoke(_archInd, classifierObject, _runResultsNameAndPath, Nothing, Nothing)
            Do Until _ar.IsCompleted
                ' Only a shown loader window is kept painting: while the translation thread pumps
                ' messages (FileOpening), a second pump here races it in Mono's X11 driver.
                If _loaderGui.Visible Then Application.DoEvents()
                Threading.Thread.Sleep(20)
            Loop
            ' EndInvoke rethrows any exception raised inside doTranslation here, where the Catch
            ' below handles it, and ends the asynchronous call.
            _delTrans.EndInvoke(_ar)

            ' A CancelRequested state set by the cancel handler during the poll means rollback;
            ' otherwise the archive index is finalized and saved.
            If _state = LoaderState.CancelRequested Then
                RollBack()
            Else
                ' Flags are added after the archive index handles the all-SPUs case and after
                ' saving. The rollback state then returns to zero, so nothing is undone later.
                If _archInd.HandledAllSPUsProcessedCase() Then _rollbackState = _rollbackState Or RollbackStateValue.AllSPUsProcessedHandled
                _archInd.SaveDataSet()
                _rollbackState = _rollbackState Or RollbackStateValue.ArchIndDataSaved
                RemoveHandler _loaderGui.CancelThreadRequested, AddressOf OnCancelThreadRequested
                _rollbackState = RollbackStateValue.ReadyForNewRun
            End If
            ' Both the cancelled and the successful path end here, clearing the per-run fields and
            ' resetting the form.
            ReInitialize()
        Catch ex As Exception
            ' Errors not of type PostProcessorException, or a rollback that fails, set
            ' NeedsAnIssue. A shown form reports the error and resets itself; a hidden one (Load)
            ' rethrows the error as a LoaderException. Per-run fields are kept, since ReInitialize
            ' is not called on this path.
            If Not TypeOf ex Is PostProcessorException Then ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
            If Not RollBack() Then ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
            _state = LoaderState.ReadyForNewRun
            If _loaderGui IsNot Nothing AndAlso _loaderGui.Visible Then
                Log.getInstance.showMessage(ex.Message, [Global].StringUtilities.GetStringResource("LoaderError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                _loaderGui.PrepareForNewRun()
            Else
                Throw New LoaderException(ex.Message, ex)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs Load under another project's options, then selects the project that was current before.
    ''' </summary>
    Public Sub Load(ByVal cbmOutputDir As String, ByVal rrdbPathAndName As String, ByVal simID As Integer, ByVal projFilePathAndName As String)
        ' The current project file is read first so the Finally can switch the shared options back
        ' to it whether or not the load succeeds.
        Dim currentProFile As String = [Global].Options.getInstance("", True).ProjectFile
        Try
            [Global].Options.getInstance(projFilePathAndName, True)
            Me.Load(cbmOutputDir, rrdbPathAndName, simID)
        Catch ex As Exception
            ' The caller receives a plain Exception that carries only the message.
            Throw New Exception(ex.Message)
        Finally
            Dim aiDbPath As String = [Global].Options.getInstance(currentProFile, True).AiDbPath
        End Try
    End Sub

    ''' <summary>
    ''' Clears the results path, results name and AllSPUsProcessed switch in a simulation's archive
    ''' index row so that simulation can be loaded again, under the given project's options.
    ''' </summary>
    Public Shared Sub ReLoad(ByVal projFile As String, ByVal simID As Integer)
        ' A null, blank or missing project file is refused before the options are touched.
        If projFile Is Nothing OrElse projFile.Trim = "" OrElse Not IO.File.Exists(projFile) Then
            Throw New Exception("Could not reset tblSimulation. An invalid project file is passed-in; Please have the programmer fix this problem")
        End If
        Dim currentProFile As String = [Global].Options.getInstance("", True).ProjectFile
        ' The options are switched to projFile here; the Finally switches them back to the file
        ' that was current.
        Dim loopProFile As String = [Global].Options.getInstance(projFile, True).ProjectFile

        Try
            [Global].Options.getInstance("", True).ArchiveIndexDbPath = [Global].Options.getInstance("", True).ArchiveIndexDbPath
            [Global].Options.getInstance("", True).ArchiveIndexDbFileName = [Global].Options.getInstance("", True).ArchiveIndexDbFileName
            ' Row filter on the ID; for example, simID 12 gives SimulationID = 12. Only the first
            ' matching row is reset, and when no row matches, nothing changes.
            Dim filter As String = "SimulationID = " & simID
            Dim aRowCollection() As DataRow = ArchiveIndexDataset.SimulationController.Table.Select(filter)
            If aRowCollection IsNot Nothing AndAlso aRowCollection.Length > 0 Then
                aRowCollection(0)("ResultsDBPath") = Nothing
                aRowCollection(0)("ResultsDBName") = Nothing
                aRowCollection(0)("AllSPUsProcessed") = False
                'archive index table is directly bound to the Grid; so we just need to Refresh it
                'the archive index table is updated directly to the database
                ArchiveIndexDataset.SimulationController.UpdateDataSet()
                ArchiveIndexDataset.SimulationController.theForm.Refresh()
            End If
        Catch ex As Exception
            ' Any failure is rethrown with the simulation ID, the project file and the original
            ' message in the text.
            Throw New Exception("Could not reset tblSimulation for " & ControlChars.NewLine & "SimulationID = " & simID & ControlChars.NewLine & "Using " & projFile & " as the project file for options" & ControlChars.NewLine & "Due to the following error: " & ControlChars.NewLine & ex.Message)
        Finally
            Dim re As String = [Global].Options.getInstance(currentProFile, True).ProjectFile
        End Try
    End Sub

    ''' <summary>
    ''' The outcome reaches the form through CBMOutputDirectoryValidated. A cancel flag of True
    ''' keeps the user on the output directory, and the path argument carries an RRDB path found for
    ''' the run, or is empty. With the form hidden, folder errors and milder validation errors are
    ''' thrown instead.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlComment( _
        "Handles the OutputDirValidateRequested event raised by the GUI.", _
        "This method verifies existance of and permissions to the folder selected for the CBM output files.  " & _
        "Next, it gets the RunID and all SPUs being processed this time from report.fil. It gets a list of *all* SPUs for this run (on or off) " & _
        "from the input database, and verifies that this is a superset of the previous list.  If not all SPUs are being processed this time, " & _
        "and none have been processed yet, all SPUs are inserted into ArchiveIndex; if some SPUs have already been processed, this method verifies " & _
        "that none being processed this time have already been processed." & _
        "Next it compiles, from the rules, a table of all filenames in the output directory that need to be translated, correlating file " & _
        "names with file name patterns for the translator.  Also, it makes sure each non-postfix file contains the correct run number." & _
        "Finally, if the run is a new run, it returns control to the form, with the Run Results Database Name and Path text box left blank.  " & _
        "Otherwise, it fills in the Run Results Database Name and Path text box for the user, unless it can't *find* that database, in which case " & _
        "it asks if the user is processing a partial run on a separate machine.  If the user indicates s/he is, it offers to allow you browse for the " & _
        "Run Results Database Name and Path." & _
        "In the process of all this, this method does a lot of other checking, and several conditions, if found will throw an exception." _
        )> _
    <Welvevik.VB.Comments.VBXC_Param( _
        "cbmOutputDirectory", "The folder the user has chosen as the CBM output directory." _
        )> _
    Protected Sub OnOutputDirValidateRequested(ByVal cbmOutputDirectory As String, ByVal simID As Integer)
        ' The directory is stored before any check, so later steps and doLoad use the same value.
        _cbmOutputDirectory = cbmOutputDirectory
        Dim fileName, singlePatternFileName As String
        Dim fileNames As Hashtable
        Dim fileNameKey As Object
        Dim spuIDInFileName As Object
        Dim lenOfStringForSpuID As Integer
        ' A missing folder, or one without read permission, is refused before report.fil is read.
        ' With the form shown, the user sees the message and the validation is cancelled.
        If Not IO.Directory.Exists(_cbmOutputDirectory) Then
            Dim refusal As String = String.Format([Global].StringUtilities.GetStringResource("FolderDoesnotExist"), _cbmOutputDirectory, ControlChars.NewLine & ControlChars.NewLine)
            ' Load's window is never shown and no one there handles the cancel, so Load's caller gets the refusal.
            If Not _loaderGui.Visible Then Throw New LoaderException(refusal)
            Log.getInstance.showMessage(refusal, [Global].StringUtilities.GetStringResource("FolderError"), MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button2)
            RaiseEvent CBMOutputDirectoryValidated(String.Empty, True)
        ElseIf Not FolderReadPermissions(_cbmOutputDirectory) Then
            Dim refusal As String = String.Format([Global].StringUtilities.GetStringResource("FolderAccessDenied"), _cbmOutputDirectory)
            If Not _loaderGui.Visible Then Throw New LoaderException(refusal)
            Log.getInstance.showMessage(refusal, [Global].StringUtilities.GetStringResource("FolderError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            RaiseEvent CBMOutputDirectoryValidated(String.Empty, True)
        Else
            Dim tmpStr As String
            Dim flValues As Object()
            Dim colInReport As Integer
            Dim reader As RecordReader
            Try
                _spusProcessedThisTime = New ArrayList
                Dim errorDescription As String
                reader = New RecordReader
                ' The report is read record by record. At least one record is read even from an
                ' empty file, since the EOF test follows the read.
                reader.TextFileName = IO.Path.Combine(_cbmOutputDirectory, _kReportFileName)
                reader.SetRecordAttributes(1, 0)
                Do
                    flValues = reader.ReadRecord(0)
                    ' A first field containing ERROR, in any case, stops the load. The remaining
                    ' fields are joined with spaces into the description, so fields ERROR, disk,
                    ' full give " disk full", and a blank description falls back to a fixed
                    ' message.
                    If (CStr(flValues(0)).Trim.ToUpper.IndexOf("ERROR") >= 0) Then

                        For colInReport = 1 To flValues.Length - 1
                            errorDescription = errorDescription & " " & CStr(flValues(colInReport)).Trim
                        Next
                        If errorDescription IsNot Nothing AndAlso errorDescription.Trim <> "" Then
                            tmpStr = [Global].StringUtilities.GetStringResource("PostLoader_CBMErrorOccured") & ControlChars.NewLine & [Global].StringUtilities.GetStringResource("errorMsg") & errorDescription
                        Else
                            tmpStr = [Global].StringUtilities.GetStringResource("PosTLoader_CBMErrorStopsLoader")
                        End If
                        Log.WriteLine(tmpStr, Logger.EnumModule.LogIcons.Errors)
                        ' The plain Exception thrown here reaches the general Catch below, which
                        ' sets NeedsAnIssue and wraps it.
                        Throw New Exception(tmpStr)

                    ElseIf CStr(flValues(0)) = "Spatial" Then

                    End If
                Loop While Not reader.IsEOF
                ' The run ID comes from the simID argument, not from the report.
                _runID = simID
            Catch ex As PostProcessorException
                ' Severe PostProcessorExceptions are wrapped and thrown. Milder ones are lowered
                ' to NeedsAChangeOrAClarification, logged and shown, and the validation is
                ' cancelled.
                If ExceptionState.State > ExceptionState.ExceptionStateValues.NeedsAClarification Then
                    Throw New LoaderException(ex.Message, ex.GetBaseException)
                Else
                    ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAChangeOrAClarification
                    Log.WriteLine(ex.ToString, LogIcons.Errors)
                    Log.getInstance.showMessage(ex.Message, [Global].StringUtilities.GetStringResource("LoaderError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    RaiseEvent CBMOutputDirectoryValidated(String.Empty, True)
                    Exit Sub
                End If
            Catch ex As Exception
                ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                Throw New LoaderException(ex.Message, ex.GetBaseException)
            Finally
            End Try

            Try
                ' The shared archive index instance is fetched again; any failure here counts as
                ' NeedsAnIssue.
                _archInd = ArchiveIndexDB.GetInstance()
            Catch ex As PostProcessorException
                ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                Throw New LoaderException(ex.Message, ex.GetBaseException)
            Catch ex As Exception
                ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                Throw New LoaderException(ex.Message, ex)
            End Try

            Try


                ' The run ID is written into the archive index before any other field is read from
                ' it.
                _archInd("RunID") = _runID
                _inputDBNameAndPath = CStr(_archInd("InputDBNameAndPath"))



                ' A missing or zero rules version means the configured version is stored and
                ' flagged, so RollBack resets it to DBNull. Either way the rules for the stored
                ' version are loaded, and the file-name table below depends on them.
                If Convert.IsDBNull(_archInd("RulesVersionID")) OrElse _
                   CType(_archInd("RulesVersionID"), Integer) = 0 Then

                    _archInd("RulesVersionID") = PostOptions.CbmOutputFileConversionRulesVersion
                    _rollbackState = _rollbackState Or RollbackStateValue.RulesVersionSetArchInd
                    RulesProvider.LoadAllRules(CInt(_archInd("RulesVersionID")))

                Else
                    RulesProvider.LoadAllRules(CInt(_archInd("RulesVersionID")))
                End If


                ' This connection is opened only to list every SPU of the run, and it is disposed
                ' in the Finally even when the query fails.
                Dim inputDB As PreProcessorDB = New PreProcessorDB(PostOptions.ConnectionStringWithoutPath & _inputDBNameAndPath)
                Try
                    _allSPUs = inputDB.GetAllSPUsForThisRun()
                Finally
                    inputDB.Dispose()
                End Try

                'frmLoader.cmbBoxOutputDir_Validating can be canceled, meaning report.fil may or may not exist.  If not, _runID and InputDBNameAndPath
                'may not be set in the code above.
                If CBool(_archInd("AllSPUsProcessed")) Then
                    ' With AllSPUsProcessed set, every SPU counts as done; otherwise the archive
                    ' index supplies the processed list.
                    _spusAlreadyProcessed = _allSPUs
                Else
                    _spusAlreadyProcessed = _archInd.GetSPUsPreviouslyProcessed()
                End If


                'check wheter there are fewer SPU's afected by the run, if so compare them to the SPU's that have already been processed
                'if any has already been processed, then bail out
                If _allSPUs.Count < _spusProcessedThisTime.Count Then
                    ' More SPUs this time than the run has cannot be valid. The state is set to
                    ' WarnTheUser, changes made so far are rolled back, and validation stops with
                    ' an error.
                    ExceptionState.State = ExceptionState.ExceptionStateValues.WarnTheUser
                    If Not Me.RollBack() Then
                        ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                    End If


                    'GP #594 modification
                    Throw New LoaderException([Global].StringUtilities.GetStringResource("PostLoaderError27"))


                End If

                'need to check if partial run or the allSPUProcessed Switch was not properly turned on before the last Post was interrupted.
                'the allSPUs var has been rewritten from the inputDB to new values... thus using "=" check for whether all spus are processed
                If _allSPUs.Count = _spusProcessedThisTime.Count Then
                    ' all spus processed so cannot run again
                    If _spusAlreadyProcessed.Count <> 0 Then
                        'AllSPUsProcessed Switch was never turned off, or CBM output directory has errors in report.fil and spus have already been processed.
                        ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAClarification
                        ' This is a full run with equal counts while some SPUs are already
                        ' recorded as processed, for example 10 of 10 this time with 3 done
                        ' earlier. Changes made so far are rolled back before the error.
                        If Not Me.RollBack() Then
                            ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                        End If


                        'GP #594 modification
                        Throw New LoaderException([Global].StringUtilities.GetStringResource("PostLoaderError28"))

                    End If
                    ' Equal counts with nothing processed before make a full run.
                    _isPartialRun = False

                Else
                    'last post run was a partial run, so it is ok to allow other spus be post processed
                    _isPartialRun = True
                End If


                'When partial run is to processed with no previous run, save all spus in Archive index and this run
                'else if some spus are being processed this time that are already in the archnindex, throw an exception
                If _isPartialRun = True Then
                    ' On a first partial run, every SPU of the run goes into the archive index,
                    ' flagged so RollBack deletes those records.
                    If _spusAlreadyProcessed.Count = 0 Then
                        _archInd.InsertAllSPUsForThisRun(_allSPUs)
                        _rollbackState = _rollbackState Or RollbackStateValue.InsertedAllSpusToArchiveIndex
                    Else
                        'make sure the spu's processed so far are not in the archIndex's already-processed list
                        For Each spuIDInFileName In _spusProcessedThisTime
                            ' Each SPU of this time is checked against the earlier list; for
                            ' example, {3, 5} done and {5, 8} now fails on 5. ArrayList.Contains
                            ' compares with Equals, so the stored items must be Integer for the
                            ' CInt value to match.
                            If _spusAlreadyProcessed.Contains(CInt(spuIDInFileName)) = True Then
                                ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAClarification
                                'GP #594 modification
                                Throw New LoaderException([Global].StringUtilities.GetStringResource("PostLoaderError29"))
                            End If
                        Next
                    End If
                End If

                'Make sure all the file names correlate to file names in the rules, and that is the only one to correlate to each rule.
                fileNames = RulesProvider.GetFileNamePatternTable()
                _fileNamesFilePatterns = New Hashtable
                ' Files named kf.out, or with SVL in their names, are skipped, ignoring case and
                ' spaces. A Nothing value marks a single file; any other value marks a per-SPU
                ' pattern.
                For Each fileNameKey In fileNames.Keys
                    ' we exclude skip files from the selected file names
                    If fileNameKey.ToString.ToUpper().Trim <> "kf.out".ToUpper() AndAlso _
                    fileNameKey.ToString.ToUpper().Trim.IndexOf("SVL") < 0 Then
                        'The filenames are the keys and file name patterns are the values.
                        If fileNames(fileNameKey) Is Nothing Then 'No multiple-runs-per-instance file name in rules; add it straight.  i.e. No wildcards; no spu# or run number.
                            ' A missing NIROutput.txt is accepted and only logged.
                            If fileNameKey.ToString = "NIROutput.txt" And Not IO.File.Exists(_cbmOutputDirectory & "\" & CStr(fileNameKey)) Then
                                'GP ticket #669
                                Log.WriteLine("File NIROutput.txt not found in CBM output directory. The current project is assumed to not have any land use change disturbance types.", LogIcons.Errors)
                            Else
                                ' The report reader is reused to read the first record of each
                                ' single file, and a missing file stops validation.
                                reader.TextFileName = IO.Path.Combine(_cbmOutputDirectory, CStr(fileNameKey))
                                If Not IO.File.Exists(reader.TextFileName) Then
                                    'GP #594 modification
                                    Throw New LoaderException( _
                                      String.Format("File '{0}' does not exist. It should be part of this model run, {1}. Is this run corrupt or incomplete?" & _
                                        ControlChars.NewLine & ControlChars.NewLine & "Please choose another CBM output directory.", _
                                        reader.TextFileName, _runID) _
                                    )
                                End If
                                reader.SetRecordAttributes(1, 0)
                                flValues = reader.ReadRecord(0)
                                ' An empty file raises a plain Exception, which the general Catch
                                ' turns into NeedsAnIssue with a rollback.
                                If flValues Is Nothing OrElse flValues.Length < 1 Then
                                    Throw New Exception(fileNameKey.ToString & " contains no data. Please verify this!" & ControlChars.NewLine)
                                End If
                                ' The first field must equal the archive index's InputSimulationID
                                ' unless the file is NIROutput.txt or the field is blank; for
                                ' example, 7 against 4 fails. A non-numeric field fails CInt and
                                ' reaches the general Catch.
                                Dim inputSimID As Integer = CInt(_archInd("InputSimulationID"))
                                'Using 1.  i.e read the runID
                                'The NIROutput.txt file does not have a run number in it, the filename is for the entire simulation.
                                '8/10/06, ' ignoring Run number matching for Spatial config files specified by ticket 372
                                If fileNameKey.ToString.Trim.ToUpper <> "NIROutput.txt".ToUpper AndAlso _
                                   flValues(0) IsNot Nothing AndAlso _
                                   flValues(0).ToString.Trim <> "" AndAlso _
                                   CInt(flValues(0)) <> inputSimID Then
                                    ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAClarification
                                    'GP #594 modification
                                    Throw New LoaderException("File '" & reader.TextFileName & "' has the wrong run number (" & CStr(flValues(0)) & "); it should contain run number " & CStr(inputSimID) & ";" & ControlChars.NewLine & ControlChars.NewLine & "Choose another CBM output directory.")
                                End If
                                ' Single files map to themselves in the table given to the
                                ' translator.
                                _fileNamesFilePatterns.Add(fileNameKey, fileNameKey)
                            End If
                        Else 'Multiple files per instance may exist
                            ' A pattern yields one file per SPU of this time, and each of those
                            ' files must exist in the output directory.
                            For Each spuIDInFileName In _spusProcessedThisTime
                                singlePatternFileName = CStr(fileNameKey)
                                ' The run of # characters sets the pad width. For X_####.txt the
                                ' first # is at 2 and the last at 5, so Substring(2, 5 - (2 - 1))
                                ' is ####, giving width 4.
                                lenOfStringForSpuID = singlePatternFileName.Substring(singlePatternFileName.IndexOf("#"), singlePatternFileName.LastIndexOf("#") - (singlePatternFileName.IndexOf("#") - 1)).Length
                                ' The SPU ID is zero-padded to that width, and the rest of the
                                ' pattern after the last '#' is appended. With the pattern
                                ' above, SPU 7 gives "X_0007.txt".
                                fileName = singlePatternFileName.Substring(0, singlePatternFileName.IndexOf("#")) & CStr(spuIDInFileName).PadLeft(lenOfStringForSpuID, "0"c) & singlePatternFileName.Substring(singlePatternFileName.LastIndexOf("#") + 1)

                                If Not IO.File.Exists(IO.Path.Combine(_cbmOutputDirectory, fileName)) Then
                                    ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAClarification
                                    'GP #594 modification
                                    Throw New LoaderException("File '" & fileName & "' is missing from CBM output folder '" & _cbmOutputDirectory & "';" & ControlChars.NewLine & ControlChars.NewLine & "Choose another CBM output directory.")
                                Else
                                    ' Hashtable.Add throws on a file name already in the table,
                                    ' and the general Catch handles that.
                                    _fileNamesFilePatterns.Add(fileName, fileNameKey)
                                End If
                            Next
                        End If
                    End If

                Next


                ' With no SPU processed before, a recorded RRDB path for this run stops
                ' validation. Otherwise the form is told to accept with an empty path, leaving the
                ' RRDB for the user to choose.
                If _spusAlreadyProcessed.Count = 0 Then
                    If Not String.Empty.Equals(CStr(_archInd("RunResultsNameAndPath"))) Then
                        ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue

                        'GP #594 modification
                        Throw New LoaderException(String.Format([Global].StringUtilities.GetStringResource("PostLoaderError34"), CStr(_archInd("RunResultsNameAndPath")), _runID))

                    Else
                        RaiseEvent CBMOutputDirectoryValidated(String.Empty, False)
                        Exit Sub
                    End If
                Else
                    If _archInd("RunResultsNameAndPath") Is Nothing OrElse String.Empty.Equals(CStr(_archInd("RunResultsNameAndPath"))) Then
                        ' Some SPUs are processed but no RRDB is recorded. Cancel cancels, No
                        ' stops with an error, and Yes clears the processed switches of every SPU,
                        ' flags the change for RollBack, rereads the processed list and accepts.
                        Dim msg As String = String.Format([Global].StringUtilities.GetStringResource("SPUsAlreadyProcessed"), _runID)
                        Select Case Log.getInstance.showMessage(msg, [Global].StringUtilities.GetStringResource("LoaderError"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                            Case DialogResult.Cancel
                                RaiseEvent CBMOutputDirectoryValidated(String.Empty, True)
                                Exit Sub
                            Case DialogResult.No
                                ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAClarification

                                'GP #594 modification
                                Throw New LoaderException(String.Format([Global].StringUtilities.GetStringResource("PostLoaderError35"), _runID))

                            Case Else
                                _archInd.UpdateSpuProcessedSwitches(_allSPUs, False)
                                _rollbackState = _rollbackState Or RollbackStateValue.InsertedAllSpusToArchiveIndex
                                _spusAlreadyProcessed = _archInd.GetSPUsPreviouslyProcessed

                                RaiseEvent CBMOutputDirectoryValidated(String.Empty, False)
                                Exit Sub
                        End Select
                    Else
                        ' An RRDB is recorded, so its path is adopted and marked as set here, and
                        ' database validation skips its checks. If the file exists, the form
                        ' receives that path.
                        _runResultsNameAndPath = CStr(_archInd("RunResultsNameAndPath"))
                        _rrDBPathSetProgrammatically = True
                        _runResultsNameAndPathCommitted = True
                        'GP #722
                        If System.IO.File.Exists(_runResultsNameAndPath) Then
                            RaiseEvent CBMOutputDirectoryValidated(_runResultsNameAndPath, False)
                            Exit Sub
                        Else
                            'rrdb MIA
                            Select Case Log.getInstance.showMessage(String.Format([Global].StringUtilities.GetStringResource("rrdbPathnNameNotFound"), _runResultsNameAndPath), [Global].StringUtilities.GetStringResource("SearchingForRRDB"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2)
                                ' When the recorded RRDB cannot be found, Cancel and No roll back
                                ' and cancel, and No also shows a reminder and passes the path.
                                ' Yes records a separate RRDB for a partial run and accepts with
                                ' an empty path, so the user browses for one. A failed rollback
                                ' throws with NeedsAnIssue.
                                Case DialogResult.Cancel
                                    If RollBack() = False Then
                                        ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                                        Throw New LoaderException("")
                                    Else
                                        RaiseEvent CBMOutputDirectoryValidated(String.Empty, True)
                                        Exit Sub
                                    End If

                                Case DialogResult.No
                                    Log.getInstance.showMessage(String.Format([Global].StringUtilities.GetStringResource("makeSureRRDBisThered"), _runResultsNameAndPath), [Global].StringUtilities.GetStringResource("SearchForRRDBAborted"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    If RollBack() = False Then
                                        ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                                        Throw New LoaderException("")
                                    Else
                                        RaiseEvent CBMOutputDirectoryValidated(_runResultsNameAndPath, True)
                                        Exit Sub
                                    End If


                                Case Else
                                    _separateRunResultsDB = True
                                    Log.getInstance.showMessage([Global].StringUtilities.GetStringResource("SetNewLocationForPartialRuns"), [Global].StringUtilities.GetStringResource("NewPartialRRDB"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                                    RaiseEvent CBMOutputDirectoryValidated(String.Empty, False)

                            End Select
                        End If

                    End If
                End If

            Catch ex As PostProcessorException
                ' Severe PostProcessorExceptions roll back and are wrapped. Milder ones are
                ' rethrown unchanged when the form is hidden; when it is shown, they are logged,
                ' shown and rolled back, and the validation is cancelled.
                If ExceptionState.State > ExceptionState.ExceptionStateValues.NeedsAClarification Then
                    If RollBack() = False Then
                        ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                    End If
                    Throw New LoaderException(ex.Message, ex.GetBaseException)
                Else
                    If Not _loaderGui.Visible Then
                        'called from outside the loader so throw the exception
                        Throw ex
                    Else
                        Log.WriteLine(ex.ToString, LogIcons.Warnings)
                        Log.getInstance.showMessage(ex.Message, [Global].StringUtilities.GetStringResource("RunError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                        If RollBack() = False Then
                            ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                            Throw New LoaderException("")
                        End If
                        RaiseEvent CBMOutputDirectoryValidated(String.Empty, True)
                    End If
                End If
            Catch ex As Exception
                ' Any other exception is treated as NeedsAnIssue: roll back, then wrap.
                ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                If RollBack() = False Then
                    ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                End If
                Throw New LoaderException(ex.Message, ex.GetBaseException)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Checks a user-chosen RRDB path and answers through RrDatabaseValidated, where True keeps the
    ''' user on the path and False accepts it. A path set from the archive index is only stored,
    ''' with no checks.
    ''' </summary>
    Private Sub OnDatabaseValidateRequested(ByVal rrDbNameAndPath As String)
        Try
            'Verify that the text in the box is a valid Run Results Database Name and Path.
            'If it isn't, warn the user.
            'If it doesn't exist, warn the user and ask if this is just a continuation of a previously existing 
            'run on a partial set of data (planned for later partial-run capability, but not implemented in this code release).
            'If the answer to the warning is no, blank out the textbox.  If the answer is yes, prompt the user to
            'select the RRDB from a browser, and test it again for availability, directory existence, and file overwrite permission.

            '****************  Begin Loader.OnDatabaseValidateRequested stub  *****************
            'GP #772 - For user created RRDB file, verify whether the userRRDB file was actually created by the current run.
            'If not then prompt to quit and select an existing RrDB file for appending data.
            _runResultsNameAndPath = rrDbNameAndPath
            'Don't do this code when the RRDBNameAPath was set programatically. 
            If _rrDBPathSetProgrammatically = False Then
                ' A path already recorded in the archive index belongs to another run and is
                ' refused.
                If _archInd.RunResultsDBFileExistsInArchiveIndex(_runResultsNameAndPath) Then
                    Log.getInstance.showMessage(String.Format([Global].StringUtilities.GetStringResource("RRDBBelongsToAnotherRun"), _runResultsNameAndPath), [Global].StringUtilities.GetStringResource("CreateRRDB"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    RaiseEvent RrDatabaseValidated(True)
                    Exit Sub
                End If
                Dim userSelectedExistingRRDB As Boolean = False
                ' An existing file counts as chosen when it was picked by browsing; a typed path
                ' needs an overwrite confirmation whose default answer is No.
                If System.IO.File.Exists(_runResultsNameAndPath) Then

                    'GP ticket #767
                    If _loaderGui.ChoseRrDbByBrowsing = True Then
                        userSelectedExistingRRDB = True
                    Else
                        'This code block verifies the user wishes to overwrite an existing Run Results Database file.
                        If Log.getInstance.showMessage(String.Format([Global].StringUtilities.GetStringResource("rrdbAlreadyExists_OverWriteIt"), _runResultsNameAndPath), [Global].StringUtilities.GetStringResource("CreateRRDB"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                            userSelectedExistingRRDB = True
                        Else
                            RaiseEvent RrDatabaseValidated(True)
                            Exit Sub
                        End If
                    End If

                    If userSelectedExistingRRDB = True Then

                        ' Any answer but No deletes the file at once, which RollBack cannot undo
                        ' and only logs. doLoad later finds no file and builds a new RRDB from the
                        ' template.
                        If Log.getInstance.showMessage(String.Format([Global].StringUtilities.GetStringResource("RRDBwillBeDeletedPermanently"), _runResultsNameAndPath), [Global].StringUtilities.GetStringResource("Caution"), MessageBoxButtons.YesNo, MessageBoxIcon.Warning, MessageBoxDefaultButton.Button2) <> DialogResult.No Then
                            System.IO.File.Delete(_runResultsNameAndPath)
                            _rollbackState = _rollbackState Or RollbackStateValue.ExistingDBOverwritten
                        Else
                            RaiseEvent RrDatabaseValidated(True)
                            Exit Sub
                        End If
                    End If
                End If

                ' The RRDB's folder needs read and write permission. A missing folder is created
                ' only on Yes and is flagged so RollBack can report it.
                Dim fileInfo As New System.IO.FileInfo(_runResultsNameAndPath)

                'Verify ReadWrite permissions to the folder selected for the Run Results Database.(c)
                'We need ReadWrite permission to create a new database.
                If Not FolderReadWritePermissions(fileInfo.DirectoryName) Then
                    Log.getInstance.showMessage(String.Format([Global].StringUtilities.GetStringResource("FolderAccessDenied"), fileInfo.DirectoryName), [Global].StringUtilities.GetStringResource("FolderPermissionError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    RaiseEvent RrDatabaseValidated(True)
                    Exit Sub
                End If

                'Verify that the folder exists.
                If Not IO.Directory.Exists(fileInfo.DirectoryName) Then

                    If Log.getInstance.showMessage(String.Format([Global].StringUtilities.GetStringResource("FolderDoesNotExistCreateit"), fileInfo.DirectoryName), [Global].StringUtilities.GetStringResource("CreateNewFolderPrompt"), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
                        Log.getInstance().showMessage(([Global].StringUtilities.GetStringResource("ModifyRRDBNamenPath")), [Global].StringUtilities.GetStringResource("rrdbNamenPath"), MessageBoxButtons.OK, MessageBoxIcon.None)
                        RaiseEvent RrDatabaseValidated(True)

                        Exit Sub
                    Else
                        IO.Directory.CreateDirectory(fileInfo.DirectoryName)
                        _rollbackState = _rollbackState Or RollbackStateValue.NewRrdbDirCreated
                    End If
                End If
            End If

            '*****************  End Loader.OnDatabaseValidateRequested stub  *****************

        Catch ex As PostProcessorException
            ' Severe PostProcessorExceptions roll back and are rethrown. Ones above
            ' ThisIsNotAProblem are shown, rolled back and end in ReInitialize without raising
            ' RrDatabaseValidated. The rest are lowered to NeedsAChangeOrAClarification and cancel
            ' the validation.
            If ExceptionState.State > ExceptionState.ExceptionStateValues.NeedsAClarification Then
                Me.RollBack()
                Throw New LoaderException(ex.Message, ex.GetBaseException)
            End If
            If ExceptionState.State > ExceptionState.ExceptionStateValues.ThisIsNotAProblem Then
                Log.WriteLine(ex.ToString, LogIcons.Errors)
                Log.getInstance.showMessage(ex.Message, [Global].StringUtilities.GetStringResource("RunError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                If Me.RollBack() = False Then
                    ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                    Throw New LoaderException("")
                End If
                ReInitialize()
                Exit Sub
            Else
                ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAChangeOrAClarification
                Log.WriteLine(ex.ToString, LogIcons.Errors)
                Log.getInstance.showMessage(ex.Message, [Global].StringUtilities.GetStringResource("rrdbSelectionError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                If Me.RollBack() = False Then
                    ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
                    Throw New LoaderException("")
                End If
                'During run isn't in this class, ReInitialize isn't called.
                RaiseEvent RrDatabaseValidated(True)
                Exit Sub
            End If
        Catch ex As Exception
            ' Other exceptions roll back, ignoring the result, and leave as a LoaderException with
            ' NeedsAnIssue.
            ExceptionState.State = ExceptionState.ExceptionStateValues.NeedsAnIssue
            Me.RollBack()
            Throw New LoaderException(ex.Message, ex.GetBaseException)
        End Try


        ' Reached when every check passes, or when the path came from the archive index.
        RaiseEvent RrDatabaseValidated(False)
    End Sub

    ''' <summary>
    ''' Adds one row per SPU and disturbance type pair, with DistGroupID 0, to dt; disturbance types
    ''' come from the RRDB template and SPUs from the input DB, so 3 SPUs and 4 types add 12 rows.
    ''' dt must already have SPUID, DistTypeID and DistGroupID columns, and the rows are added but
    ''' not saved.
    ''' </summary>
    Private Sub AttachDefaultDistGroup(ByRef dt As DataTable)

        Dim distQuery As String = "Select DistTypeID From tblDisturbanceType"
        Dim spuQuery As String = "Select SPUID From tblSPU"

        Dim dtDistType As New DataTable
        Dim dtSpu As New DataTable

        Dim conDB As OleDb.OleDbConnection = New OleDb.OleDbConnection(PostOptions.ConnectionStringWithoutPath & [Global].Options.getInstance("", True).RunResultsTemplateDbPath)
        Dim adp As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(distQuery, conDB)

        conDB.Open()
        adp.Fill(dtDistType)
        conDB.Close()

        conDB = New OleDb.OleDbConnection(PostOptions.ConnectionStringWithoutPath & IO.Path.Combine([Global].Options.getInstance("", True).InputDbPath, [Global].Options.getInstance("", True).InputDbFileName))
        adp = New OleDb.OleDbDataAdapter(spuQuery, conDB)
        conDB.Open()
        adp.Fill(dtSpu)
        conDB.Close()

        Dim rowIndex, colIndex As Integer
        Dim nextRow As DataRow
        For rowIndex = 0 To dtSpu.Rows.Count - 1
            For colIndex = 0 To dtDistType.Rows.Count - 1
                nextRow = dt.NewRow
                nextRow.Item("SPUID") = CInt(dtSpu.Rows(rowIndex).Item(0))
                nextRow.Item("DistTypeID") = CInt(dtDistType.Rows(colIndex).Item(0))
                nextRow.Item("DistGroupID") = 0
                dt.Rows.Add(nextRow)
            Next
        Next

    End Sub

    ''' <summary>
    ''' Maps an archive-index simulation ID to the input run ID stored as InputSimulationID; when no
    ''' row matches, Rows(0) throws.
    ''' </summary>
    Private Function GetCBMRunID(ByVal currRunId As Integer) As Integer
        Dim query As String = "SELECT tblSimulation.InputSimulationID FROM(tblSimulation) WHERE tblSimulation.SimulationID = " & currRunId
        Dim dt As New DataTable
        Dim adp As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(query, _archInd.getConnection)

        _archInd.ConnectDB()
        adp.Fill(dt)
        Return CInt(dt.Rows(0)(0))
    End Function

    ''' <summary>
    ''' Reads the run's SPU, disturbance type and group triples from the input DB, with columns
    ''' renamed to match tblDisturbanceGroup and rows ordered by DistTypeID, then SPUID.
    ''' </summary>
    Private Function JoinDistGroupScenarioAndSPULookup(ByVal runID As Integer) As DataTable

        Dim dt As DataTable = _inpDB.GetSpecifiedTable("tblSPUGroupLookup")
        Dim inputConnString As OleDb.OleDbConnection
        Dim outerConnString As OleDb.OleDbConnection
        Dim outerAdapter As OleDb.OleDbDataAdapter
        Dim innerSql2 As String
        Dim cbmRunID As Integer
        inputConnString = New OleDb.OleDbConnection
        Dim tmpDT As DataTable
        outerAdapter = New OleDb.OleDbDataAdapter

        ' Same lookup as GetCBMRunID, but on a connection of its own that is opened and closed
        ' here.
        Dim query As String = "SELECT tblSimulation.InputSimulationID FROM(tblSimulation) WHERE tblSimulation.SimulationID = " & runID
        tmpDT = New DataTable
        Dim adp As OleDb.OleDbDataAdapter

        outerConnString = New OleDb.OleDbConnection(_archInd.ConnectionString)
        adp = New OleDb.OleDbDataAdapter(query, outerConnString)
        outerConnString.Open()
        adp.Fill(tmpDT)
        outerConnString.Close()
        cbmRunID = CInt(tmpDT.Rows(0)(0))

        ' Joins the run's disturbance scenario to its lookup rows and group scenarios, and
        ' SPUGroupID becomes DistGroupID.
        innerSql2 = "SELECT tblRunDisturbanceScenarioLookup.SPUID as [SPUID], tblRunDisturbanceScenarioLookup.DistTypeID as [DistTypeID], tblDisturbanceGroupScenario.SPUGroupID as [DistGroupID] FROM (tblRunDisturbanceScenario INNER JOIN (tblDisturbanceGroupScenario INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID=tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) ON tblRunDisturbanceScenario.RunDisturbanceScenarioID=tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID) INNER JOIN tblRunTable ON tblRunDisturbanceScenario.RunDisturbanceScenarioID=tblRunTable.RunDisturbanceScenarioID WHERE(((tblRunTable.RunID) = " & cbmRunID & ")) ORDER BY tblRunDisturbanceScenarioLookup.DistTypeID, tblRunDisturbanceScenarioLookup.SPUID"
        'GP ticket #494
        inputConnString = New OleDb.OleDbConnection(_inpDB.ConnectionString)
        outerAdapter = New OleDb.OleDbDataAdapter(innerSql2, inputConnString.ConnectionString)

        inputConnString.Open()
        'GP ticket #494
        Dim dtNewDistGroup As DataTable = New DataTable
        Try
            outerAdapter.Fill(dtNewDistGroup)
        Finally
            inputConnString.Close()
        End Try
        Return dtNewDistGroup
    End Function

    ''' <summary>
    ''' Pairs every SPU with every disturbance type in the RRDB through an unrestricted join of the
    ''' two tables, so 2 SPUs and 3 types give 6 rows.
    ''' </summary>
    Private Function GetAllCombos() As DataTable
        Dim dtAllCombo As New DataTable
        Dim query As String = "SELECT  tblSPU.SPUID, tblDisturbanceType.DistTypeID FROM tblSPU, tblDisturbanceType"
        Dim adp As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(query, _poDB.getConnection)
        _poDB.ConnectDB()
        adp.Fill(dtAllCombo)
        _poDB.DisConnectDB()
        Return dtAllCombo
    End Function

    '(Map all spus for current run to a distgroup)
    <Welvevik.VB.Comments.VBXmlComment( _
        "This function looks into spuLookUpTable and returns all the spuIDs that belong to a given spuGroupID... this function " & _
        "is used to populate tblDisturbanceGroup... tblDisturbanceGroupScenarioID in inputDB contains only the spuGroupID " & _
        "from which all the SPUIDs should be created")> _
    Private Sub LoadDistGroup(ByVal currentRunID As Integer)

        ' Fills tblDisturbanceGroup in a new RRDB in two passes: first the run's scenario rows,
        ' then one row for each SPU and disturbance type pair the scenario leaves out, with the
        ' SPU's own ID as its group.
        Dim cmd As OleDb.OleDbCommand
        Dim cmdBuilder As OleDb.OleDbCommandBuilder


        Dim adp As OleDb.OleDbDataAdapter
        Dim dtCurrent As DataTable
        Dim dtAllCombo As DataTable
        Dim combinationsWith_spG_not_N_dTG As Hashtable
        Dim rowIndex As Integer

        Dim selectKey, DistGroupID As String

        Dim nextRow As DataRow
        Dim sqlOuter As String
        Dim ex As Exception

        ' The IN clause names the input database file, so the SELECT reads its tables while the
        ' INSERT writes into the RRDB over the RRDB's connection. The run is matched by the input
        ' run ID from GetCBMRunID.
        sqlOuter = "INSERT INTO tblDisturbanceGroup(SPUID, DistTypeID, DistGroupID) SELECT tblRunDisturbanceScenarioLookup.SPUID, tblRunDisturbanceScenarioLookup.DistTypeID, tblDisturbanceGroupScenario.SPUGroupID FROM (tblRunDisturbanceScenario INNER JOIN (tblDisturbanceGroupScenario INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID=tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) ON tblRunDisturbanceScenario.RunDisturbanceScenarioID=tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID) INNER JOIN tblRunTable ON tblRunDisturbanceScenario.RunDisturbanceScenarioID=tblRunTable.RunDisturbanceScenarioID IN '" & IO.Path.Combine([Global].Options.getInstance("", True).InputDbPath, [Global].Options.getInstance("", True).InputDbFileName) & "' 'Access'  WHERE(((tblRunTable.RunID) = " & Me.GetCBMRunID(currentRunID) & ")) ORDER BY tblRunDisturbanceScenarioLookup.DistTypeID, tblRunDisturbanceScenarioLookup.SPUID"

        cmd = New OleDb.OleDbCommand(sqlOuter, _poDB.getConnection)
        _poDB.ConnectDB()
        cmd.ExecuteNonQuery()

        ' The same scenario rows are read back to build a lookup keyed SPUID|DistTypeID; for
        ' example, SPU 3 and type 7 give 3|7. Hashtable.Add throws if a pair appears twice.
        dtCurrent = JoinDistGroupScenarioAndSPULookup(currentRunID)
        dtAllCombo = GetAllCombos()
        combinationsWith_spG_not_N_dTG = New Hashtable


        For rowIndex = 0 To dtCurrent.Rows.Count - 1
            selectKey = dtCurrent.Rows(rowIndex).Item("SPUID").ToString & "|" & dtCurrent.Rows(rowIndex).Item("DistTypeID").ToString
            DistGroupID = dtCurrent.Rows(rowIndex).Item("DistGroupID").ToString
            combinationsWith_spG_not_N_dTG.Add(selectKey, DistGroupID)
        Next
        ' Rows.Clear keeps the columns, so dtCurrent is reused to hold only the rows that are
        ' still missing.
        dtCurrent.Rows.Clear()

        For rowIndex = 0 To dtAllCombo.Rows.Count - 1
            'begin finding combos in link table, but not in dtCurrent
            'SelectKey is the combination of the SPUId and Disturbance type
            selectKey = dtAllCombo.Rows(rowIndex).Item("SPUID").ToString & "|" & dtAllCombo.Rows(rowIndex).Item("DistTypeID").ToString

            ' determine which combos in SPU, Dist Lookup Table (dt) are not in dtCurrent
            If combinationsWith_spG_not_N_dTG(selectKey) Is Nothing OrElse combinationsWith_spG_not_N_dTG(selectKey).ToString.Trim = "" Then


                ' A pair absent from the scenario, or with a blank group, gets the SPU ID as its
                ' group; for example, SPU 12 and type 5 give the row 12, 5, 12.
                nextRow = dtCurrent.NewRow
                nextRow.Item("SPUID") = dtAllCombo.Rows(rowIndex).Item("SPUID")
                nextRow.Item("DistTypeID") = dtAllCombo.Rows(rowIndex).Item("DistTypeID")
                nextRow.Item("DistGroupID") = dtAllCombo.Rows(rowIndex).Item("SPUID")
                dtCurrent.Rows.Add(nextRow)
            End If
        Next
        ' The command builder derives the INSERT from this SELECT. GetChanges holds only the added
        ' rows and is Nothing when no pair was missing, in which case Update is skipped.
        adp = New OleDb.OleDbDataAdapter("Select * from tblDisturbanceGroup", _poDB.getConnection)
        cmdBuilder = New OleDb.OleDbCommandBuilder(adp)
        Try
            _poDB.ConnectDB()
            Dim changes As DataTable = dtCurrent.GetChanges
            If changes IsNot Nothing Then
                adp.Update(changes)
            End If
            dtCurrent.AcceptChanges()
        Catch ex
            ' A failure while saving is rethrown with a resource message ahead of the original
            ' text, and the Finally disconnects either way.
            Throw New Exception([Global].StringUtilities.GetStringResource("PostLoaderError36") & ControlChars.NewLine & ex.Message)
        Finally
            _poDB.DisConnectDB()
        End Try

    End Sub

    ''' <summary>
    ''' Moves the progress bar one step per saved row, within the range set by
    ''' OnDataSetTableUpdating.
    ''' </summary>
    Protected Sub OnDataSetRowUpdated()
        _loaderGui.FileIncrement()
    End Sub

    ''' <summary>
    ''' Called as each RRDB table is about to be saved. The file bar is reset to run from 0 to the
    ''' table's row count (500 rows give 0 to 500), and OnDataSetRowUpdated then moves it one step
    ''' per row.
    ''' </summary>
    Protected Sub OnDataSetTableUpdating(ByVal nextTable As String, ByVal nextTableNumRows As Integer)
        'declare a dummy copy to avoid multiple calls to the Ui Thread. 
        '...when runing in a multithreaded operation, the multiple callbacks messsed up the model 
        Dim frmLoaderGUI As frmLoader = _loaderGui
        With frmLoaderGUI
            .setTotalLabel("Updating database...")
            .setFileLabel("Updating table " & nextTable & "...")
            .FileMinMax(0, nextTableNumRows)
            .FileProgress(0)
        End With
        ' DoEvents lets the form repaint the new labels before the next table is written.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The translator reports how far through the current file it is, on the 0 to 100 range set by
    ''' OnFileOpening.
    ''' </summary>
    Protected Sub OnRecordRead(ByVal Percentage As Integer)
        _loaderGui.FileProgress(Percentage)
    End Sub

    ''' <summary>
    ''' Called as each output file is opened: the file bar restarts at 0 of 100, and the total bar
    ''' advances one step per file.
    ''' </summary>
    Protected Sub OnFileOpening(ByVal fileName As String)
        'declare a dummy copy to avoid multiple calls to the Ui Thread. It messes up the thread.
        Dim frmLoaderGUI As frmLoader = _loaderGui
        With frmLoaderGUI
            .setTotalLabel("Converting data...")
            .setFileLabel("Converting file " & fileName & "...")
            .FileMinMax(0, 100)
            .FileProgress(0)
            .TotalIncrement()
        End With
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Asks for confirmation with No as the default answer; only Yes changes anything.
    ''' </summary>
    Private Sub OnCancelThreadRequested()
        'Safely cancel reading from reader and database.
        'In the meantime, inform the user ("Please wait while post-processing is cancelled...")
        'In the meantime, disable any buttons to avoid GUI crashes or errors.
        If Log.getInstance.showMessage([Global].StringUtilities.GetStringResource("CancelLoader"), [Global].StringUtilities.GetStringResource("PostProcessorLoader"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
            ' StopRequested asks the translator to stop. doLoad's poll loop ends once
            ' doTranslation returns, and the CancelRequested state then sends the load to RollBack
            ' instead of saving.
            _state = LoaderState.CancelRequested
            _transMan.StopRequested = True
            Dim frmLoaderGUI As frmLoader = Me._loaderGui
            With frmLoaderGUI
                ' Both buttons are disabled so neither a second cancel nor a new load can start
                ' while the background call winds down, and the progress label shows a cancelling
                ' message.
                .btnCancel.Enabled = False
                .btnLoad.Enabled = False
                .lblTotalProgress.Text = [Global].StringUtilities.GetStringResource("CancellingProcess")
            End With
        End If
    End Sub


    ''' <summary>
    ''' Each permission helper builds a FileIOPermission and calls Demand, and any exception from
    ''' either step, such as one caused by a malformed path, yields False. This one demands all
    ''' access on the directory that holds the given file.
    ''' </summary>
    Private Function FileReadWritePermissions(ByVal strFileNameAndPath As String) As Boolean
        Dim filePerms As Security.Permissions.FileIOPermission
        Dim fileinfo As IO.FileInfo
        Try
            fileinfo = New IO.FileInfo(strFileNameAndPath)
            filePerms = New Security.Permissions.FileIOPermission(Security.Permissions.FileIOPermissionAccess.AllAccess, fileinfo.DirectoryName)
            filePerms.Demand()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Demands read access only, as needed to read the CBM output files.
    ''' </summary>
    Private Function FolderReadPermissions(ByVal strFolderPath As String) As Boolean
        Dim filePerms As Security.Permissions.FileIOPermission
        Try
            filePerms = New Security.Permissions.FileIOPermission(Security.Permissions.FileIOPermissionAccess.Read, strFolderPath)
            filePerms.Demand()
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Demands all access on the folder, since a new RRDB is created and written there.
    ''' </summary>
    Private Function FolderReadWritePermissions(ByVal strFolderPath As String) As Boolean
        Dim fileperms As Security.Permissions.FileIOPermission
        Try
            fileperms = New Security.Permissions.FileIOPermission(Security.Permissions.FileIOPermissionAccess.AllAccess, strFolderPath)
            fileperms.Demand()
        Catch ex As Exception
            Return False
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Each member is a distinct bit, so several steps combine in one value. For example,
    ''' NewRrdbCreated (32), RunResultsDBNamePathSet (64) and HasWrittenTextFileDataToDataSource
    ''' (8192) give 8288, and RollBack tests each bit with And.
    ''' </summary>
    <Flags()> _
    Private Enum RollbackStateValue
        'Represents changes made to the database ("this") that can occur without regard to mods to the new run results database(RRDB).
        ReadyForNewRun = 0
        ArchIndDataSetModified = 1
        RulesVersionSetArchInd = 2
        InsertedAllSpusToArchiveIndex = 4

        ExistingDBOverwritten = 8
        'This represents action taken on the RRDB *file*, sometimes qualified by the presence of a user-created RRDB.
        NewRrdbDirCreated = 16
        NewRrdbCreated = 32
        'RunResultsDBNamePathSet is more complex than the NewRrdbDirCreated and NewRrdbCreated, because it could be
        'either a "new run" (in which the RRDB gets created) or a "partial run" (in which the RRDB *may* exist 
        'but that is not readily apparent without looking into t_ArchiveIndex for the proper record), so it is qualified
        'by other settings.
        RunResultsDBNamePathSet = 64
        'The RRDB file is more complex than the NewRrdbDirCreated and NewRrdbCreated or HasWrittenTextFileDataToDataSource, because it could be
        'either a "new run" (in which the RRDB gets created) or a "partial run" (in which the RRDB *may* exist 
        'but that is not readily apparent without looking into t_ArchiveIndex for the proper record), so it is qualified
        'by other settings.
        TempBackupCreated = 128
        SetSPUsProcessedThisTimePostProc = 256
        SetSPUsProcessedThisTimeArchInd = 512
        'AllSPUsProcessed switch has been turned on so all modification to the db should be scrapped

        AllSPUsProcessedHandled = 1024
        ArchIndDataSaved = 2048
        CancelThreadRequestedEventHandlerAdded = 4096

        'db has been updated all six tblBlahBlue with current run data

        HasWrittenTextFileDataToDataSource = 8192
    End Enum

    ''' <summary>
    ''' Undoes what _rollbackState records, archive index first and files second. It returns False
    ''' if any step throws, leaving the flags as they were; a True return resets them to zero.
    ''' </summary>
    Public Function RollBack() As Boolean
        ' Counts steps that cannot be undone here and are only logged for the user, such as an
        ' overwritten RRDB or a created folder.
        Dim actionCount As Integer = 0
        ' The cancel handler is detached only if doLoad attached it.
        If (_rollbackState And RollbackStateValue.CancelThreadRequestedEventHandlerAdded) <> 0 Then
            RemoveHandler _loaderGui.CancelThreadRequested, AddressOf OnCancelThreadRequested
        End If

        ' Just the archIndx scenerios that can conduct a roll back
        Dim archIndChanges As RollbackStateValue = (_rollbackState And RollbackStateValue.RulesVersionSetArchInd) Or (_rollbackState And RollbackStateValue.InsertedAllSpusToArchiveIndex) _
           Or (_rollbackState And RollbackStateValue.RunResultsDBNamePathSet) Or (_rollbackState And RollbackStateValue.SetSPUsProcessedThisTimeArchInd) Or _
           (_rollbackState And RollbackStateValue.AllSPUsProcessedHandled)
        ' archIndChanges keeps only the archive-index bits; for example, RulesVersionSetArchInd
        ' (2) with RunResultsDBNamePathSet (64) gives 66. Any non-zero mask means the archive
        ' index has something to undo.
        Try
            If archIndChanges <> RollbackStateValue.ReadyForNewRun AndAlso _archInd Is Nothing Then
                ArchiveIndexDB.GetInstance()
            End If

            ' ArchIndDataSaved is set in doLoad just before the flags are reset to zero, so this
            ' branch runs only when a failure falls between those two steps. Saved changes are
            ' reversed field by field and saved again; unsaved ones are simply discarded below.
            If (_rollbackState And RollbackStateValue.ArchIndDataSaved) <> 0 Then
                If (_rollbackState And RollbackStateValue.AllSPUsProcessedHandled) <> 0 Then
                    ' A partial run re-inserts all SPUs and sets their switches before
                    ' AllSPUsProcessed is cleared.
                    If _isPartialRun Then
                        _archInd.InsertAllSPUsForThisRun(_allSPUs)
                        _archInd.UpdateSpuProcessedSwitches(_allSPUs, True)
                    End If
                    _archInd("AllSPUsProcessed") = False
                End If
                If (_rollbackState And RollbackStateValue.SetSPUsProcessedThisTimeArchInd) <> 0 Then
                    _archInd.UpdateSpuProcessedSwitches(_spusProcessedThisTime, False)
                End If
                If (_rollbackState And RollbackStateValue.RunResultsDBNamePathSet) <> 0 Then
                    _archInd("RunResultsNameAndPath") = String.Empty
                End If
                If (_rollbackState And RollbackStateValue.InsertedAllSpusToArchiveIndex) <> 0 Then
                    _archInd.DeleteAllSpuRecordsThisRun()
                End If
                If (_rollbackState And RollbackStateValue.RulesVersionSetArchInd) <> 0 Then
                    _archInd("RulesVersionID") = DBNull.Value
                End If
                'If you call update then you need to call save. Update only makes the updates to the data set.
                _archInd.SaveDataSet()
            ElseIf archIndChanges <> 0 Then
                ' Nothing has been saved yet, so pending dataset changes are thrown away.
                _archInd.UndoDataSetChanges()
            End If


            ' A new RRDB is deleted. A folder created for it stays in place and is only logged and
            ' counted.
            If (_rollbackState And RollbackStateValue.NewRrdbCreated) <> 0 Then
                If IO.File.Exists(_runResultsNameAndPath) Then
                    IO.File.Delete(_runResultsNameAndPath)
                End If
                If (_rollbackState And RollbackStateValue.NewRrdbDirCreated) <> 0 Then
                    Dim folderPerms As New IO.FileInfo(_runResultsNameAndPath)
                    Log.WriteLine(String.Format([Global].StringUtilities.GetStringResource("FileNOtDeleted"), _runID, folderPerms.DirectoryName), LogIcons.Errors)
                    actionCount += 1
                End If
            Else
                'GP ticket #562 fix 
                If (_rollbackState And RollbackStateValue.HasWrittenTextFileDataToDataSource) <> 0 Then
                    ' An existing RRDB that was written to is replaced by its backup, at the path
                    ' the form holds. Without a backup, the LoaderException lands in the Catch
                    ' below and the rollback reports failure.
                    If Not IO.File.Exists(_tempBackup) Then
                        Throw New LoaderException(String.Format([Global].StringUtilities.GetStringResource("PostLoaderError38"), _loaderGui.RunResultsNameAndPath, _runID))
                    End If
                    IO.File.Delete(_loaderGui.RunResultsNameAndPath)
                    IO.File.Copy(_tempBackup, _loaderGui.RunResultsNameAndPath)

                Else
                    ' Only processed switches were written to the existing RRDB. They are cleared,
                    ' and the RRDB is opened first if doLoad never opened it.
                    If (_rollbackState And RollbackStateValue.SetSPUsProcessedThisTimePostProc) <> 0 Then
                        If _poDB Is Nothing Then
                            _poDB = New DestDB(PostOptions.ConnectionStringWithoutPath & _loaderGui.RunResultsNameAndPath)
                        End If
                        _poDB.SetSPUsProcessedThisTime(_spusProcessedThisTime, False)
                    End If
                End If
                ' The backup is deleted after a restore, or when it was never needed, and its path
                ' is cleared so Initialize does not try again.
                If (_rollbackState And RollbackStateValue.TempBackupCreated) <> 0 Then
                    IO.File.Delete(_tempBackup)
                    _tempBackup = String.Empty
                End If
            End If

        Catch ex As Exception
            ' On any failure the log is shown, the user sees the error and any count of manual
            ' steps, ExceptionState becomes Fatal, and False is returned. Several callers then set
            ' NeedsAnIssue and throw.
            Log.WriteLine(String.Format([Global].StringUtilities.GetStringResource("ExceptionOccuredWhileRollingBack"), _runID) & ControlChars.NewLine & ControlChars.NewLine & ex.Message, LogIcons.Errors)
            Log.Show(Nothing)
            Log.getInstance.showMessage(String.Format([Global].StringUtilities.GetStringResource("ExceptionOccuredWhileRollingBack"), _runID) & ControlChars.NewLine & ControlChars.NewLine & ex.Message & ControlChars.NewLine & ControlChars.NewLine & [Global].StringUtilities.GetStringResource("unUsableFeature"), [Global].StringUtilities.GetStringResource("RollBackError"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            If actionCount > 0 Then
                Log.getInstance.showMessage(String.Format([Global].StringUtilities.GetStringResource("nonRollBackItems"), actionCount), [Global].StringUtilities.GetStringResource("LogWindowNotification"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ExceptionState.State = ExceptionState.ExceptionStateValues.Fatal
            Return False
        End Try
        ' An RRDB overwritten during database validation was already deleted and cannot be
        ' restored here, so the log tells the user to recover it.
        If (_rollbackState And RollbackStateValue.ExistingDBOverwritten) <> 0 Then
            Log.WriteLine(String.Format([Global].StringUtilities.GetStringResource("RestoreFromRecycleBin"), _runID), LogIcons.Errors)
            actionCount += 1
        End If
        ' Flags are cleared so a second RollBack finds nothing to undo.
        _rollbackState = RollbackStateValue.ReadyForNewRun
        If actionCount > 0 Then
            Log.getInstance.showMessage(String.Format([Global].StringUtilities.GetStringResource("nonRollBackItems"), actionCount), [Global].StringUtilities.GetStringResource("LogWindowNotification"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Log.Show(Nothing)
        End If

        Return True
    End Function

    ''' <summary>
    ''' Lets a caller close the translator's current file; nothing happens before doLoad has created
    ''' a translator.
    ''' </summary>
    Public Sub CloseLastFile()
        If Not _transMan Is Nothing Then
            _transMan.CloseLastFile()
        End If
    End Sub

    ''' <summary>
    ''' Picks the first free backup name in the RRDB's folder. For run.mdb that is Temp Backup of
    ''' run.mdb, then Temp Backup 1 of run.mdb, Temp Backup 2 of run.mdb and so on.
    ''' </summary>
    Private Function GetTempBackupName(ByVal fileNameAndPath As String) As String
        Dim currentFolderInfo As New IO.FileInfo(fileNameAndPath)
        If IO.File.Exists(currentFolderInfo.DirectoryName & "\Temp Backup of " & currentFolderInfo.Name) Then
            Dim count As Integer = 1
            Do While IO.File.Exists(currentFolderInfo.DirectoryName & "\Temp Backup " & count & " of " & currentFolderInfo.Name)
                count += 1
            Loop
            Return currentFolderInfo.DirectoryName & "\Temp Backup " & count & " of " & currentFolderInfo.Name
        Else
            Return currentFolderInfo.DirectoryName & "\Temp Backup of " & currentFolderInfo.Name
        End If
    End Function

    ''' <summary>
    ''' Matches TranslatorManager.doTranslation, so doLoad can call it through BeginInvoke, passing
    ''' Nothing for the callback and state after the three arguments.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlComment( _
        "Specifies the signature for an asynchronous call to TranslatorManager.doTranslation.", _
        "" _
         )> _
    Public Delegate Sub TranslationDelegate(ByVal archIndex As ArchiveIndexDB, ByVal classifierObject As classifiers, ByVal rrdbPathAndName As String)

    ''' <summary>
    ''' cancelEvent True tells frmLoader to cancel the output-directory validation. The path is the
    ''' RRDB path found for the run, or empty.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlComment( _
        "Specifies the signature for handlers of the CBMOutputDirectoryValidated event.", _
        "" _
         )> _
    Public Delegate Sub CBMOutputDirectoryValidatedEventHandler( _
        ByVal runResultsDBNameAndPath As String, _
        ByVal cancelEvent As Boolean)

    ''' <summary>
    ''' cancelEvent True tells frmLoader to cancel validation of the RRDB path.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlComment( _
        "Specifies the signature for handlers of the RrDatabaseValidated event.", _
        "" _
         )> _
    Public Delegate Sub RrDatabaseValidatedEventHandler( _
      ByVal cancelEvent As Boolean)

    ''' <summary>
    ''' States of a load. The shared _state holds one of these values, and doLoad tests for
    ''' CancelRequested after the translation call ends.
    ''' </summary>
    Enum LoaderState
        Initializing = 0
        ReadyForNewRun = 1
        OutputDirTextboxHasText = 2
        RunResultsDBTextboxHasText = 3
        RunResultsDBTextboxValidated = 4
        PreparingToTranslate = 5
        Translating = 6
        CancelRequested = 7
        CleaningUp = 8
    End Enum

End Class
