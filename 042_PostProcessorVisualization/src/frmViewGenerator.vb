' Modal progress dialog that builds chart panels for selected IVU GUIDs and run-result databases
' on a worker thread. GenerateGraphs starts an elapsed-time timer and the thread, then blocks in
' ShowDialog; the thread runs CacheAll and Generate, reporting progress by writing the Title,
' TaskPerformed and PBar fields and marshalling UpdateGUI onto the UI thread with Invoke. The two
' compare flags pick one of four modes, which decide how many panels are built and whether single
' items or whole arrays go to frmChartFX.GetPanelToDisplay. When the thread ends it invokes
' Finished, which fills the panels again and closes the dialog; callers read them through
' GetGraphs.
Imports Microsoft.Data.Odbc

Imports PostProcessorVisualization.Base
Imports PostProcessorVisualization.Base.DBTranslator

Imports PostProcessorVisualization.Global

Imports System.Threading
Imports PostProcessorVisualization.Base.QueryEngine

Imports Logger.Log

Public Class frmViewGenerator

#Region " Constructors "

    ''' <summary>
    ''' The arrays are kept as given; Generate shows a message and builds nothing when either is
    ''' Nothing or empty.
    ''' </summary>
    Public Sub New(ByVal compareViews As Boolean, ByVal compareRRDBs As Boolean, ByVal ivuGUIDs As Guid(), ByVal rrdbDesc As DBDesc())
        MyBase.New()

        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        _ivuGUIDs = ivuGUIDs
        _rrdbs = rrdbDesc
        _compareViews = compareViews
        _compareRRDBs = compareRRDBs
    End Sub

#End Region

