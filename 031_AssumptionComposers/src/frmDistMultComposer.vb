' Lets the user maintain disturbance multiplier scenarios. From a list, the user picks a scenario,
' edits its name and description, assigns disturbance group scenarios to it and sets one
' multiplier per assigned group. All reads and writes go through tables exposed by
' GeneratedDataset, and each change is pushed with UpdateDataSet. UpdateForm is the central
' refresh: for the ID held in RunDisturbanceMultiplierScenarioID it rebuilds the grid's multiplier
' table and the taken and available list tables. DistTypeSPUIDCombinations holds the covered type
' and unit pairs, and the updatingRunDistMultScenario flag holds off refreshes while scenario rows
' are being edited.
Imports System
Imports System.Data
Imports System.Collections
Imports System.Windows.Forms.DataGridViewCellStyle

Public Class FrmDistMultComposer

    ''' <summary>
    ''' Local copy of every multiplier lookup row with both names resolved for display. The grid
    ''' edits this table, and ButtonSaveMultipliers_Click copies changes back.
    ''' </summary>
    Private DistMultiplierTable As DataTable
    ''' <summary>
    ''' ID of the scenario currently shown. Every lookup filter and save in the form uses it.
    ''' </summary>
    Private RunDisturbanceMultiplierScenarioID As Integer
    ''' <summary>
    ''' Default view of DistMultiplierTable, filtered down to the current scenario for the grid.
    ''' </summary>
    Private DataViewLookup As DataView
    ''' <summary>
    ''' Single shared form, created lazily by getInstance and cleared when the form is disposed.
    ''' </summary>
    Private Shared _theInstance As FrmDistMultComposer

    Private okToClose As Boolean
    Private okToHandleIndexChanges As Boolean = False
    ''' <summary>
    ''' While True, the list selection handler does nothing and UpdateForm stops right after its
    ''' dataset refresh, so edits to scenario rows do not trigger a reload partway through.
    ''' </summary>
    Private updatingRunDistMultScenario As Boolean = False

    Public Property AllowClose() As Boolean
        Get
            Return okToClose
        End Get
        Set(ByVal Value As Boolean)
            okToClose = Value
        End Set
    End Property

    ''' <summary>
    ''' Brings the form forward whenever it is shown, and tracks visibility in
    ''' okToHandleIndexChanges.
    ''' </summary>
    Private Sub FrmDistMultComposer_VisibleChanged(ByVal Sender As System.Object, _
       ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            okToHandleIndexChanges = True
        Else
            okToHandleIndexChanges = False
        End If
    End Sub

    ''' <summary>
    ''' Clearing the shared reference lets the next getInstance call build a fresh form instead of
    ''' returning a disposed one.
    ''' </summary>
    Private Sub FrmDistMultComposer_Disposed(ByVal Sender As System.Object, _
       ByVal e As System.EventArgs) Handles Me.Disposed

        _theInstance = Nothing

    End Sub

    ''' <summary>
    ''' Returns the existing form if there is one; otherwise it creates one. Callers therefore share
    ''' one window until it is disposed.
    ''' </summary>
    Public Shared Function getInstance() As FrmDistMultComposer
        If _theInstance Is Nothing Then
            _theInstance = New FrmDistMultComposer
        End If
        Return _theInstance
    End Function
    
    ''' <summary>
    ''' Prepares the two list tables, binds the scenario list and fills the multiplier table once
    ''' before any scenario is selected.
    ''' </summary>
    Private Sub FrmDistMultComposer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim IDCol, NameCol As DataColumn
        UsedDistGroupTable = New DataTable

        IDCol = New DataColumn("DisturbanceGroupScenarioID", Type.GetType("System.Int32"))
        NameCol = New DataColumn("Name", Type.GetType("System.String"))
        UsedDistGroupTable.Columns.Add(IDCol)
        UsedDistGroupTable.Columns.Add(NameCol)
        ' Copy takes over the two-column schema, so the available list has the same shape as the
        ' taken list. Both are empty at this point.
        AvailableDistGroupTable = UsedDistGroupTable.Copy

        ' The list is bound to the shared scenario table's default view, so rows added or deleted
        ' elsewhere appear in the list directly.
        Me.ListBoxDistMultiplierScenarios.DataSource = GeneratedDataset.RunDistMultScenarioForm.Table.DefaultView
        ListBoxDistMultiplierScenarios.DisplayMember = "Name"

        BuildDisturbanceMultiplierTable()

    End Sub
    ''' <summary>
    ''' Loads the selected scenario's ID, name and description, then rebuilds everything else
    ''' through UpdateForm.
    ''' </summary>
    Private Sub ListBoxDistMultiplierScenarios_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBoxDistMultiplierScenarios.SelectedIndexChanged
        ' With no ValueMember set, SelectedValue is the bound DataRowView itself. The handler is
        ' skipped while the flag is set, because changing scenario rows can shift the selection.
        If Not ListBoxDistMultiplierScenarios.SelectedValue Is Nothing And Not updatingRunDistMultScenario Then
            Dim SelectRow As DataRowView
            SelectRow = CType(ListBoxDistMultiplierScenarios.SelectedValue, DataRowView)

            RunDisturbanceMultiplierScenarioID = CInt(SelectRow("RunDisturbanceMultiplierScenarioID"))
            TextBoxGroupName.Text = SelectRow("Name").ToString
            TextBoxGroupDescription.Text = SelectRow("Description").ToString

            UpdateForm()
        End If

    End Sub
    ''' <summary>
    ''' Builds a fresh table each time, so any multiplier edit that has not been saved is discarded
    ''' whenever this runs.
    ''' </summary>
    Private Sub BuildDisturbanceMultiplierTable()
        DistMultiplierTable = New DataTable("Disturbance Multipliers")

        Dim IDCol As DataColumn
        Dim DistMultIDCol As DataColumn
        Dim DistMultScenarioNameCol As DataColumn
        Dim DistGroupScenarioNameCol As DataColumn
        Dim MultiplierCol As DataColumn
        Dim Employee, Department As DataRow

        IDCol = New DataColumn("RunDisturbanceMultiplierScenarioID", Type.GetType("System.Int32"))
        DistMultIDCol = New DataColumn("DisturbanceGroupScenarioID", Type.GetType("System.Int32"))
        DistMultScenarioNameCol = New DataColumn("DistMultScenarioName", Type.GetType("System.String"))
        DistGroupScenarioNameCol = New DataColumn("DistGroupScenarioName", Type.GetType("System.String"))
        MultiplierCol = New DataColumn("Multiplier", Type.GetType("System.Single"))

        DistMultiplierTable.Columns.AddRange(New _
        DataColumn() {IDCol, DistMultIDCol, DistMultScenarioNameCol, DistGroupScenarioNameCol, MultiplierCol})
        ' Each lookup row gives one grid row. Its scenario name and group name come from the first
        ' matching row of the scenario and group tables, and a missing match makes the indexing
        ' throw.
        For Each Department In GeneratedDataset.RunDistMultScenarioLookupForm.Table.Rows
            Employee = DistMultiplierTable.NewRow()
            Employee("RunDisturbanceMultiplierScenarioID") = Department("RunDisturbanceMultiplierScenarioID")
            Employee("DisturbanceGroupScenarioID") = Department("DisturbanceGroupScenarioID")
            Employee("DistMultScenarioName") = GeneratedDataset.RunDistMultScenarioForm.Table.Select("RunDisturbanceMultiplierScenarioID = " & Department("RunDisturbanceMultiplierScenarioID"))(0).Item("Name")
            Employee("DistGroupScenarioName") = GeneratedDataset.DisturbanceGroupScenarioForm.Table.Select("DisturbanceGroupScenarioID = " & Department("DisturbanceGroupScenarioID"))(0).Item("Name")
            Employee("Multiplier") = Department("Multiplier")
            DistMultiplierTable.Rows.Add(Employee)
        Next
        ' Accepting here marks every row Unchanged, so GetChanges later returns only the
        ' multipliers the user edited in the grid.
        DistMultiplierTable.AcceptChanges()

    End Sub
    ''' <summary>
    ''' Binds the grid to the rows of the current scenario and sets up its columns.
    ''' </summary>
    Private Sub UpdateDataGridViewDistMultLookup()

        If Not DistMultiplierTable Is Nothing Then
            DataViewLookup = DistMultiplierTable.DefaultView
            ' For example, ID 7 gives the filter "RunDisturbanceMultiplierScenarioID =7", which
            ' hides the rows of every other scenario.
            DataViewLookup.RowFilter = _
           "RunDisturbanceMultiplierScenarioID =" & RunDisturbanceMultiplierScenarioID
            DataGridViewDistMultLookup.DataSource = DataViewLookup

            ' The two ID columns are hidden and the two name columns are read-only, so Multiplier
            ' is the only column the user can edit.
            DataGridViewDistMultLookup.Columns("RunDisturbanceMultiplierScenarioID").Visible = False
            DataGridViewDistMultLookup.Columns("DisturbanceGroupScenarioID").Visible = False
            DataGridViewDistMultLookup.Columns("DistMultScenarioName").ReadOnly = True
            DataGridViewDistMultLookup.Columns("DistMultScenarioName").HeaderText = [Global].StringUtilities.GetStringResource("DistMultScenarioNameColHeader")
            ' Each visible column gets a third of the grid width minus 18. For example, a
            ' 600-pixel grid gives 600 / 3 - 18 = 182 pixels per column.
            DataGridViewDistMultLookup.Columns("DistMultScenarioName").Width = CInt(DataGridViewDistMultLookup.Width / 3 - 18)
            DataGridViewDistMultLookup.Columns("DistGroupScenarioName").ReadOnly = True
            DataGridViewDistMultLookup.Columns("DistGroupScenarioName").HeaderText = [Global].StringUtilities.GetStringResource("DistGroupScenarioNameColHeader")
            DataGridViewDistMultLookup.Columns("DistGroupScenarioName").Width = CInt(DataGridViewDistMultLookup.Width / 3 - 18)
            DataGridViewDistMultLookup.Columns("Multiplier").SortMode = DataGridViewColumnSortMode.NotSortable
            DataGridViewDistMultLookup.Columns("Multiplier").HeaderText = [Global].StringUtilities.GetStringResource("DistMultiplierColHeader")
            DataGridViewDistMultLookup.Columns("Multiplier").Width = CInt(DataGridViewDistMultLookup.Width / 3 - 18)
        End If
    End Sub

    ''' <summary>
    ''' Handling this event keeps the grid's default error dialog from appearing when a typed
    ''' multiplier cannot be stored in the Single column.
    ''' </summary>
    Private Sub DataGridViewDistMultLookup_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridViewDistMultLookup.DataError
        e.Cancel = True
    End Sub

    ''' <summary>
    ''' Deletes the current scenario and its lookup rows after asking for confirmation when runs
    ''' refer to it, then reselects the first scenario.
    ''' </summary>
    Private Sub ButtonRemoveScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemoveScenario.Click
        ' The flag is set first, because deleting the scenario row changes the bound list and
        ' would otherwise fire the selection handler midway.
        updatingRunDistMultScenario = True
        ' Counts the run rows that refer to this scenario. A non-zero count is put into the
        ' cascade warning together with the table name.
        Dim dependencyCount As Integer = GeneratedDataset.RunTableForm.Table.Select("RunDisturbanceMultiplierScenarioID = " & RunDisturbanceMultiplierScenarioID).Length
        Dim DeleteConfirm As DialogResult = DialogResult.Yes
        If dependencyCount > 0 Then
            ' When no run refers to the scenario, DeleteConfirm stays Yes and the delete goes
            ' ahead without a prompt.
            DeleteConfirm = MessageBox.Show(String.Format([Global].StringUtilities.GetStringResource("CascadeDeleteWarning"), dependencyCount, "tblRunTable"), [Global].StringUtilities.GetStringResource("TitleCascadeDeleteWarning"), MessageBoxButtons.YesNo)
        End If
        If DeleteConfirm = DialogResult.Yes Then
            ' The lookup rows are deleted and pushed before the scenario row itself is deleted.
            Dim BookRows() As DataRow = GeneratedDataset.RunDistMultScenarioLookupForm.Table.Select("RunDisturbanceMultiplierScenarioID = " & RunDisturbanceMultiplierScenarioID)
            Dim i As Integer
            For i = 0 To BookRows.Length - 1
                BookRows(i).Delete()
            Next
            GeneratedDataset.RunDistMultScenarioLookupForm.GetInstance.UpdateDataSet()

            ' CShort narrows the ID to a 16-bit value for DeleteRow, so IDs above 32767 overflow
            ' here.
            GeneratedDataset.RunDistMultScenarioForm.DeleteRow(CShort(RunDisturbanceMultiplierScenarioID), True, True)
            GeneratedDataset.RefreshAll.RefreshSimulationDs()
            ' The grid, both group lists and the text boxes are cleared, so nothing from the
            ' deleted scenario stays visible.
            DataGridViewDistMultLookup.DataSource = Nothing
            ListBoxTakenDisturbanceGroups.DataSource = Nothing
            ListBoxAvailableDisturbanceGroups.DataSource = Nothing
            TextBoxGroupDescription.Text = ""
            TextBoxGroupName.Text = ""
        End If
        ' The flag is cleared before the reselection below, so the handler runs normally for it.
        updatingRunDistMultScenario = False

        ' Even if the user declined the delete, the selection moves to the first scenario.
        If ListBoxDistMultiplierScenarios.Items.Count > 0 Then
            ListBoxDistMultiplierScenarios.SelectedIndex = 0
            ' The handler is called directly because setting SelectedIndex to its current value
            ' does not raise SelectedIndexChanged.
            ListBoxDistMultiplierScenarios_SelectedIndexChanged(Me, New System.EventArgs)
        End If

    End Sub
    ''' <summary>
    ''' Writes each edited grid multiplier back to the matching shared lookup row.
    ''' </summary>
    Private Sub ButtonSaveMultipliers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveMultipliers.Click
        Dim ChangedTable As DataTable
        ' GetChanges returns Nothing when no row was edited since the last AcceptChanges, and the
        ' method then does nothing.
        ChangedTable = DistMultiplierTable.GetChanges

        If Not ChangedTable Is Nothing Then
            Dim Row, ArchiveRow As DataRow
            For Each Row In ChangedTable.Rows
                ' The lookup row is found by the pair of scenario ID and group ID. The group ID is
                ' narrowed with ToInt16, so it must fit in 16 bits.
                ArchiveRow = GeneratedDataset.RunDistMultScenarioLookupForm.Table.Select("RunDisturbanceMultiplierScenarioID = " & RunDisturbanceMultiplierScenarioID & _
                        "AND DisturbanceGroupScenarioID =" & Convert.ToInt16(Row("DisturbanceGroupScenarioID")))(0)
                ' The dataset is pushed once for each changed row, not once at the end.
                ArchiveRow("Multiplier") = Row.Item("Multiplier")
                GeneratedDataset.RunDistMultScenarioLookupForm.GetInstance.UpdateDataSet()
            Next
            ' Accepting clears the row states, so saving again without new edits sends nothing.
            DistMultiplierTable.AcceptChanges()
        End If
    End Sub
    ''' <summary>
    ''' Saves the edited name and description into the current scenario row, then refreshes the
    ''' form.
    ''' </summary>
    Private Sub ButtonSaveGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveGroup.Click
        ' Changing the Name column updates the bound scenario list, so the flag keeps that update
        ' from reloading the form partway through.
        updatingRunDistMultScenario = True
        Dim DataRow As DataRow = GeneratedDataset.RunDistMultScenarioForm.Table.Select("RunDisturbanceMultiplierScenarioID = " & RunDisturbanceMultiplierScenarioID)(0)

        DataRow.Item("Name") = TextBoxGroupName.Text
        DataRow.Item("Description") = TextBoxGroupDescription.Text

        ' The flag is cleared before UpdateForm, so the refresh runs in full rather than stopping
        ' after the dataset refresh.
        GeneratedDataset.RunDistMultScenarioForm.GetInstance.UpdateDataSet()
        updatingRunDistMultScenario = False
        UpdateForm()

    End Sub
    ''' <summary>
    ''' Assigns each selected available group to the current scenario, with a multiplier of 1. A
    ''' group is skipped if any of its type and unit pairs is already covered.
    ''' </summary>
    Private Sub ButtonAddGroupLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddGroupLookup.Click
        Dim CandidateModel As DataRowView
        Dim NewLookupRow As DataRow
        Dim DistGroupRow As DataRow
        Dim DistGroupScenarioID, DistTypeID As Integer
        Dim CandidateIndex As Integer

        ' The available list's table is rebuilt only by UpdateForm after the loop, so the selected
        ' indices keep pointing at the same items while rows are added.
        For Each CandidateIndex In ListBoxAvailableDisturbanceGroups.SelectedIndices

            CandidateModel = CType(ListBoxAvailableDisturbanceGroups.Items.Item(CandidateIndex), DataRowView)
            NewLookupRow = GeneratedDataset.RunDistMultScenarioLookupForm.Table.NewRow

            Dim SPUGroupIDToCheck As Integer
            Dim DistTypeSPUCombIsValid As Boolean

            ' The group ID goes through ToInt16, so IDs must fit in 16 bits before being stored as
            ' Integer.
            DistGroupScenarioID = Convert.ToInt16(CandidateModel.Item("DisturbanceGroupScenarioID"))

            ' Build the new DataRow which should be added to the table
            NewLookupRow("RunDisturbanceMultiplierScenarioID") = RunDisturbanceMultiplierScenarioID
            NewLookupRow("DisturbanceGroupScenarioID") = DistGroupScenarioID
            ' Newly assigned groups start with a neutral multiplier of 1, which the user can then
            ' change in the grid.
            NewLookupRow("Multiplier") = 1

            ' The group's disturbance type and SPU group decide which type and unit pairs it would
            ' cover.
            DistGroupRow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.Select("DisturbanceGroupScenarioID = " & DistGroupScenarioID)(0)
            DistTypeID = Convert.ToInt32(DistGroupRow("DistTypeID"))
            SPUGroupIDToCheck = Convert.ToInt32(DistGroupRow("SPUGroupID"))
            ' Get DataRows concerning the selected SPU group
            Dim spuRows() As DataRow = GeneratedDataset.SPUGroupLookupForm.Table.Select("SPUGroupID = " & SPUGroupIDToCheck)
            Dim spuRow As DataRow

            Dim SPUIDToCheckAgainst As Integer

            DistTypeSPUCombIsValid = False

            For Each spuRow In spuRows
                SPUIDToCheckAgainst = CInt(spuRow("SPUID"))
                ' The key joins type and unit with a space, e.g. type 3 and unit 12 give "3 12",
                ' so "1 23" and "12 3" stay distinct. Pairs are recorded once a group is accepted,
                ' so a second selected group that overlaps one added earlier in this loop is rejected.
                If DistTypeSPUIDCombinations.ContainsKey(DistTypeID & " " & SPUIDToCheckAgainst) Then
                    ' True here means an overlap was found. The row is then dropped and none of
                    ' this group's pairs are recorded.
                    DistTypeSPUCombIsValid = True
                End If
            Next
            ' If new things can be added do it
            If DistTypeSPUCombIsValid = False Then
                ' Only when no overlap is found are all of this group's pairs recorded. Later
                ' groups in the same selection are then checked against them.
                For Each spuRow In spuRows
                    SPUIDToCheckAgainst = CInt(spuRow("SPUID"))
                    If Not DistTypeSPUIDCombinations.ContainsKey(DistTypeID & " " & SPUIDToCheckAgainst) Then
                        DistTypeSPUIDCombinations.Add(DistTypeID & " " & SPUIDToCheckAgainst, 0)
                    End If
                Next
                ' Adding the row to the shared table and pushing it right away means the refresh
                ' at the end already sees it.
                GeneratedDataset.RunDistMultScenarioLookupForm.Table.Rows.Add(NewLookupRow)

                'Update Database
                GeneratedDataset.RunDistMultScenarioLookupForm.GetInstance.UpdateDataSet()
            End If
        Next
        UpdateForm()
    End Sub
    ''' <summary>
    ''' Removes each selected taken group from the current scenario. UpdateForm then works out again
    ''' which groups are available.
    ''' </summary>
    Private Sub ButtonRemoveGroupLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemoveGroupLookup.Click
        Dim CandidateModel As DataRowView
        Dim CandidateIndex As Integer
        Dim LookupRow As datarow

        For Each CandidateIndex In ListBoxTakenDisturbanceGroups.SelectedIndices
            CandidateModel = CType(ListBoxTakenDisturbanceGroups.Items.Item(CandidateIndex), DataRowView)

            ' The lookup row is found by scenario ID and group ID. The first match is deleted and
            ' pushed, and deleting it frees the group's type and unit pairs for the next refresh.
            LookupRow = GeneratedDataset.RunDistMultScenarioLookupForm.Table.Select("RunDisturbanceMultiplierScenarioID = " & RunDisturbanceMultiplierScenarioID & _
                        "AND DisturbanceGroupScenarioID =" & Convert.ToInt16(CandidateModel.Item("DisturbanceGroupScenarioID")))(0)
            LookupRow.Delete()
            GeneratedDataset.RunDistMultScenarioLookupForm.GetInstance.UpdateDataSet()
        Next
        UpdateForm()
    End Sub
    ''' <summary>
    ''' Creates a scenario with placeholder text, then renames it using a resource prefix and the ID
    ''' returned in newID.
    ''' </summary>
    Private Sub ButtonAddScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddScenario.Click
        Dim newID As Short
        ' The name and description both become the prefix, a space and the ID. For example, ID 9
        ' gives "<prefix> 9".
        GeneratedDataset.RunDistMultScenarioForm.AddRow(newID, "empty", "empty", True, True)
        GeneratedDataset.RunDistMultScenarioForm.UpdateRow(newID, [Global].StringUtilities.GetStringResource("NewDistMultipliersAssumption") & " " & newID, [Global].StringUtilities.GetStringResource("NewDistMultipliersAssumption") & " " & newID, True, True)
        UpdateForm()
    End Sub
    ''' <summary>
    ''' Rows shown in the taken list: the group ID, plus a display name made of the group's name and
    ''' description joined by a comma.
    ''' </summary>
    Private UsedDistGroupTable As DataTable
    Private AvailableDistGroupTable As DataTable
    ''' <summary>
    ''' Used as a set of "type unit" keys covered by the current scenario. The stored value 0 is
    ''' never read.
    ''' </summary>
    Private DistTypeSPUIDCombinations As New Dictionary(Of String, Integer)
    ''' <summary>
    ''' Rebuilds the grid, the taken list and the available list for
    ''' RunDisturbanceMultiplierScenarioID from the shared tables.
    ''' </summary>
    Private Sub UpdateForm()
        ' The shared datasets are refreshed on every call, even when the rest of the rebuild is
        ' skipped below.
        ArchiveIndexDataset.Utilities.DoRefreshAll()

        If updatingRunDistMultScenario Then
            Return
        End If

        ' The pair set is cleared and built again from the saved lookup rows only, so pairs from
        ' groups that were removed disappear.
        DistTypeSPUIDCombinations.Clear()

        ' Rebuilding the multiplier table here drops any grid edits that have not been saved.
        BuildDisturbanceMultiplierTable()
        UpdateDataGridViewDistMultLookup()


        UsedDistGroupTable.Clear()
        AvailableDistGroupTable.Clear()
        Dim AvailableDistGroupHashTable As Hashtable
        AvailableDistGroupHashTable = New Hashtable

        Dim TakenRows() As DataRow

        Dim DistTypeID, SPUID As Integer
        Dim SelectedRow, BookRow, lookupRow, DistTypeRow As DataRow
        Dim DataRows As DataRow()

        ' Every group assigned to the current scenario is added to the taken list, and all of its
        ' type and unit pairs are recorded.
        TakenRows = GeneratedDataset.RunDistMultScenarioLookupForm.Table.Select("RunDisturbanceMultiplierScenarioID = " & RunDisturbanceMultiplierScenarioID)
        For Each BookRow In TakenRows
            lookupRow = GeneratedDataset.DisturbanceGroupScenarioForm.Table.Select("DisturbanceGroupScenarioID = " & BookRow("DisturbanceGroupScenarioID"))(0)
            DistTypeID = Convert.ToInt32(lookupRow("DistTypeID"))

            SelectedRow = UsedDistGroupTable.NewRow()
            SelectedRow("DisturbanceGroupScenarioID") = lookupRow("DisturbanceGroupScenarioID")
            SelectedRow("Name") = lookupRow("Name") & "," & lookupRow("Description")

            UsedDistGroupTable.Rows.Add(SelectedRow)
            ' Hashtable.Add throws if the scenario's lookup rows name the same group twice.
            AvailableDistGroupHashTable.Add(Convert.ToInt32(SelectedRow("DisturbanceGroupScenarioID")), Nothing)

            ' For example, a taken group of type 3 whose SPU group holds units 12 and 15 records
            ' the keys "3 12" and "3 15".
            DataRows = GeneratedDataset.SPUGroupLookupForm.Table.Select("SPUGroupID = " & lookupRow("SPUGroupID"))
            For Each DistTypeRow In DataRows
                SPUID = Convert.ToInt32(DistTypeRow("SPUID"))
                If Not DistTypeSPUIDCombinations.ContainsKey(DistTypeID & " " & SPUID) Then
                    DistTypeSPUIDCombinations.Add(DistTypeID & " " & SPUID, 0)
                End If
            Next
        Next
        ListBoxTakenDisturbanceGroups.DataSource = UsedDistGroupTable
        ListBoxTakenDisturbanceGroups.DisplayMember = "Name"

        Dim AvailableRows() As DataRow
        Dim TimeStepRow As DataRow
        Dim SPUIDAvail, DistTypeIDAvail, DistGroupScenIDAvail As Integer
        Dim SelectRowAvail As DataRow
        Dim NameAvail As String

        ' Every group scenario is tested. With the example keys above, a type 3 group over units
        ' 15 and 20 is hidden, while a type 4 group over unit 12 is offered.
        AvailableRows = GeneratedDataset.DisturbanceGroupScenarioForm.Table.Select()
        For Each SelectedRowAvail As DataRow In AvailableRows
            DistGroupScenIDAvail = Convert.ToInt32(SelectedRowAvail("DisturbanceGroupScenarioID"))
            DistTypeIDAvail = Convert.ToInt32(SelectedRowAvail("DistTypeID"))
            Dim AvailHasPair As Boolean = False
            Dim AvailOverlaps As Boolean = False
            For Each TimeStepRow In GeneratedDataset.SPUGroupLookupForm.Table.Select("SPUGroupID = " & SelectedRowAvail("SPUGroupID"))
                SPUIDAvail = Convert.ToInt32(TimeStepRow("SPUID"))
                AvailHasPair = True
                ' A group is offered only when none of its type and unit pairs is already
                ' covered. Groups already in the scenario are skipped, and a group with no unit
                ' rows is never offered.
                If DistTypeSPUIDCombinations.ContainsKey(DistTypeIDAvail & " " & SPUIDAvail) Then
                    AvailOverlaps = True
                    Exit For
                End If
            Next TimeStepRow
            ' A group is listed only if it has at least one unit row, no overlap, and is not
            ' already taken.
            If AvailHasPair AndAlso Not AvailOverlaps Then
                If (Not AvailableDistGroupHashTable.ContainsKey(DistGroupScenIDAvail)) Then
                    ' New Line to ListBox
                    SelectRowAvail = AvailableDistGroupTable.NewRow()
                    SelectRowAvail("DisturbanceGroupScenarioID") = DistGroupScenIDAvail
                    NameAvail = SelectedRowAvail("Name") & "," & SelectedRowAvail("Description")
                    SelectRowAvail("Name") = NameAvail

                    AvailableDistGroupTable.Rows.Add(SelectRowAvail)
                End If
            End If
        Next
        ListBoxAvailableDisturbanceGroups.DataSource = AvailableDistGroupTable
        ListBoxAvailableDisturbanceGroups.DisplayMember = "Name"
       
    End Sub

End Class
