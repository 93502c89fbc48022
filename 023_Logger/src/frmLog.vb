' A single shared Windows Forms window lists the entries of a LogJamCollection, one row each, and
' shows the full text of the selected entry in a details box. New entries reach it through the
' collection's NewLogJamEvent. Each one is moved onto the UI thread, inserted as a row with
' shortened text and passed on as a prefixed line through WriteToOutput. Each time the window
' becomes visible it rebuilds the whole list from the collection. Closing only hides the window
' unless AllowClose is set, so the instance from getInstance stays alive.
Imports Interfaces
Imports StringUtilities

Public Class frmLog
    Private Shared _theInstance As frmLog
    ''' <summary>
    ''' Main runs a form it creates itself, not the one that getInstance hands out.
    ''' </summary>
    Public Shared Sub Main()
        Dim myForm As New frmLog()
        Application.Run(myForm)
    End Sub

    Event WriteToOutput(ByVal msg As String)
    Private _ljc As LogJamCollection = LogJamCollection.GetInstance
    Private okToClose As Boolean
    ''' <summary>
    ''' The constructor is private, so instances come only from getInstance or Main, and the event
    ''' handler is attached here once per instance.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        Threading.Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()

        ColumnHeader1.Width = lvLog.Width

        AddHandler _ljc.NewLogJamEvent, AddressOf LogJamEventHandler
        okToClose = False
    End Sub
    ''' <summary>
    ''' Creates the window on the first call and returns that same object on later calls.
    ''' </summary>
    Public Shared Function getInstance() As frmLog
        If _theInstance Is Nothing Then _theInstance = New frmLog
        Return _theInstance
    End Function
    Property LogJamCollection() As LogJamCollection
        Get
            Return _ljc
        End Get
        Set(ByVal Value As LogJamCollection)
            _ljc = Value
        End Set
    End Property
    Property AllowClose() As Boolean
        Get
            Return okToClose
        End Get
        Set(ByVal Value As Boolean)
            okToClose = Value
        End Set
    End Property
    Private Sub frmLog_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
    Handles MyBase.VisibleChanged
        ' The list is rebuilt row by row in collection order, so row indexes match entry indexes,
        ' as the selection handler needs; the event handler is detached during the refill and
        ' attached again afterwards.
        If Me.Visible Then
            RemoveHandler _ljc.NewLogJamEvent, AddressOf LogJamEventHandler
            Me.SuspendLayout()
            Dim lj As LogJam
            Dim s As String
            With lvLog.Items
                .Clear()
                For Each lj In _ljc
                    s = lj.Message
                    ' A message over 90 characters is cut to 90 plus "...", so a 120-character
                    ' message shows its first 90; the full text stays in the collection.
                    If s.Length > 90 Then s = s.Substring(0, 90) + "..."
                    .Add(New LogItem(s, lj.Type))
                Next
                If .Count > 0 AndAlso chkScroll.Checked Then .Item(.Count - 1).EnsureVisible()
            End With
            AddHandler _ljc.NewLogJamEvent, AddressOf LogJamEventHandler
            Me.ResumeLayout()
        End If
    End Sub
    Private Sub lvLog_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles lvLog.SelectedIndexChanged
        Try
            ' The selected row's index is used as the collection index; with nothing selected,
            ' Item(0) throws and the catch blanks the details box.
            txtDetails.Text = _ljc.Message(lvLog.SelectedIndices.Item(0)).Trim
        Catch
            txtDetails.Text = String.Empty
        End Try
    End Sub
    Private Sub btnSaveAs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles btnSaveAs.Click
        Dim i As DialogResult = SaveFileDialog.ShowDialog()
        If i = DialogResult.OK Then _ljc.Save(SaveFileDialog.FileName)
    End Sub
    Private Sub LogJamEventHandler(ByVal lj As LogJam)
        Dim result As String
        ' Off the UI thread, the handler posts itself with BeginInvoke and returns without
        ' waiting; the second pass runs on the UI thread.
        If lvLog.InvokeRequired Then lvLog.BeginInvoke(New Action(Of LogJam)(AddressOf LogJamEventHandler), lj) : Exit Sub
        With lvLog.Items
            Dim s As String = lj.Message
            If s.Length > 90 Then s = s.Substring(0, 90) + "..."
            ' A line from another thread arrives late: its row goes where the collection holds it,
            ' so that a row's index stays its entry's (the details box reads the entry by index).
            Dim at As Integer = CType(_ljc, IList).IndexOf(lj)
            ' If the entry is not found (-1) or its index lies past the row count, the row is
            ' appended: with 5 rows and index 7, it goes in at 5.
            If at < 0 OrElse at > .Count Then at = .Count
            .Insert(at, New LogItem(s, lj.Type))
            If .Count > 0 AndAlso chkScroll.Checked AndAlso lvLog.IsHandleCreated Then .Item(.Count - 1).EnsureVisible()
        End With
        Select Case lj.Type
            Case LogIcons.Error : result = "ERROR: " & lj.Message
            Case LogIcons.Info : result = "INFO: " & lj.Message
            Case LogIcons.Question : result = "QUESTION: " & lj.Message
            Case LogIcons.Warning : result = "WARNING: " & lj.Message
            ' Unrecognised types raise WriteToOutput with Nothing, so listeners receive a null
            ' message.
            Case Else : result = Nothing
        End Select
        RaiseEvent WriteToOutput(result)
    End Sub
    Private Sub frmLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles MyBase.Load
        chkEnabled.Checked = _ljc.Enabled
        chkScroll.Checked = True
    End Sub
    Private Sub chkEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles chkEnabled.CheckedChanged
        _ljc.Enabled = chkEnabled.Checked
        ' Reading Enabled back makes the checkbox show the value the collection actually kept.
        chkEnabled.Checked = _ljc.Enabled
    End Sub
    Private Sub chkScroll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles chkScroll.CheckedChanged
        chkScroll.Checked = chkScroll.Checked
    End Sub

    Sub Clear()
        ClearButton_Click(Me, Nothing)
    End Sub

    Private Sub ClearButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
     Handles ClearButton.Click
        ' Rows, collection entries and details are all emptied together, so indexes stay matched.
        lvLog.Items.Clear()
        LogJamCollection.Clear()
        txtDetails.Clear()
        Invalidate()
    End Sub

    Overloads Sub Invalidate()
        lvLog.Invalidate()
        txtDetails.Invalidate()
        MyBase.Invalidate()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Writes twenty Info lines, Foo1 through Foo20, through Log.
        For i As Integer = 1 To 20
            Log.WriteLine("Foo" & i.ToString, LogIcons.Info)
        Next
    End Sub

    Private Overloads Sub frmLog_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
    Handles MyBase.Closing
        e.Cancel = True 'generally, don't allow the window to close
        If okToClose Then e.Cancel = False 'unless allowed.
        ' The window is hidden even when closing is allowed, before the close goes ahead.
        Hide()
    End Sub

End Class