#Region " Delegate methods "

    ''' <summary>
    ''' Both delegates are created once per form and passed to Invoke from the worker thread, since
    ''' UpdateGUI and Finished touch controls owned by the UI thread.
    ''' </summary>
    Delegate Sub UpdateProgressForm()
    Dim updateProgress As UpdateProgressForm = _
                     New UpdateProgressForm(AddressOf UpdateGUI)
    Delegate Sub CloseDialogDelegate()
    Dim closeDialog As CloseDialogDelegate = _
                     New CloseDialogDelegate(AddressOf Finished)

    ''' <summary>
    ''' Runs on the UI thread; starting the index from zero, it walks the same mode loops as
    ''' Generate, storing each panel over the matching slot in _graphs, then sets DialogResult OK,
    ''' which ends the ShowDialog call in GenerateGraphs. In mode 4 it builds only when _graphs has
    ''' been allocated.
    ''' </summary>
    Public Sub Finished()
        Dim ivuGUID As Guid
        Dim rrdb As DBDesc
        Dim i As Integer

        _indexOfCurrentlyGeneratedGraph = 0
        Select Case GetCompareMode()
            Case 1
                For Each ivuGUID In _ivuGUIDs
                    _ivuGUID = ivuGUID

                    For Each rrdb In _rrdbs
                        _rrdb = rrdb

                        'compare none
                        CompareNone()

                        _indexOfCurrentlyGeneratedGraph = _indexOfCurrentlyGeneratedGraph + 1
                    Next
                Next
            Case 2
                For Each ivuGUID In _ivuGUIDs
                    _ivuGUID = ivuGUID
                    'compare db
                    CompareDB()

                    _indexOfCurrentlyGeneratedGraph = _indexOfCurrentlyGeneratedGraph + 1
                Next
            Case 3
                For Each rrdb In _rrdbs
                    _rrdb = rrdb
                    'comapre ivu
                    CompareIVU()

                    _indexOfCurrentlyGeneratedGraph = _indexOfCurrentlyGeneratedGraph + 1
                Next
            Case 4
                'compare ivu and rrdb
                If _graphs IsNot Nothing Then CompareIVUnDB()
        End Select

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Mode numbers: 1 neither flag, 2 RRDBs only (one graph per IVU), 3 views only (one graph per
    ''' RRDB), 4 both (a single graph). The four branches cover every flag combination.
    ''' </summary>
    Private Function GetCompareMode() As Integer
        If Not _compareViews AndAlso Not _compareRRDBs Then
            'compare none
            Return 1
        ElseIf Not _compareViews AndAlso _compareRRDBs Then
            'compare db
            Return 2
        ElseIf _compareViews AndAlso Not _compareRRDBs Then
            'comapre ivu
            Return 3
        ElseIf _compareViews AndAlso _compareRRDBs Then
            'compare all
            Return 4
        End If
    End Function

    ''' <summary>
    ''' Copies the shared progress fields onto the controls; the bar's bounds are rewritten only
    ''' when they differ, ResetProgress is a one-shot flag cleared here, and every call advances the
    ''' bar one step.
    ''' </summary>
    Private Sub UpdateGUI()
        Me.Text = Title
        Me.lblPBarTitle.Text = TaskPerformed

        'don't change progressbar anymore
        'to avoid ugly progress bars
        If pbar.Minimum <> PBarMin Or _
           pbar.Maximum <> PBarMax Or _
           pbar.Step <> PBarStep Then

            pbar.Minimum = PBarMin
            pbar.Maximum = PBarMax
            pbar.Step = PBarStep
        End If

        If ResetProgress Then
            ResetProgress = False
            pbar.Value = 0
        End If

        pbar.PerformStep()
    End Sub

    Private Sub ApplyTitle()
        Me.Text = Title
    End Sub

#End Region

#Region " Properties "

    Private _compareViews As Boolean
    Private _compareRRDBs As Boolean
    Private _startTime As DateTime
    Private _thread As Thread

    Private _ivuGUID As Guid
    Private _ivuGUIDs As Guid()

    Private _rrdb As DBDesc
    Private _rrdbs As DBDesc()

    ''' <summary>
    ''' Slot in _graphs for the panel being built; Generate relies on it starting at zero, and
    ''' Finished resets it before its own pass.
    ''' </summary>
    Private _indexOfCurrentlyGeneratedGraph As Integer
    Private _graphs As System.Windows.Forms.Panel()

    ''' <summary>
    ''' Shows hours, minutes and seconds of the elapsed time, e.g. 1 h 2 min 5 s as "Time Elapsed:
    ''' 01:02:05"; TimeSpan.Hours leaves out whole days.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Get the current time
        Dim difference As TimeSpan = DateTime.Now.Subtract(_startTime)
        lblTime.Text = String.Format("Time Elapsed: {0,2:00}:{1,2:00}:{2,2:00}", _
                          difference.Hours, difference.Minutes, difference.Seconds)
    End Sub

    ''' <summary>
    ''' Progress state written by the worker thread and read by UpdateGUI on the UI thread.
    ''' </summary>
    Private Title As String = ""
    Private TaskPerformed As String = ""
    Private PBarMin As Integer = 0
    Private PBarMax As Integer = -1
    Private PBarStep As Integer = 1
    Private ResetProgress As Boolean = False

#End Region

#Region " Handling window "

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If Not IsNothing(_thread) AndAlso _thread.IsAlive Then _thread.Abort()
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel ends the dialog with DialogResult.Cancel; this handler also aborts a running worker
    ''' for closes that do not go through the Cancel button.
    ''' </summary>
    Private Sub frmViewGenerator_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If Not IsNothing(_thread) AndAlso _thread.IsAlive Then _thread.Abort()
    End Sub

#End Region

#Region " Showing & Threading "

    Public Sub GenerateGraphs()
        Me.CenterToParent()
        _startTime = Now
        Timer1.Start()

        ' Reading Handle makes the window handle exist before the worker thread starts, since the
        ' worker's Me.Invoke calls need one.
        Dim hwnd As IntPtr = Me.Handle
        _thread = New Thread(AddressOf Run)
        _thread.Start()

        ' Blocks until Finished or a cancel closes the form; the panels are then available through
        ' GetGraphs.
        Dim res As DialogResult = Me.ShowDialog
    End Sub

    ''' <summary>
    ''' Worker-thread entry point; the final Invoke hands control back to the UI thread.
    ''' </summary>
    Public Sub Run()
        CacheAll()
        Generate()
        Me.Invoke(closeDialog)
    End Sub

    Public Function GetGraphs() As System.Windows.Forms.Panel()
        Return _graphs
    End Function

    Private Sub CacheAll()
        Dim i As Integer = 1

        Title = "Caching source data tables..."
        ResetProgress = True
        TaskPerformed = ""
        PBarMin = 0
        ' One step per IVU/RRDB pair, e.g. 2 GUIDs and 3 databases give a maximum of 6 and
        ' messages numbered 1 to 6.
        PBarMax = _ivuGUIDs.Length * _rrdbs.Length
        PBarStep = 1
        Me.Invoke(updateProgress)

        ' Using the fields as loop variables leaves _ivuGUID and _rrdb holding the last pair after
        ' the loops.
        For Each _ivuGUID In _ivuGUIDs
            For Each _rrdb In _rrdbs
                TaskPerformed = String.Format(StringUtilities.GetStringResource("PostVisCachingTables"), _
                                              i, _
                                              pbar.Maximum)
                Me.Invoke(updateProgress)
                i = i + 1
            Next
        Next
    End Sub

    Private Sub Cache(ByVal cn As OdbcConnection, ByVal sqlString As String)
        ' Results are keyed by connection and SQL text, so a query already in QueryCache is not
        ' run again.
        If Not QueryCache.GetInstance.Exists(cn, sqlString) Then
            '
            ' Fill the data table.
            '
            Dim da As OdbcDataAdapter
            Dim dt As DataTable
            Dim odbcEx As OdbcException

            dt = New DataTable
            da = New OdbcDataAdapter(sqlString, cn)
            Try
                da.Fill(dt)
            Catch odbcEx
                ' The failure is written to the log with the message, query and connection string,
                ' then shown to the user; execution continues to the cache step below.
                WriteLine(String.Format("Error while retrieving data from the run results database: {0}" & _
                                        vbCrLf & vbCrLf & _
                                        "(query '{1}', connecting via '{2}')", _
                                        odbcEx.Message, _
                                        sqlString, _
                                        cn.ConnectionString), _
                           Logger.EnumModule.LogIcons.Error)
                MessageBox.Show(odbcEx.Message)
            End Try

            '
            ' Add to cache.
            '
            QueryCache.GetInstance.Add(cn, sqlString, dt)
        End If
    End Sub

    Private Sub Generate()
        ' Both selections must be present and non-empty; otherwise the user is told nothing was
        ' selected and _graphs stays Nothing.
        If _ivuGUIDs IsNot Nothing AndAlso _rrdbs IsNot Nothing AndAlso _ivuGUIDs.Length > 0 AndAlso _rrdbs.Length > 0 Then

            ResetProgress = True
            Title = "Generating graphs..."
            TaskPerformed = ""
            PBarMin = 0
            PBarMax = _ivuGUIDs.Length * _rrdbs.Length
            PBarStep = 1
            Me.Invoke(updateProgress)

            Me.Invoke(New UpdateProgressForm(AddressOf ApplyTitle))
            ' Each case sizes the bar and _graphs to the number of panels it builds: for 2 GUIDs
            ' and 3 databases, mode 1 builds 6, mode 2 builds 2, mode 3 builds 3 and mode 4 builds
            ' 1.
            Select Case GetCompareMode()

                Case 1
                    PBarMax = _ivuGUIDs.Length * _rrdbs.Length
                    ReDim _graphs(PBarMax - 1)
                    For Each _ivuGUID In _ivuGUIDs
                        For Each _rrdb In _rrdbs
                            TaskPerformed = StringUtilities.GetStringResource("PostVisGeneratingGraph") & " " & _
                              CStr(_indexOfCurrentlyGeneratedGraph + 1) & " & / " & CStr(PBarMax)
                            Me.Invoke(updateProgress)
                            'compare none
                            CompareNone()
                            _indexOfCurrentlyGeneratedGraph = _indexOfCurrentlyGeneratedGraph + 1
                        Next
                    Next
                Case 2
                    PBarMax = _ivuGUIDs.Length
                    Me.Invoke(updateProgress)
                    ReDim _graphs(PBarMax - 1)
                    For Each _ivuGUID In _ivuGUIDs
                        TaskPerformed = StringUtilities.GetStringResource("PostVisGeneratingGraph") & " " & _
                          CStr(_indexOfCurrentlyGeneratedGraph + 1) & " & / " & CStr(PBarMax)
                        Me.Invoke(updateProgress)
                        'compare db
                        CompareDB()
                        _indexOfCurrentlyGeneratedGraph = _indexOfCurrentlyGeneratedGraph + 1
                    Next

                Case 3
                    PBarMax = _rrdbs.Length
                    Me.Invoke(updateProgress)
                    ReDim _graphs(PBarMax - 1)
                    For Each _rrdb In _rrdbs
                        TaskPerformed = StringUtilities.GetStringResource("PostVisGeneratingGraph") & " " & _
                          CStr(_indexOfCurrentlyGeneratedGraph + 1) & " & / " & CStr(PBarMax)
                        Me.Invoke(updateProgress)
                        'comapre ivu
                        CompareIVU()

                        _indexOfCurrentlyGeneratedGraph = _indexOfCurrentlyGeneratedGraph + 1
                    Next

                Case 4
                    PBarMax = 1
                    Me.Invoke(updateProgress)
                    ReDim _graphs(PBarMax - 1)
                    TaskPerformed = StringUtilities.GetStringResource("PostVisGeneratingGraph") & " " & _
                      CStr(_indexOfCurrentlyGeneratedGraph + 1) & " & / " & CStr(pbar.Maximum)
                    Me.Invoke(updateProgress)
                    'compare ivu and rrdb
                    CompareIVUnDB()
                    _indexOfCurrentlyGeneratedGraph = _indexOfCurrentlyGeneratedGraph + 1

            End Select

        Else
            MsgBox(StringUtilities.GetStringResource("NoIVUorRRDBselected"))
        End If
    End Sub

    ''' <summary>
    ''' One panel per pair: the current IVU against the current database.
    ''' </summary>
    Private Sub CompareNone()
        Dim graphPanel As Panel = frmChartFX.GetPanelToDisplay(_ivuGUID, _rrdb)
        _graphs.SetValue(graphPanel, _indexOfCurrentlyGeneratedGraph)
    End Sub

    ''' <summary>
    ''' One panel for the current IVU across all databases.
    ''' </summary>
    Private Sub CompareDB()
        Dim graphPanel As Panel = frmChartFX.GetPanelToDisplay(_ivuGUID, _rrdbs)
        _graphs.SetValue(graphPanel, _indexOfCurrentlyGeneratedGraph)
    End Sub

    ''' <summary>
    ''' One panel for all IVUs against the current database.
    ''' </summary>
    Private Sub CompareIVU()
        Dim graphPanel As Panel = frmChartFX.GetPanelToDisplay(_ivuGUIDs, _rrdb)
        _graphs.SetValue(graphPanel, _indexOfCurrentlyGeneratedGraph)
    End Sub

    ''' <summary>
    ''' A single panel with every IVU against every database, stored at index 0 when reached from
    ''' Generate.
    ''' </summary>
    Private Sub CompareIVUnDB()
        Dim graphPanel As Panel = frmChartFX.GetPanelToDisplay(_ivuGUIDs, _rrdbs)
        _graphs.SetValue(graphPanel, _indexOfCurrentlyGeneratedGraph)
    End Sub

#End Region

End Class
