' Edits growth multiplier scenarios. A scenario is chosen from a list, renamed, added or removed,
' has growth curve groups assigned or unassigned, and has a growth multiplier edited for each
' assigned group in a grid. The shared tables exposed by the generated form classes hold the data,
' and each change is pushed back through their UpdateDataSet calls. BuildGrowthMultiplierTable
' flattens the lookup rows into a local table for the grid, and ButtonSaveMultipliers copies grid
' edits back into the lookup table. Every action ends in UpdateForm, which rebuilds the grid and
' both group lists for the scenario held in RunGrowthMultiplierScenarioID.
Imports System.Collections.Generic

Imports System.Data
Imports System.Collections
Imports ArchiveIndexDataset.DataSetUtilities
Imports ArchiveIndexDataset.Utilities
Imports GeneratedDataset

Public Class FrmGrowthMultiplierComposer

  ''' <summary>
  ''' Single form handed out by getInstance; the Disposed handler clears it so a closed form is
  ''' replaced by a new one on the next call.
  ''' </summary>
  Private Shared _theInstance As FrmGrowthMultiplierComposer

  ''' <summary>
  ''' Backing value of AllowClose.
  ''' </summary>
  Private okToClose As Boolean

  Private okToHandleIndexChanges As Boolean = False

  Private DataViewLookup As DataView
  ''' <summary>
  ''' Selected scenario ID used by every lookup query, the grid filter and the save handlers; it
  ''' stays 0 until a scenario is picked in the list.
  ''' </summary>
  Private RunGrowthMultiplierScenarioID As Integer
  ''' <summary>
  ''' While True, SelectedIndexChanged ignores selection changes and UpdateForm stops after
  ''' DoRefreshAll, so rebinding caused by writing the scenario table does not reload the text boxes
  ''' or rebuild the lists.
  ''' </summary>
  Private updatingRunGrowthMultScenario As Boolean = False

  ''' <summary>
  ''' Flattened copy of the lookup rows for all scenarios, with group and scenario names joined in;
  ''' the grid shows a filtered view of it.
  ''' </summary>
  Private GrowthMultiplierTable As DataTable
  ''' <summary>
  ''' GCGroupID and GCGroupName of groups assigned to the current scenario, bound to
  ''' ListBoxTakenGrowthCurveGroups.
  ''' </summary>
  Private UsedGCGroupTable As DataTable
  ''' <summary>
  ''' Same two columns, holding groups that can still be assigned, bound to
  ''' ListBoxAvailableGrowthCurveGroups.
  ''' </summary>
  Private AvailableGCGroupTable As DataTable

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub


  Public Property AllowClose() As Boolean
    Get
      Return okToClose
    End Get
    Set(ByVal value As Boolean)
      okToClose = value
    End Set
  End Property

  Private Sub FrmGrowthMultiplierComposer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
    ' The flag for index changes is True only while the form is shown, and showing it again also
    ' raises it above other windows.
    If Visible Then
      BringToFront()
      okToHandleIndexChanges = True
    Else
      okToHandleIndexChanges = False
    End If
  End Sub

  Private Sub FrmGrowthMultiplierComposer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
    _theInstance = Nothing
  End Sub

  ''' <summary>
  ''' Creates the form lazily on first use and returns the same instance until it is disposed.
  ''' </summary>
  Public Shared Function getInstance() As FrmGrowthMultiplierComposer
    If _theInstance Is Nothing Then
      _theInstance = New FrmGrowthMultiplierComposer()
    End If

    Return _theInstance
  End Function

  ''' <summary>
  ''' Builds the schema of the used and available group tables, binds the scenario list, and fills
  ''' the local multiplier table before any scenario is selected.
  ''' </summary>
  Private Sub FrmGrowthMultiplierComposer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    UsedGCGroupTable = New DataTable
    Dim IDColumn As DataColumn = New DataColumn("GCGroupID", _
                                                Type.GetType("System.Int32"))
    Dim NameColumn As DataColumn = New DataColumn("GCGroupName", _
                                                  Type.GetType("System.String"))
    UsedGCGroupTable.Columns.Add(IDColumn)
    UsedGCGroupTable.Columns.Add(NameColumn)

    ' Copy duplicates schema and rows; the table is still empty here, so this yields a second
    ' empty table with the same two columns.
    AvailableGCGroupTable = UsedGCGroupTable.Copy

    ' No ValueMember is set, so SelectedValue returns the bound DataRowView itself, which the
    ' selection handler casts and reads.
    ListBoxGrowthMultiplierScenarios.DataSource = GeneratedDataset.RunGrowthMultScenarioForm.Table
    ListBoxGrowthMultiplierScenarios.DisplayMember = "Name"

    BuildGrowthMultiplierTable()

  End Sub

  ''' <summary>
  ''' Rebuilds GrowthMultiplierTable from scratch on each call, one row per lookup row of every
  ''' scenario, with names taken from the group and scenario tables by ID.
  ''' </summary>
  Private Sub BuildGrowthMultiplierTable()

    GrowthMultiplierTable = New DataTable("GrowthMultipliers")

    Dim RunGrowthMultiplierScenarioIDColumn As DataColumn = New DataColumn("RunGrowthMultiplierScenarioID", _
                                                System.Type.GetType("System.Int32"))
    Dim GCGroupIDColumn As DataColumn = New DataColumn("GCGroupID", _
                                                Type.GetType("System.Int32"))
    Dim RunGrowthMultiplierScenarioNameColumn As DataColumn = New DataColumn("RunGrowthMultiplierScenarioName", _
                                                  Type.GetType("System.String"))
    Dim GCGroupNameColumn As DataColumn = New DataColumn("GCGroupName", _
                                                  Type.GetType("System.String"))

    Dim bioMaxMultColumn As DataColumn = New DataColumn("bioMaxMult", _
                                                  Type.GetType("System.Single"))
    Dim growthMultColumn As DataColumn = New DataColumn("growthMult", _
                                                  Type.GetType("System.Single"))

    GrowthMultiplierTable.Columns.AddRange(New DataColumn() {RunGrowthMultiplierScenarioIDColumn, _
                                                          GCGroupIDColumn, _
                                                          RunGrowthMultiplierScenarioNameColumn, _
                                                          GCGroupNameColumn, _
                                                          bioMaxMultColumn, _
                                                          growthMultColumn})

    Dim GCGroupID As Integer
    Dim GCGroupName As String
    Dim GrowthMultiplierRow As DataRow
    Dim RunGrowthMultScenarioLookupRow As DataRow
    Dim RunGrowthMultiplierScenarioName As String

    For Each RunGrowthMultScenarioLookupRow In RunGrowthMultScenarioLookupForm.Table.rows
      ' Deleted rows are skipped because reading fields of a deleted DataRow throws.
      If RunGrowthMultScenarioLookupRow.RowState <> DataRowState.Deleted Then
        GrowthMultiplierRow = GrowthMultiplierTable.NewRow

        GrowthMultiplierRow("RunGrowthMultiplierScenarioID") = RunGrowthMultScenarioLookupRow("RunGrowthMultiplierScenarioID")

        GCGroupID = CType(RunGrowthMultScenarioLookupRow("GCGroupID"), Integer)
        GrowthMultiplierRow("GCGroupID") = GCGroupID

        ' Taking element (0) needs at least one matching group row; an ID with no group row makes
        ' the index throw.
        GCGroupName = GCGroupForm.Table.Select("GCGroupID = " & GCGroupID)(0)("GCGroupName")
        GrowthMultiplierRow("GCGroupName") = GCGroupName

        RunGrowthMultiplierScenarioName = RunGrowthMultScenarioForm.Table.Select("RunGrowthMultiplierScenarioID = " & RunGrowthMultScenarioLookupRow("RunGrowthMultiplierScenarioID"))(0)("Name")
        GrowthMultiplierRow("RunGrowthMultiplierScenarioName") = RunGrowthMultiplierScenarioName

        GrowthMultiplierRow("bioMaxMult") = RunGrowthMultScenarioLookupRow("bioMaxMult")

        GrowthMultiplierRow("growthMult") = RunGrowthMultScenarioLookupRow("growthMult")
        GrowthMultiplierTable.Rows.Add(GrowthMultiplierRow)
      End If
    Next
    ' Marks every row Unchanged, so GetChanges in ButtonSaveMultipliers later returns only the
    ' rows edited in the grid.
    GrowthMultiplierTable.AcceptChanges()
  End Sub

  ''' <summary>
  ''' Points the grid at the default view of GrowthMultiplierTable, filtered to the current
  ''' scenario, and sets which columns show and which can be edited.
  ''' </summary>
  Private Sub UpdateDataGridViewGrowthCurveGroupLookup()

    If GrowthMultiplierTable IsNot Nothing Then
      DataViewLookup = GrowthMultiplierTable.DefaultView
      ' For scenario 7 the filter is "RunGrowthMultiplierScenarioID =7", so only that scenario's
      ' group rows appear.
      DataViewLookup.RowFilter = "RunGrowthMultiplierScenarioID =" & RunGrowthMultiplierScenarioID
      DataGridViewGrowthCurveGroupLookup.DataSource = DataViewLookup

      ' IDs and bioMaxMult are hidden and both name columns are read-only, leaving growthMult as
      ' the one column the user edits.
      DataGridViewGrowthCurveGroupLookup.Columns("RunGrowthMultiplierScenarioID").Visible = False
      DataGridViewGrowthCurveGroupLookup.Columns("GCGroupID").Visible = False
      DataGridViewGrowthCurveGroupLookup.Columns("RunGrowthMultiplierScenarioName").HeaderText = StringUtilities.GetStringResource("DistMultScenarioNameColHeader")
      DataGridViewGrowthCurveGroupLookup.Columns("RunGrowthMultiplierScenarioName").ReadOnly = True
      DataGridViewGrowthCurveGroupLookup.Columns("GCGroupName").HeaderText = StringUtilities.GetStringResource("DistGroupScenarioNameColHeader")
      DataGridViewGrowthCurveGroupLookup.Columns("GCGroupName").ReadOnly = True

      DataGridViewGrowthCurveGroupLookup.Columns("bioMaxMult").Visible = False
      DataGridViewGrowthCurveGroupLookup.Columns("growthMult").HeaderText = Global.StringUtilities.GetStringResource("GrowthMultiplierColHeader")

    End If

  End Sub

  ''' <summary>
  ''' Loads the picked scenario's ID, name and description, then rebuilds the rest of the form for
  ''' it.
  ''' </summary>
  Private Sub ListBoxGrowthMultiplierScenarios_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxGrowthMultiplierScenarios.SelectedIndexChanged

    ' Skips the update while no item is selected or while the scenario table is being written.
    If ListBoxGrowthMultiplierScenarios.SelectedValue IsNot Nothing And Not updatingRunGrowthMultScenario Then

      Dim RunGrowthMultScenarioFormView As DataRowView
      RunGrowthMultScenarioFormView = ListBoxGrowthMultiplierScenarios.SelectedValue

      RunGrowthMultiplierScenarioID = CType(RunGrowthMultScenarioFormView("RunGrowthMultiplierScenarioID"), Integer)

      TextBoxGroupName.Text = RunGrowthMultScenarioFormView("Name").ToString
      TextBoxGroupDescription.Text = RunGrowthMultScenarioFormView("Description").ToString

      UpdateForm()

    End If

  End Sub

  ''' <summary>
  ''' Cancelling the failed commit keeps an unparsable cell value, such as text in growthMult, out
  ''' of the table and stops the grid's default error dialog.
  ''' </summary>
  Private Sub DataGridViewGrowthCurveGroupLookup_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridViewGrowthCurveGroupLookup.DataError
    e.Cancel = True
  End Sub


  ''' <summary>
  ''' Deletes the lookup row that links the current scenario to the selected assigned group, saves
  ''' the lookup table and rebuilds the lists.
  ''' </summary>
  Private Sub ButtonRemoveGCGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemoveGCGroup.Click

    If ListBoxTakenGrowthCurveGroups.SelectedValue IsNot Nothing Then

      Dim GCGroupView As DataRowView
      Dim GCGroupRow As DataRow

      GCGroupView = ListBoxTakenGrowthCurveGroups.SelectedValue
      ' Convert.ToInt16 restricts group IDs to the Short range; a larger ID throws
      ' OverflowException.
      GCGroupRow = RunGrowthMultScenarioLookupForm.Table.Select("RunGrowthMultiplierScenarioID = " & RunGrowthMultiplierScenarioID & "AND GCGroupID =" & Convert.ToInt16(GCGroupView("GCGroupID")))(0)
      GCGroupRow.Delete()
      RunGrowthMultScenarioLookupForm.GetInstance.UpdateDataSet()

      UpdateForm()

    End If

  End Sub

  ''' <summary>
  ''' The new lookup row is pushed to the dataset at once, so the group moves from the available
  ''' list to the assigned list when UpdateForm runs.
  ''' </summary>
  Private Sub ButtonAddGroupLookup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddGroupLookup.Click
    'Add a group to the RunGrowthMultScenario.  By default, each group provides a multiplier of 1.

    If ListBoxAvailableGrowthCurveGroups.SelectedValue IsNot Nothing Then

      'Clear dataset
      RunGrowthMultScenarioForm.DisposeFrm()
      RunGrowthMultScenarioLookupForm.DisposeFrm()

      Dim GCGroupView As DataRowView
      Dim GCGroupID As Integer
      Dim NewRow As DataRow

      GCGroupView = ListBoxAvailableGrowthCurveGroups.SelectedValue
      NewRow = RunGrowthMultScenarioLookupForm.Table.NewRow
      ' The group ID goes through Convert.ToInt16, so it must lie between -32768 and 32767.
      GCGroupID = Convert.ToInt16(GCGroupView("GCGroupID"))

      NewRow("RunGrowthMultiplierScenarioID") = RunGrowthMultiplierScenarioID
      NewRow("GCGroupID") = GCGroupID
      NewRow("bioMaxMult") = 1
      NewRow("growthMult") = 1

      RunGrowthMultScenarioLookupForm.Table.Rows.Add(NewRow)
      RunGrowthMultScenarioLookupForm.GetInstance.UpdateDataSet()

      UpdateForm()

    End If

  End Sub


  ''' <summary>
  ''' Writes the text box name and description into the scenario row and saves them.
  ''' </summary>
  Private Sub ButtonSaveGroup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveGroup.Click

    ' The flag is raised before the write so the list rebinding it causes does not reload the text
    ' boxes from the row while it changes.
    updatingRunGrowthMultScenario = True

    Dim RunGrowthMultScenarioRow As DataRow
    RunGrowthMultScenarioRow = RunGrowthMultScenarioForm.Table.Select("RunGrowthMultiplierScenarioID = " & RunGrowthMultiplierScenarioID)(0)

    RunGrowthMultScenarioRow("Name") = TextBoxGroupName.Text
    RunGrowthMultScenarioRow("Description") = TextBoxGroupDescription.Text
    RunGrowthMultScenarioForm.GetInstance.UpdateDataSet()
    ' Cleared before UpdateForm so that call runs its full rebuild.
    updatingRunGrowthMultScenario = False

    UpdateForm()

  End Sub

  ''' <summary>
  ''' Adds a scenario row with placeholder text, then renames it to the resource text followed by
  ''' the ID value.
  ''' </summary>
  Private Sub ButtonAddScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddScenario.Click

    ' This local Short hides the field, so adding a scenario leaves the selected scenario ID
    ' unchanged.
    Dim RunGrowthMultiplierScenarioID As Short
    RunGrowthMultScenarioForm.AddRow(RunGrowthMultiplierScenarioID, "empty", "empty", True, True)
    RunGrowthMultScenarioForm.UpdateRow(RunGrowthMultiplierScenarioID, _
                                        StringUtilities.GetStringResource("NewGrowthMultipliersAssumption") & " " & RunGrowthMultiplierScenarioID, _
                                        StringUtilities.GetStringResource("NewGrowthMultipliersAssumption") & " " & RunGrowthMultiplierScenarioID, _
                                        True, True)
    RunGrowthMultScenarioLookupForm.DisposeFrm()
    UpdateForm()

  End Sub

  ''' <summary>
  ''' Deletes the current scenario and its group links, asking for confirmation first only if run
  ''' rows or stand initialization rows refer to it.
  ''' </summary>
  Private Sub ButtonRemoveGrowthMultScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemoveGrowthMultScenario.Click
    updatingRunGrowthMultScenario = True
    Dim NumRunRows As Integer = RunTableForm.Table.Select("RunGrowthMultiplierScenarioID = " & RunGrowthMultiplierScenarioID).Length
    Dim NumStandInitializationRows As Integer = StandInitializationForm.Table.Select("RunGrowthMultiplierScenarioID = " & RunGrowthMultiplierScenarioID).Length

    Dim cascadeDelete As DialogResult = DialogResult.Yes
    ' With no references the dialog is skipped and cascadeDelete stays Yes, so the delete goes
    ' ahead at once.
    If NumRunRows > 0 Or NumStandInitializationRows > 0 Then
      cascadeDelete = MessageBox.Show(String.Format(StringUtilities.GetStringResource("CascadeDeleteWarning"), NumRunRows, "tblRunTable"), StringUtilities.GetStringResource("TitleCascadeDeleteWarning"), MessageBoxButtons.YesNo)
    End If

    If cascadeDelete = DialogResult.Yes Then
      ' Lookup rows are deleted and saved before the scenario row itself is deleted.
      Dim GrowthMultScenarioLookups As DataRow() = RunGrowthMultScenarioLookupForm.Table.Select("RunGrowthMultiplierScenarioID = " & RunGrowthMultiplierScenarioID)
      ' Select returns a separate array, so marking its rows deleted does not change the array
      ' being looped over.
      For i As Integer = 0 To GrowthMultScenarioLookups.Length - 1
        GrowthMultScenarioLookups(i).Delete()
      Next
      RunGrowthMultScenarioLookupForm.GetInstance.UpdateDataSet()

      RunGrowthMultScenarioForm.DeleteRow(RunGrowthMultiplierScenarioID, True, True)
      RefreshAll.RefreshSimulationDs()

      'Remove the forms for this assumption survey option
      DataGridViewGrowthCurveGroupLookup.DataSource = Nothing
      ListBoxTakenGrowthCurveGroups.DataSource = Nothing
      ListBoxAvailableGrowthCurveGroups.DataSource = Nothing

      TextBoxGroupDescription.Text = ""
      TextBoxGroupName.Text = ""
    End If
    ' Cleared before reselecting so the selection handler below is not skipped.
    updatingRunGrowthMultScenario = False

    If ListBoxGrowthMultiplierScenarios.Items.Count > 0 Then
      ListBoxGrowthMultiplierScenarios.SelectedIndex = 0
      ' Called directly because setting SelectedIndex to the index it already has raises no
      ' SelectedIndexChanged event.
      ListBoxGrowthMultiplierScenarios_SelectedIndexChanged(Me, New EventArgs)
    End If
  End Sub

  ''' <summary>
  ''' Only rows edited since the last AcceptChanges are returned, so unchanged rows are not written
  ''' back.
  ''' </summary>
  Private Sub ButtonSaveMultipliers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveMultipliers.Click
    'Get the changes from the local GrowthMultiplierTable, update tblRunGrowthMultScenarioLookup, and update the dataset

    Dim changes As DataTable = GrowthMultiplierTable.GetChanges
    Dim row As DataRow
    Dim lookupRow As DataRow
    If changes IsNot Nothing Then
      For Each row In changes.Rows
        ' Each edited row is matched to its lookup row by the current scenario and the row's group
        ' ID; the grid only shows rows of that scenario.
        lookupRow = RunGrowthMultScenarioLookupForm.Table.Select("RunGrowthMultiplierScenarioID = " & RunGrowthMultiplierScenarioID & "AND GCGroupID =" & Convert.ToInt16(row("GCGroupID")))(0)
        lookupRow("bioMaxMult") = row("bioMaxMult")
        lookupRow("growthMult") = row("growthMult")
      Next

      RunGrowthMultScenarioLookupForm.GetInstance.UpdateDataSet()
    End If

  End Sub

  ''' <summary>
  ''' Refreshes shared data, then, unless the scenario table is being written, rebuilds the grid,
  ''' the assigned group list and the available group list for the current scenario.
  ''' </summary>
  Private Sub UpdateForm()

    ' Runs before the flag check, so shared data is refreshed even when the rebuild below is
    ' skipped.
    DoRefreshAll()

    If updatingRunGrowthMultScenario Then
      Return
    End If

    BuildGrowthMultiplierTable()
    UpdateDataGridViewGrowthCurveGroupLookup()
    ' Both tables stay bound to their list boxes, so they are emptied and refilled rather than
    ' replaced.
    UsedGCGroupTable.Clear()
    AvailableGCGroupTable.Clear()

    Dim GCGroupsRows As DataRow()

    Dim AllGCIDs As Hashtable = New Hashtable

    Dim GCGroupID As Integer
    Dim GCGroupRow As DataRow
    Dim GCGroupFormRows As DataRow()
    Dim UsedGCGroupRow As DataRow
    Dim GCID As Integer
    Dim GCGroupLookupRow As DataRow
    ' Each group assigned to the current scenario goes into the used table, and each of its curve
    ' IDs is recorded in AllGCIDs.
    For Each RunGrowthMultScenarioLookupRow As DataRow In RunGrowthMultScenarioLookupForm.Table.Select("RunGrowthMultiplierScenarioID = " & RunGrowthMultiplierScenarioID)

      GCGroupID = Convert.ToInt32(RunGrowthMultScenarioLookupRow("GCGroupID"))

      GCGroupRow = GCGroupForm.Table.Select("GCGroupID = " & GCGroupID)(0)
      UsedGCGroupRow = UsedGCGroupTable.NewRow
      UsedGCGroupRow("GCGroupID") = GCGroupID
      UsedGCGroupRow("GCGroupName") = GCGroupRow("GCGroupName")

      UsedGCGroupTable.Rows.Add(UsedGCGroupRow)

      GCGroupFormRows = GCGroupLookupForm.Table.Select("GCGroupID = " & GCGroupID)
      For Each GCGroupLookupRow In GCGroupFormRows
        GCID = Convert.ToInt32(GCGroupLookupRow("GCID"))
        ' A curve may belong to only one assigned group per scenario; a curve already recorded by
        ' another assigned group raises an exception naming the scenario and group.
        If Not AllGCIDs.ContainsKey(GCID) Then
          AllGCIDs.Add(GCID, GCGroupLookupRow)
        Else
          Throw New Exception("Duplicate GCIDs detected in GCGroups in tblRunGrowthMultScenarioLookup: RunGrowthMultiplierScenarioID = " & RunGrowthMultiplierScenarioID & ", GCGroupID = " & RunGrowthMultScenarioLookupRow("GCGroupID"))
        End If
      Next

    Next

    ListBoxTakenGrowthCurveGroups.DataSource = UsedGCGroupTable
    ListBoxTakenGrowthCurveGroups.DisplayMember = "GCGroupName"

    ' True when the group being checked cannot be offered for assignment.
    Dim GCRows As Boolean

    GCGroupsRows = GCGroupForm.Table.Select()

    Dim GCGRow As DataRow
    Dim LookupRows As DataRow()
    Dim LookupRow As DataRow
    Dim AvailableGCGroupRow As DataRow
    Dim AvailableGCGroupFormRow As DataRow

    ' A group is offered only when none of its curves is already covered. With groups A {1,2} and
    ' B {2,3}, assigning A hides both A and B, since B shares curve 2. A group with no curves is
    ' offered unless it is already assigned.
    For Each GCGRow In GCGroupsRows
      GCGroupID = Convert.ToInt32(GCGRow("GCGroupID"))
      LookupRows = GCGroupLookupForm.Table.Select("GCGroupID = " & GCGroupID)

      ' Starts True for a group already assigned, so it is never listed as available too.
      GCRows = UsedGCGroupTable.Select("GCGroupID = " & GCGroupID).Length > 0

      For Each LookupRow In LookupRows

        GCID = Convert.ToInt32(LookupRow("GCID"))

        If AllGCIDs.ContainsKey(GCID) Then
          GCRows = True
          Exit For
        End If

      Next

      ' Groups that are not assigned and share no curve with an assigned group are copied, ID and
      ' name, into the available table.
      If Not GCRows Then
        AvailableGCGroupFormRow = GCGroupForm.Table.Select("GCGroupID = " & GCGroupID)(0)
        AvailableGCGroupRow = AvailableGCGroupTable.NewRow
        AvailableGCGroupRow("GCGroupID") = GCGroupID
        AvailableGCGroupRow("GCGroupName") = AvailableGCGroupFormRow("GCGroupName")
        AvailableGCGroupTable.Rows.Add(AvailableGCGroupRow)
      End If

    Next

    ListBoxAvailableGrowthCurveGroups.DataSource = AvailableGCGroupTable
    ListBoxAvailableGrowthCurveGroups.DisplayMember = "GCGroupName"

  End Sub

End Class
