''' <summary>
''' Builds an inventory group from filter choices: age, area and land-class controls become a row
''' filter, a classifier selector supplies a comma-separated pattern, and matching inventory rows
''' are listed so the user can prune them before saving. Update Matches validates the inputs on the
''' UI thread, then starts a worker that selects rows from the inventory table, tests each against
''' the classifier pattern, fills InventoryRows, and hands the list box refresh back through Invoke.
''' Write Group starts a second worker that adds the group and one lookup row per remaining match,
''' then closes the dialog with OK. The workers share Progress, query, GroupName and InventoryRows
''' with the UI thread. The update, remove and write buttons return early while a worker is alive,
''' and a timer polls Progress into the bar.
''' </summary>
Public Class FrmAddingInventoryGroup
    Dim ClassifierSelector As New ucFTC.clucFTC
    ''' <summary>
    ''' Row filter expression assembled on the UI thread and read by SelectMatchesThread; it is left
    ''' empty when every criterion is "any".
    ''' </summary>
    Dim query As String = ""
    ''' <summary>
    ''' Percentage written by the worker threads and read by TimerThreadMonitor_Tick, which clamps
    ''' it before showing it.
    ''' </summary>
    Dim Progress As Integer

    ''' <summary>
    ''' Maps each match's display text, which is exactly what the list box shows, to its inventory
    ''' row. It is replaced on every search, so removing a list entry by its text also finds the row
    ''' to drop.
    ''' </summary>
    Dim InventoryRows As Generic.Dictionary(Of String, DataRow)
    ''' <summary>
    ''' Land class ID to name, filled at load and used only to spell out the land class in each
    ''' match's display key.
    ''' </summary>
    Dim LandClassNames As New Generic.Dictionary(Of Int32, String)
    ''' <summary>
    ''' At most one worker is tracked at a time; WorkerBusy checks whether it is still alive.
    ''' </summary>
    Dim Worker As Threading.Thread
    Dim GroupName As String

    Private Sub FrmAddingInventoryGroup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GroupBoxClassifierValues.Controls.Add(ClassifierSelector)

        ClassifierSelector.Dock = DockStyle.Fill
        Dim dt As DataTable
        dt = ArchiveIndexDataset.Utilities.ExecuteQuery("SELECT * FROM tblUNFCCCLandClass")
        Me.ListBoxLandClass.DataSource = dt
        Me.ListBoxLandClass.DisplayMember = "Name"
        Me.ListBoxLandClass.ValueMember = "UNFCCCLandClassID"

        ' The same table also feeds this lookup, so the worker thread can name land classes
        ' without touching the list box.
        For Each rw As DataRow In dt.Rows
            LandClassNames.Add(Convert.ToInt32(rw("UNFCCCLandClassID")), rw("Name").ToString)
        Next

    End Sub

    ''' <summary>
    ''' Each age option enables only the text boxes that its branch in GetAgeClause reads.
    ''' </summary>
    Private Sub RadioButtonAnyAge_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAnyAge.CheckedChanged
        If RadioButtonAnyAge.Checked Then
            TextBoxAgeEqualTo.Enabled = False
            TextBoxAgeGreaterThan.Enabled = False
            TextBoxAgeLessThan.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonAgeSingle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAgeSingle.CheckedChanged
        If RadioButtonAgeSingle.Checked Then
            TextBoxAgeEqualTo.Enabled = True
            TextBoxAgeGreaterThan.Enabled = False
            TextBoxAgeLessThan.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonAgeRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAgeRange.CheckedChanged
        If RadioButtonAgeRange.Checked Then
            TextBoxAgeEqualTo.Enabled = False
            TextBoxAgeGreaterThan.Enabled = True
            TextBoxAgeLessThan.Enabled = True
        End If
    End Sub

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub RadioButtonAreaAny_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAreaAny.CheckedChanged
        If RadioButtonAreaAny.Checked Then
            TextBoxAreaGreaterThan.Enabled = False
            TextBoxAreaLessThan.Enabled = False
        End If
    End Sub

    Private Sub RadioButtonAreaRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonAreaRange.CheckedChanged
        If Me.RadioButtonAreaRange.Checked Then
            TextBoxAreaGreaterThan.Enabled = True
            TextBoxAreaLessThan.Enabled = True
        End If
    End Sub

    Private Sub CheckBoxSelectLandClasses_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxSelectLandClasses.CheckedChanged
        If CheckBoxSelectLandClasses.Checked Then
            ListBoxLandClass.Enabled = True
        Else
            ListBoxLandClass.Enabled = False
        End If
    End Sub

    Private Sub ButtonUpdateMatches_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonUpdateMatches.Click
        If WorkerBusy() Then Return
        Try
            ' A fresh dictionary is created before validation, so a ValidationException from a
            ' clause builder below still leaves InventoryRows empty.
            InventoryRows = New Generic.Dictionary(Of String, DataRow)

            ' Each builder returns Nothing when its criterion is unrestricted, or throws
            ' ValidationException, which the Catch turns into a message box before any thread
            ' starts.
            Dim clauses(2) As String
            clauses(0) = GetAgeClause()
            clauses(1) = GetAreaClause()
            clauses(2) = GetLandClassClause()
            Dim clause As String

            query = ""
            For Each clause In clauses
                If Not clause Is Nothing Then
                    ' Clauses carry their own surrounding spaces, so joining with a bare "AND"
                    ' still yields valid filter text, e.g. " (Age = 5) AND (Area > 1 AND Area < 9)
                    ' AND".
                    query = query & clause & "AND"
                End If
            Next
            'remove trailing AND if it exists
            If query.Length > 0 Then
                ' Strips the last three characters, the final "AND"; an empty query is handed to
                ' DataTable.Select unchanged, which then returns every row.
                query = query.Remove(query.Length - 3, 3)
            End If

            Worker = New Threading.Thread(AddressOf SelectMatchesThread)
            Worker.Start()

        Catch ex As ValidationException
            MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub TimerThreadMonitor_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerThreadMonitor.Tick
        If Not Worker Is Nothing Then
            ' The bar follows Progress only while the worker runs and drops back to 0 once it
            ' ends.
            If Worker.ThreadState = Threading.ThreadState.Running Then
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

        ' Saving is allowed only while at least one match remains, and this is re-checked on every
        ' tick, so removing the last match disables the button.
        If ListBoxMatches.Items.Count > 0 Then
            Me.ButtonWriteGroup.Enabled = True
        Else
            Me.ButtonWriteGroup.Enabled = False
        End If

    End Sub

    Private Sub ButtonRemoveMatch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemoveMatch.Click
        'get the selected index from the listbox, get the match from that index, remove those values from the hashtable and listbox
        If WorkerBusy() Then Return
        Dim removekeys() As String
        If ListBoxMatches.SelectedIndices.Count > 0 Then

            ' Selected keys are copied out first because removing list items shifts
            ' SelectedIndices, and looping over the live indices would skip or misread entries.
            ReDim removekeys(ListBoxMatches.SelectedIndices.Count - 1)

            For i As Int32 = 0 To ListBoxMatches.SelectedIndices.Count - 1
                removekeys(i) = CType(ListBoxMatches.Items(ListBoxMatches.SelectedIndices(i)), String)
            Next

            For Each removekey As String In removekeys
                ' A key is removed from the list and the dictionary together, keeping the two in
                ' step for WriteMatchesThread.
                If InventoryRows.ContainsKey(removekey) Then
                    ListBoxMatches.Items.Remove(removekey)
                    InventoryRows.Remove(removekey)
                End If
            Next
        End If

    End Sub

    Private Sub ButtonWriteGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonWriteGroup.Click
        If WorkerBusy() Then Return
        If ListBoxMatches.Items.Count > 0 Then
            If Not TextBoxGroupName.Text.Trim = "" Then
                ' The whole form is disabled while the group is written, and the dialog closes
                ' through FinishDialog when the worker ends.
                Me.Enabled = False
                ' The name is copied into a field so the worker thread never reads the text box
                ' itself.
                GroupName = TextBoxGroupName.Text
                Worker = New Threading.Thread(AddressOf WriteMatchesThread)
                Worker.Start()
            Else
                MessageBox.Show("Add a group name")
            End If
        End If

    End Sub

    ''' <summary>
    ''' A "?" in the partial key matches any value at that position, e.g. "?,B" matches "A,B" and
    ''' "C,B". Only positions in partialkey are compared; a "?" is not compared, so a shorter fullkey
    ''' (a set named before a classifier was added) still matches it there.
    ''' </summary>
    Private Function CheckClassifierValueMatch(ByVal partialkey() As String, ByVal fullkey() As String) As Boolean
        Dim i As Int32
        For i = 0 To partialkey.Length - 1
            If Not partialkey(i) = "?" AndAlso Not partialkey(i) = fullkey(i) Then
                Return False
            End If
        Next
        Return True
    End Function

    Private Function GetLandClassClause() As String
        Dim landcalsses As Int32()
        ' Builds an OR list, e.g. IDs 1 and 3 give " (LandClass = 1 OR LandClass = 3) "; Remove
        ' cuts the trailing " OR ".
        Dim join As String = " ("
        landcalsses = GetLandClasses()
        If Not landcalsses Is Nothing Then
            Dim landclass As Int32
            For Each landclass In landcalsses
                join = join & "LandClass = " & landclass & " OR "
            Next
            Return join.Remove(join.Length - 4, 4) & ") "
        End If
        Return Nothing

    End Function

    Private Function GetLandClasses() As Int32()
        ' Unchecked means no land-class restriction; checked with nothing selected is a validation
        ' error instead of a silent match on every class.
        If Me.CheckBoxSelectLandClasses.Checked Then
            If Me.ListBoxLandClass.SelectedIndices.Count > 0 Then
                Dim landclasses(ListBoxLandClass.SelectedIndices.Count - 1) As Int32
                Dim selectedIndex As Int32
                Dim selectedrow As DataRowView
                Dim j As Int32 = 0
                For Each selectedIndex In ListBoxLandClass.SelectedIndices
                    ' The list box is bound to the DataTable, so each item is a DataRowView and
                    ' the ID is read from it rather than from SelectedValue.
                    selectedrow = ListBoxLandClass.Items(selectedIndex)
                    landclasses(j) = CInt(selectedrow("UNFCCCLandClassID"))
                    j = j + 1
                Next
                Return landclasses
            Else
                Throw New ValidationException("Select one or more landclass")
            End If
        Else
            Return Nothing
        End If
    End Function

    Private Function GetAreaClause() As String
        Dim clause As String = Nothing
        If Me.RadioButtonAreaAny.Checked Then
            clause = Nothing
        ElseIf Me.RadioButtonAreaRange.Checked Then
            Dim LessThan As Double
            Dim GreaterThan As Double

            ' Both bounds are exclusive, and InvariantCulture keeps the decimal point as "." in
            ' the filter text whatever the user's locale.
            If Double.TryParse(Me.TextBoxAreaGreaterThan.Text, GreaterThan) And Double.TryParse(Me.TextBoxAreaLessThan.Text, LessThan) Then
                clause = " (Area > " & GreaterThan.ToString(Globalization.CultureInfo.InvariantCulture) & " AND Area < " & LessThan.ToString(Globalization.CultureInfo.InvariantCulture) & ") "
            Else
                Throw New ValidationException("Enter floating point values for area greater than and area less than")
            End If
        End If
        Return clause
    End Function

    Private Function GetAgeClause() As String
        Dim clause As String = Nothing

        If Me.RadioButtonAnyAge.Checked Then
            clause = Nothing
        ElseIf Me.RadioButtonAgeSingle.Checked Then
            Dim AgeEqual As Int32
            If Int32.TryParse(Me.TextBoxAgeEqualTo.Text, AgeEqual) Then
                clause = " (Age = " & AgeEqual & ") "
            Else
                Throw New ValidationException("Enter an integer to the age equal to box")
            End If
        ElseIf Me.RadioButtonAgeRange.Checked Then
            Dim AgeGreaterThan As Int32
            Dim AgeLessThan As Int32
            ' Bounds are exclusive, so greater than 10 and less than 20 matches ages 11 to 19.
            If Int32.TryParse(Me.TextBoxAgeGreaterThan.Text, AgeGreaterThan) And Int32.TryParse(Me.TextBoxAgeLessThan.Text, AgeLessThan) Then
                clause = " (Age > " & AgeGreaterThan & " AND Age < " & AgeLessThan & ") "
            Else
                Throw New ValidationException("Enter an integer to the age greater than and age less than box")
            End If
        End If
        Return clause

    End Function

    Private Sub UpdateMatchesListBox()
        ListBoxMatches.Items.Clear()
        Dim keyvp As Generic.KeyValuePair(Of String, DataRow)
        ' An empty result clears the list and reports it instead of leaving earlier matches
        ' visible.
        If InventoryRows.Count > 0 Then
            For Each keyvp In InventoryRows
                ListBoxMatches.Items.Add(keyvp.Key)
            Next
        Else
            MessageBox.Show("No matches")
        End If
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through Invoke from WriteMatchesThread.
    ''' </summary>
    Private Sub FinishDialog()
        DialogResult = Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Function WorkerBusy() As Boolean
        Return Not Worker Is Nothing AndAlso Worker.IsAlive
    End Function

    Private Sub SelectMatchesThread()
        Progress = 0
        Dim AllInventoryRows() As DataRow
        ' Runs off the UI thread, so it uses only the prepared query, the classifier selector
        ' string and the dictionaries, never the list box.
        AllInventoryRows = GeneratedDataset.InventoryForm.Table.Select(Me.query)

        Dim ClassifierPartialKey As String = ClassifierSelector.selFT
        Dim PartialKey() As String = ClassifierPartialKey.Split(",")
        ' Selection counts as the first 10 percent; the per-row loop spreads the other 90, e.g. 25
        ' of 50 rows gives 10 + 0.5 * 90 = 55.
        Progress = 10
        Dim invrw As DataRow, classifierval As String, fullkey() As String, key As String
        Dim total As Double = AllInventoryRows.Length
        Dim current As Double = 0
        For Each invrw In AllInventoryRows
            ' Each row's classifier set is found by its ID, and that set's Name is the
            ' comma-separated value list compared against the selector's pattern.
            classifierval = GeneratedDataset.ClassifierSetsForm.Table.Select("ClassifierSetID = " & invrw("ClassifierSetID"))(0)("Name").ToString
            fullkey = (classifierval.Split(","))
            If CheckClassifierValueMatch(PartialKey, fullkey) Then
                ' The key starts with the inventory ID, which keeps keys for different rows apart
                ' even when the other shown values repeat.
                key = "ID: " & invrw("InventoryID") & ", '" & classifierval & "', Age: " & invrw("Age") & ", Area: " & invrw("Area") & ", LandClass: " & LandClassNames.Item(Convert.ToInt32(invrw("LandClass")))
                InventoryRows.Add(key, invrw)
            End If
            current = current + 1
            Progress = Convert.ToInt32(10 + (current / total) * 90)
        Next

        ' List box updates must run on the UI thread, so the worker hands them over through
        ' Invoke, unless the dialog was closed before the search ended and has no window left.
        If IsHandleCreated Then Me.Invoke(New MethodInvoker(AddressOf Me.UpdateMatchesListBox))
    End Sub

    Private Sub WriteMatchesThread()
        ' The same groupid variable is passed to AddRow for the group and then to every lookup
        ' row, so all lookups share whatever value it holds after the first call.
        Dim groupid As Int16 = 0
        GeneratedDataset.InventoryGroupForm.AddRow(groupid, GroupName)
        Dim invid As Int32
        Dim total As Double = Me.InventoryRows.Count
        Dim current As Double = 0
        Dim keyvp As Generic.KeyValuePair(Of String, DataRow)
        For Each keyvp In InventoryRows
            invid = Convert.ToInt32(keyvp.Value("InventoryID"))
            GeneratedDataset.InventoryGroupLookupForm.AddRow(groupid, invid)
            current = current + 1
            ' Progress here runs from 0 to 100 over the matches alone, e.g. the first of 4 rows
            ' gives 25.
            Progress = Convert.ToInt32((current / total) * 100)
        Next
        ' Closing has to happen on the UI thread, so FinishDialog goes through Invoke, and it is
        ' skipped when the window is already gone.
        If IsHandleCreated Then Me.Invoke(New MethodInvoker(AddressOf FinishDialog))
    End Sub

End Class
