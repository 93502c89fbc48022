''' <summary>
''' Lets the user enter a classifier pattern, finds the GC rows whose classifier set matches it and
''' writes the chosen rows as a new group. Find Matches starts a background thread that scans
''' GeneratedDataset.GCForm, fills the shared GCRows dictionary and then hands a list box refresh to
''' the UI thread. The user may remove entries, and each removal updates both GCRows and the list
''' box so they stay in step. Write Group disables the form and starts a second thread that adds a
''' group row and one lookup row per remaining entry, then closes the dialog with OK. Both threads
''' report through the shared Progress field, which a timer copies into the progress bar.
''' </summary>
Public Class FrmAddingGCGroup

    Dim ClassifierSelector As New ucFTC.clucFTC
    Dim query As String = ""
    Dim Progress As Integer
    ''' <summary>
    ''' Matched rows keyed by the same text shown in the list box, so a selected item's string leads
    ''' straight to its row.
    ''' </summary>
    Dim GCRows As Dictionary(Of String, DataRow)

    Dim Worker As System.Threading.Thread
    Public GroupName As String

    Private Sub FrmAddingGCGroup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        PanelClassifierSelector.Controls.Add(ClassifierSelector)
        ClassifierSelector.Dock = DockStyle.Fill
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ButtonFindMatches_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonFindMatches.Click
        worker = New System.Threading.Thread(AddressOf SelectMatchesThread)
        worker.Start()
    End Sub

    ''' <summary>
    ''' A "?" on either side matches anything; otherwise the values must be equal. For example,
    ''' pattern {"A","?"} passes against {"A","B"}, while {"A","C"} fails at index 1. Only the
    ''' pattern's length is walked, so fullkey needs at least as many entries.
    ''' </summary>
    Private Function CheckClassifierValueMatch(ByVal partialkey As String(), ByVal fullkey As String()) As Boolean
        For i As Integer = 0 To partialkey.Length - 1
            If (Not (partialkey(i) = "?") And Not (partialkey(i) = fullkey(i)) And Not (fullkey(i) = "?")) Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Sub SelectMatchesThread()
        Progress = 0

        'Get string including wildcards from FT component
        Dim cvs As String() = ClassifierSelector.selFT.Split(",")

        'Create new dictionary
        Dim matches As New Dictionary(Of String, DataRow)

        'count total rows for progress
        Dim Counter As Double
        ' Counts only rows with a classifier set ID other than -1, the same rows the loop below
        ' counts, so the final progress reaches 100.
        Dim TotalCount As Double = CType(GeneratedDataset.GCForm.Table, DataTable).Select("ClassifierSetID <> -1").Length
        Counter = 0

        'check classifier values
        For Each dr As DataRow In CType(GeneratedDataset.GCForm.Table, DataTable).Rows

            If (Convert.ToInt32(dr("ClassifierSetID")) <> -1) Then

                'Get CV's from set and write to array
                Dim CVS2String As String = CType(GeneratedDataset.ClassifierSetsForm.Table, DataTable).Select("ClassifierSetID = " & dr("ClassifierSetID"))(0)("Name").ToString
                ' The set's Name holds its comma-separated values, split so they line up by
                ' position with the pattern values.
                Dim cvs2 As String() = CVS2String.Split(",")

                'check each value in cvs against value in cvs2
                If CheckClassifierValueMatch(cvs, cvs2) Then
                    ' For example, GCID 7 with set values A,B gives the key "ID: 7, 'A,B'".
                    ' Dictionary.Add throws if the same key is built twice.
                    Dim key As String = "ID: " & dr("GCID") & ", '" & CVS2String & "'"

                    matches.Add(key, dr)
                End If

                Counter += 1
                ' For example, 25 of 200 counted rows gives 12.5, which Convert.ToInt32 rounds to
                ' the even value 12.
                Progress = Convert.ToInt32((Counter / TotalCount) * 100)
            End If
        Next

        ' Assigned only after the scan, so the dictionary holds the full result set when the list
        ' box is filled.
        GCRows = matches

        ' The list box may only be touched on the UI thread, so the update is marshalled there. A
        ' dialog closed before the search ended has no window left to marshal to or update.
        If IsHandleCreated Then Me.Invoke(New MethodInvoker(AddressOf UpdateMatchesListBox))

    End Sub

    Private Sub UpdateMatchesListBox()
        ListBoxMatches.Items.Clear()

        ' An empty result clears the list and reports it instead of leaving earlier matches on
        ' screen.
        If GCRows.Count > 0 Then
            For Each kvp As KeyValuePair(Of String, DataRow) In GCRows
                ListBoxMatches.Items.Add(kvp.Key)
            Next
        Else
            MessageBox.Show("No matches")
        End If

    End Sub

    Private Sub FinishDialog()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub WriteMatchesThread()
        ' The same GroupID is passed to the group row and to every lookup row, which ties the
        ' lookups to that group.
        Dim GroupID As Int16 = 0
        'Write Group
        GeneratedDataset.GCGroupForm.AddRow(GroupID, GroupName)

        Dim GCID As Integer
        Dim Counter As Double
        Dim TotalCount As Double = GCRows.Count
        Counter = 0

        For Each kvp As KeyValuePair(Of String, DataRow) In GCRows

            GCID = Convert.ToInt32(kvp.Value("GCID"))
            'Write match
            GeneratedDataset.GCGroupLookupForm.AddRow(GroupID, GCID)

            Counter += 1
            ' Progress here is the share of GCRows written so far.
            Progress = Convert.ToInt32((Counter / TotalCount) * 100)
        Next

        ' Closing must happen on the UI thread, so it is marshalled there like the list box
        ' update.
        If IsHandleCreated Then Me.Invoke(New MethodInvoker(AddressOf FinishDialog))
    End Sub

    Private Sub ButtonWriteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWriteGroup.Click
        'Check that list has items
        If ListBoxMatches.Items.Count > 0 Then

            'Check that group name isn't null
            If TextBoxGroupName.Text.Trim <> "" Then

                ' Disabling the form stops Remove Match and new searches from changing GCRows
                ' while the write thread enumerates it.
                Me.Enabled = False
                GroupName = TextBoxGroupName.Text
                worker = New System.Threading.Thread(AddressOf WriteMatchesThread)
                worker.Start()

            Else
                MessageBox.Show("Add a group name")
            End If
        End If
    End Sub

    Private Sub ButtonRemoveMatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemoveMatch.Click
        'Make sure there's something selected
        If ListBoxMatches.SelectedIndices.Count > 0 Then

            'Get selected items strings
            Dim selectedItems(ListBoxMatches.SelectedIndices.Count - 1) As String
            ' The selected strings are copied first because removing list items shifts the
            ' selected indices.
            For i As Integer = 0 To ListBoxMatches.SelectedIndices.Count - 1
                selectedItems(i) = CStr(ListBoxMatches.Items.Item(ListBoxMatches.SelectedIndices(i)))
            Next

            'Remove items both from dictionary and listbox
            For Each key As String In selectedItems
                If GCRows.ContainsKey(key) Then
                    ListBoxMatches.Items.Remove(key)
                    GCRows.Remove(key)
                End If
            Next

        End If

    End Sub

    Private Sub TimerThreadMonitor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerThreadMonitor.Tick
        'check the state of the thread
        If Not worker Is Nothing Then
            ' The value is clamped because ProgressBar.Value throws outside its minimum and
            ' maximum, here assumed 0 to 100; once the thread stops, the bar resets to 0.
            If worker.ThreadState = Threading.ThreadState.Running Then
                If Progress < 0 Then
                    ProgressBar1.Value = 0
                ElseIf Progress > 100 Then
                    ProgressBar1.Value = 100
                Else
                    ProgressBar1.Value = Progress
                End If
            Else
                ProgressBar1.Value = 0
            End If
        End If

        ' Writing is offered only while there is at least one match to write.
        If ListBoxMatches.Items.Count > 0 Then
            ButtonWriteGroup.Enabled = True
        Else
            ButtonWriteGroup.Enabled = False
        End If

    End Sub

End Class
