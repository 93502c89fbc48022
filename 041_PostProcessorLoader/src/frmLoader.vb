''' <summary>The loader window: output folder, simulation and results DB to load into, with file and total progress and cancel.</summary>
Public Class frmLoader
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtOutputDir As New TextBox
    Friend WithEvents txtSimID As New TextBox
    Friend WithEvents txtDatabase As New TextBox
    Friend WithEvents btnBrowseOutputDir As New Button
    Friend WithEvents btnBrowseDatabase As New Button
    Friend WithEvents btnLoad As New Button
    Friend WithEvents btnCancel As New Button
    Friend pbFile As New ProgressBar
    Friend pbTotal As New ProgressBar
    Friend lblFileProgress As New Label
    Friend lblTotalProgress As New Label
    ''' <summary>
    ''' Set through setProcessor. Because it is declared WithEvents, the processor's validation
    ''' events reach OnOutputDirectoryValidated and OnRrDatabaseValidated below.
    ''' </summary>
    Private WithEvents _processor As Loader
    ''' <summary>
    ''' True only after the user picks a file in the database save dialog. PrepareForNewRun sets it
    ''' back to False.
    ''' </summary>
    Private _choseRrDbByBrowsing As Boolean
    ''' <summary>
    ''' The processor's validated events write this flag, and btnLoad_Click reads it right after
    ''' each RaiseEvent. A handler therefore has to set it before RaiseEvent returns.
    ''' </summary>
    Private _cancelValidation As Boolean

    Public Event OutputDirectoryValidating(ByVal cbmOutputDirectory As String, ByVal simID As Integer)
    Public Event RrDatabaseValidateRequested(ByVal rrDbNameAndPath As String)
    Public Event LoadRequested()
    Public Event CancelThreadRequested()

    Public Sub New()
        Text = "Load Results"
        ClientSize = New Size(520, 230)
        FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Dim y As Integer = 12
        ' Each row holds label text, a text box and an optional browse button. Rows start at y =
        ' 12 and step 30 pixels, so they sit at 12, 42 and 72, above the progress controls placed
        ' from 104 on.
        For Each row As Object() In New Object()() {New Object() {"Output folder:", txtOutputDir, btnBrowseOutputDir}, New Object() {"Simulation ID:", txtSimID, Nothing}, New Object() {"Results DB:", txtDatabase, btnBrowseDatabase}}
            Controls.Add(New Label With {.Text = CStr(row(0)), .Location = New Point(12, y + 3), .Size = New Size(90, 20)})
            Dim box As TextBox = CType(row(1), TextBox)
            box.Location = New Point(105, y) : box.Size = New Size(330, 20)
            Controls.Add(box)
            If row(2) IsNot Nothing Then
                Dim b As Button = CType(row(2), Button)
                b.Text = "..." : b.Location = New Point(440, y - 1) : b.Size = New Size(68, 23)
                Controls.Add(b)
            End If
            y += 30
        Next
        lblFileProgress.Location = New Point(12, 104) : lblFileProgress.Size = New Size(496, 18)
        pbFile.Location = New Point(12, 122) : pbFile.Size = New Size(496, 16)
        lblTotalProgress.Location = New Point(12, 144) : lblTotalProgress.Size = New Size(496, 18)
        ' The total bar starts at Maximum 1 because TotalIncrement grows the maximum as work
        ' arrives, rather than needing the count in advance.
        pbTotal.Location = New Point(12, 162) : pbTotal.Size = New Size(496, 16) : pbTotal.Maximum = 1
        btnLoad.Text = "Load" : btnLoad.Location = New Point(352, 194) : btnLoad.Size = New Size(75, 25)
        btnCancel.Text = "Cancel" : btnCancel.Location = New Point(433, 194) : btnCancel.Size = New Size(75, 25)
        Controls.AddRange(New Control() {lblFileProgress, pbFile, lblTotalProgress, pbTotal, btnLoad, btnCancel})
    End Sub

    Public Sub New(ByVal cbmOutputDir As String, ByVal rrdbPathAndName As String)
        Me.New()
        txtOutputDir.Text = cbmOutputDir
        txtDatabase.Text = rrdbPathAndName
    End Sub

    Public Sub setProcessor(ByVal processor As Loader)
        _processor = processor
    End Sub

    Public ReadOnly Property ChoseRrDbByBrowsing() As Boolean
        Get
            Return _choseRrDbByBrowsing
        End Get
    End Property

    Public ReadOnly Property RunResultsNameAndPath() As String
        Get
            Return txtDatabase.Text.Trim
        End Get
    End Property

    Public Sub PrepareForNewRun()
        ' This flag is reset on the calling thread. The control resets below go through OnUi.
        _choseRrDbByBrowsing = False
        OnUi(Sub()
                 lblFileProgress.Text = "" : lblTotalProgress.Text = ""
                 pbFile.Value = 0 : pbTotal.Value = 0 : pbTotal.Maximum = 1
                 btnLoad.Enabled = True : btnCancel.Enabled = True
             End Sub)
    End Sub

    Public Sub FileIncrement()
        ' Stops at Maximum so Value never leaves the bar's range, which ProgressBar would reject
        ' with an exception.
        OnUi(Sub() If pbFile.Value < pbFile.Maximum Then pbFile.Value += 1)
    End Sub

    Public Sub FileMinMax(ByVal min As Integer, ByVal max As Integer)
        OnUi(Sub()
                 ' Maximum is held at or above min. For example, FileMinMax(5, 3) gives the range
                 ' 5..5 instead of an inverted range.
                 pbFile.Minimum = min : pbFile.Maximum = Math.Max(min, max)
             End Sub)
    End Sub

    Public Sub FileProgress(ByVal percentage As Integer)
        ' The value is clamped into the current range. With 0..100, a value of 130 shows as 100
        ' and -5 shows as 0.
        OnUi(Sub() pbFile.Value = Math.Max(pbFile.Minimum, Math.Min(pbFile.Maximum, percentage)))
    End Sub

    Public Sub TotalIncrement()
        OnUi(Sub()
                 ' When the bar is full, the maximum grows first so the increment stays in range.
                 ' Max 1 and Value 1 become Max 2 and Value 2, so the bar keeps showing full.
                 If pbTotal.Value = pbTotal.Maximum Then pbTotal.Maximum += 1
                 pbTotal.Value += 1
             End Sub)
    End Sub

    Public Sub setFileLabel(ByVal text As String)
        OnUi(Sub() lblFileProgress.Text = text)
    End Sub

    Public Sub setTotalLabel(ByVal text As String)
        OnUi(Sub() lblTotalProgress.Text = text)
    End Sub

    Private Sub OnUi(ByVal action As MethodInvoker)
        ' From a worker thread, the action is queued to the UI thread with BeginInvoke, and the
        ' caller does not wait. On the UI thread, or before the handle exists, the action runs
        ' directly.
        If IsHandleCreated AndAlso InvokeRequired Then BeginInvoke(action) Else action()
    End Sub

    Private Sub btnBrowseOutputDir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowseOutputDir.Click
        Using dlg As New FolderBrowserDialog
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtOutputDir.Text = dlg.SelectedPath
        End Using
    End Sub

    Private Sub btnBrowseDatabase_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBrowseDatabase.Click
        ' OverwritePrompt is off so an existing results database can be chosen without a replace
        ' warning. A new name can also be typed.
        Using dlg As New SaveFileDialog With {.Filter = "Results database (*.mdb)|*.mdb", .OverwritePrompt = False}
            If dlg.ShowDialog(Me) = DialogResult.OK Then
                txtDatabase.Text = dlg.FileName
                _choseRrDbByBrowsing = True
            End If
        End Using
    End Sub

    Private Sub OnOutputDirectoryValidated(ByVal runResultsDBNameAndPath As String, ByVal cancelEvent As Boolean) Handles _processor.CBMOutputDirectoryValidated
        ' An empty path from the processor leaves the user's database entry as it is.
        If runResultsDBNameAndPath <> String.Empty Then txtDatabase.Text = runResultsDBNameAndPath
        _cancelValidation = cancelEvent
    End Sub

    Private Sub OnRrDatabaseValidated(ByVal cancelEvent As Boolean) Handles _processor.RrDatabaseValidated
        _cancelValidation = cancelEvent
    End Sub

    Private Sub btnLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnLoad.Click
        Try
            ' The flag is cleared first so a cancel from an earlier click cannot stop this one.
            _cancelValidation = False
            ' Trailing backslashes are removed, so "C:\out\" is passed as "C:\out". CInt throws on
            ' an empty or non-numeric ID, and the Catch below shows the message.
            RaiseEvent OutputDirectoryValidating(txtOutputDir.Text.Trim.TrimEnd("\"c), CInt(txtSimID.Text))
            If _cancelValidation Then Return
            RaiseEvent RrDatabaseValidateRequested(RunResultsNameAndPath)
            If _cancelValidation Then Return
            ' Load is disabled before LoadRequested so a second click cannot start another load.
            ' Only the Catch or PrepareForNewRun enables it again.
            btnLoad.Enabled = False
            RaiseEvent LoadRequested()
        Catch ex As Exception
            Logger.Log.getInstance.showMessage(ex.Message, Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            btnLoad.Enabled = True
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' While the shared Loader state is Translating, Cancel asks for the worker to stop. In any
        ' other state it closes the window.
        If Loader.State = Loader.LoaderState.Translating Then RaiseEvent CancelThreadRequested() Else Close()
    End Sub
End Class
