' Provides a reusable window for editing stand initialization historic GC scenarios held in the
' shared GeneratedDataset tables. Load binds the scenario list and fills two dictionaries that map
' each GCID to an "ID - Name" display string and back. Picking a scenario rebuilds an in-memory
' table that joins each inventory group's lookup row with display names, and binds it to a grid
' where two combo columns edit those names. Save maps the edited names back to IDs on the stored
' lookup rows, persists them and then updates the scenario's name and description. Only one form
' exists at a time, handed out by getInstance until it is disposed.
Imports System.Windows.Forms
Imports [Global]


Public Class FrmHistoricGCComposer

    ''' <summary>
    ''' Keys are the display strings built in Load, so GCID 3 named "A" is stored as 3 -&gt; "3 -
    ''' A". Add throws ArgumentException on a repeated GCID.
    ''' </summary>
    Private GCIDToGCNameLookup As New Generic.Dictionary(Of Integer, String)
    ''' <summary>
    ''' Reverse of GCIDToGCNameLookup, used on save to turn a combo choice back into its GCID. A
    ''' repeated display string would make Add throw.
    ''' </summary>
    Private GCNameToGCIDLookup As New Generic.Dictionary(Of String, Integer)

    ''' <summary>
    ''' -1 means no scenario is selected, and UpdateForm does nothing while it stays -1.
    ''' </summary>
    Private StandInitGCAssumptionID As Integer = -1
    ''' <summary>
    ''' Rebuilt from scratch by BuildDisturbanceTable on each selection. It stays Nothing until the
    ''' first build, and the grid binds to its DefaultView.
    ''' </summary>
    Private StandInitGCLookup As DataTable

    ''' <summary>
    ''' The single shared form returned by getInstance. Disposed clears it.
    ''' </summary>
    Private Shared _theInstance As FrmHistoricGCComposer

    Private okToClose As Boolean

    Private okToHandleIndexChanges As Boolean = False

    ''' <summary>
    ''' Set only after Load has filled the GC dictionaries, because BuildDisturbanceTable indexes
    ''' GCIDToGCNameLookup and would fail on empty dictionaries.
    ''' </summary>
    Private FormLoaded As Boolean

    Public Property AllowClose() As Boolean
        Get
            Return okToClose
        End Get
        Set(ByVal value As Boolean)
            okToClose = value
        End Set
    End Property

    ''' <summary>
    ''' A reused instance may sit behind other windows, so showing it brings it to the front.
    ''' </summary>
    Private Sub FrmHistoricGCComposer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            okToHandleIndexChanges = True
        Else
            okToHandleIndexChanges = False
        End If
    End Sub

    Private Sub FrmHistoricGCComposer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Clearing the shared reference makes the next getInstance call build a new form instead
        ' of returning a disposed one.
        _theInstance = Nothing
    End Sub

    ''' <summary>
    ''' Creates the form lazily on first use, then returns the same instance until it is disposed.
    ''' </summary>
    Public Shared Function getInstance() As FrmHistoricGCComposer

        If _theInstance Is Nothing Then
            _theInstance = New FrmHistoricGCComposer
        End If
        Return _theInstance
    End Function

    Private Sub FrmHistoricGCComposer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Binding can raise SelectedIndexChanged before the dictionaries exist. FormLoaded is
            ' still False then, so UpdateForm waits for the explicit call at the end of Load.
            ListBoxStandInitHistoricGCScenario.DataSource = GeneratedDataset.StandInitHistoricGCScenarioForm.Table
        Catch ex As System.Data.OleDb.OleDbException
            ' If the data cannot be read, the form is disabled and FormLoaded stays False, so the
            ' grid is never built.
            Me.Enabled = False
            Exit Sub
        End Try

        ListBoxStandInitHistoricGCScenario.DisplayMember = "Name"

        GCNameToGCIDLookup.Clear()
        GCIDToGCNameLookup.Clear()

        Dim tmpID As Integer
        For Each dr As DataRow In GeneratedDataset.GCForm.Table.Rows
            tmpID = Convert.ToInt32(dr("GCID"))
            GCIDToGCNameLookup.Add(tmpID, tmpID & " - " & dr("Name"))
            GCNameToGCIDLookup.Add(tmpID & " - " & dr("Name").ToString, tmpID)
        Next

        FormLoaded = True
        ' Builds the grid for whatever scenario the bound list has already selected.
        UpdateForm()

    End Sub

    Private Sub ButtonAddScenario_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonAddScenario.Click

        Dim newGroupDialog As New InventoryGroupTools.InventoryGroupDialog(True, StringUtilities.GetStringResource("RunGrowthMultiplierScenario"), StringUtilities.GetStringResource("RunGrowthMultiplierScenario"), New Generic.List(Of Integer))

        Dim dlgResult As DialogResult = newGroupDialog.ShowDialog()

        If dlgResult = DialogResult.OK Then
            Dim newStandInitGCScenarioID As Int16 = -1
            ' The ID starts at -1 and is passed to AddRow before it is written into each new
            ' lookup row. A failed insert throws instead of leaving orphan lookup rows.
            If GeneratedDataset.StandInitHistoricGCScenarioForm.AddRow(newStandInitGCScenarioID, newGroupDialog.GroupName, newGroupDialog.Description, True, True) Then
                ' Each inventory group created in the dialog gets one lookup row, with both GC IDs
                ' set to 1. GCID 1 must exist in the GC table, or BuildDisturbanceTable throws
                ' KeyNotFoundException for these rows.
                For Each invGroupID As Integer In newGroupDialog.NewInventoryGroupIDs
                    Dim tmpDR As DataRow = GeneratedDataset.StandInitHistoricGCLookupForm.Table.NewRow()
                    tmpDR("StandInitGCAssumptionID") = newStandInitGCScenarioID
                    tmpDR("InventoryGroupID") = invGroupID
                    tmpDR("HistoricGCID") = 1
                    tmpDR("LastPassGCID") = 1
                    GeneratedDataset.StandInitHistoricGCLookupForm.Table.Rows.Add(tmpDR)
                Next
            Else
                Throw New Exception("Insert to tblStandInitHistoricGCScenario failed")
            End If

            ' Persists the new lookup rows. Rebinding the list afterwards shows the new scenario.
            GeneratedDataset.StandInitHistoricGCLookupForm.GetInstance.UpdateDataSet()

            ListBoxStandInitHistoricGCScenario.DataSource = GeneratedDataset.StandInitHistoricGCScenarioForm.Table
            ListBoxStandInitHistoricGCScenario.DisplayMember = "Name"

        End If

    End Sub

    Private Sub ButtonRemoveScenario_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonRemoveScenario.Click

        ' Counts stand initialization rows that refer to the selected scenario. With no selection
        ' the ID is -1.
        Dim numDepends As Integer = GeneratedDataset.StandInitializationForm.Table.Select("StandInitGCAssumptionID = " & StandInitGCAssumptionID).Length

        Dim dlgResult As DialogResult = DialogResult.Yes
        ' The cascade warning appears only when dependants exist. Otherwise the delete goes ahead
        ' as if Yes were chosen.
        If numDepends > 0 Then
            dlgResult = MessageBox.Show(String.Format(StringUtilities.GetStringResource("CascadeDeleteWarning"), numDepends, "tblStandInitHistoricGCScenario"), StringUtilities.GetStringResource("TitleCascadeDeleteWarning"), MessageBoxButtons.YesNo)
        End If

        If dlgResult = DialogResult.Yes Then

            ' CShort throws OverflowException for IDs outside the Int16 range.
            If Not GeneratedDataset.StandInitHistoricGCScenarioForm.DeleteRow(CShort(StandInitGCAssumptionID), True, True) Then

                Throw New Exception("Failed to delete row from StandInitHistoricGCScenarioForm")
            End If

            GeneratedDataset.StandInitHistoricGCScenarioForm.DisposeFrm()
            GeneratedDataset.StandInitHistoricGCLookupForm.DisposeFrm()

            'This also affects the run dataset, which is the one used for the Historic GC assumption
            GeneratedDataset.RefreshAll.RefreshSimulationDs()

            ' Clears the grid and text boxes so the deleted scenario's details no longer show.
            DataGridViewGCLookup.DataSource = Nothing
            TextBoxGroupDescription.Text = ""
            TextBoxGroupName.Text = ""

        End If

        ' The list is rebound even when the user answered No.
        ListBoxStandInitHistoricGCScenario.DataSource = GeneratedDataset.StandInitHistoricGCScenarioForm.Table
        ListBoxStandInitHistoricGCScenario.DisplayMember = "Name"

        If ListBoxStandInitHistoricGCScenario.Items.Count > 0 Then
            ListBoxStandInitHistoricGCScenario.SelectedIndex = 0
            ' Setting SelectedIndex to a value it already holds raises no event, so the handler is
            ' called directly to refresh the fields and grid.
            ListBoxStandInitHistoricGCScenario_SelectedIndexChanged(Me, New System.EventArgs)
        End If

    End Sub

    Private Sub ListBoxStandInitHistoricGCScenario_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxStandInitHistoricGCScenario.SelectedIndexChanged

        ' SelectedItem is Nothing when the list is empty, and then the current fields are left as
        ' they are.
        If Not ListBoxStandInitHistoricGCScenario.SelectedItem Is Nothing Then

            'The following is similar to the Distrubance Scenario composer
            Dim selectedStandInitChoice As DataRowView = ListBoxStandInitHistoricGCScenario.SelectedValue
            ' No ValueMember is set, so SelectedValue is the bound DataRowView itself, and the
            ' scenario's columns are read from it.
            StandInitGCAssumptionID = CInt(selectedStandInitChoice("StandInitGCAssumptionID"))

            TextBoxGroupName.Text = selectedStandInitChoice("Name").ToString
            TextBoxGroupDescription.Text = selectedStandInitChoice("Description").ToString

            UpdateForm()

        End If


    End Sub

    Private Sub UpdateForm()
        ' Needs both the GC dictionaries and a selected scenario before it builds anything.
        If FormLoaded AndAlso StandInitGCAssumptionID <> -1 Then
            BuildDisturbanceTable()
            UpdateDataGridViewInventoryGroupLookup()
        End If
    End Sub

    Private Sub UpdateDataGridViewInventoryGroupLookup()
        If Not StandInitGCLookup Is Nothing Then
            Dim GCLookup As DataView = StandInitGCLookup.DefaultView

            ' Clearing first is needed, or the two combo columns added below would pile up with
            ' each rebuild.
            DataGridViewGCLookup.Columns.Clear()
            DataGridViewGCLookup.DataSource = GCLookup

            ' ID columns and the raw name columns are hidden. The combo columns below bind to the
            ' same HistoricGCName and LastPassGCName fields in their place.
            DataGridViewGCLookup.Columns("ScenarioName").Visible = False
            DataGridViewGCLookup.Columns("StandInitGCAssumptionID").Visible = False
            DataGridViewGCLookup.Columns("InventoryGroupID").Visible = False
            DataGridViewGCLookup.Columns("HistoricGCID").Visible = False
            DataGridViewGCLookup.Columns("LastPassGCID").Visible = False

            DataGridViewGCLookup.Columns("HistoricGCName").Visible = False
            DataGridViewGCLookup.Columns("LastPassGCName").Visible = False

            DataGridViewGCLookup.Columns("InventoryGroupName").ReadOnly = True
            DataGridViewGCLookup.Columns("InventoryGroupName").HeaderText = StringUtilities.GetStringResource("DistGroupScenarioNameColHeader")
            ' "/" yields a Double that is rounded into the Integer width, so a 500-pixel grid
            ' gives 166.67, rounded to 167.
            DataGridViewGCLookup.Columns("InventoryGroupName").Width = DataGridViewGCLookup.Width / 3

            Dim dataGridViewCombo1 As New DataGridViewComboBoxColumn
            Dim dataGridViewCombo2 As New DataGridViewComboBoxColumn

            ' Combo items are the same display strings that BuildDisturbanceTable writes, so each
            ' cell's value matches an item in the list.
            For Each GCName As String In GCNameToGCIDLookup.Keys
                dataGridViewCombo1.Items.Add(GCName)
                dataGridViewCombo2.Items.Add(GCName)
            Next

            dataGridViewCombo1.DataPropertyName = "HistoricGCName"
            dataGridViewCombo1.Width = DataGridViewGCLookup.Width / 3
            dataGridViewCombo1.HeaderText = StringUtilities.GetStringResource("HistoricGCColHeader")
            DataGridViewGCLookup.Columns.Add(dataGridViewCombo1)

            dataGridViewCombo2.DataPropertyName = "LastPassGCName"
            dataGridViewCombo2.Width = DataGridViewGCLookup.Width / 3
            dataGridViewCombo2.HeaderText = StringUtilities.GetStringResource("LastPassColHeader")
            DataGridViewGCLookup.Columns.Add(dataGridViewCombo2)

        End If

    End Sub

    Private Sub BuildDisturbanceTable()
        StandInitGCLookup = New DataTable("StandInitDistLookup")

        Dim scenarioName As New DataColumn("ScenarioName", Type.GetType("System.String"))
        Dim standInitGCAssumptionIDCol As New DataColumn("StandInitGCAssumptionID", Type.GetType("System.Int32"))

        Dim invGroupName As New DataColumn("InventoryGroupName", Type.GetType("System.String"))
        Dim invGroupID As New DataColumn("InventoryGroupID", Type.GetType("System.Int32"))

        Dim historicGCID As New DataColumn("HistoricGCID", Type.GetType("System.Int32"))
        Dim historicGCName As New DataColumn("HistoricGCName", Type.GetType("System.String"))
        Dim lastPassGCID As New DataColumn("LastPassGCID", Type.GetType("System.Int32"))
        Dim lastPassGCName As New DataColumn("LastPassGCName", Type.GetType("System.String"))

        StandInitGCLookup.Columns.AddRange(New DataColumn() {scenarioName, _
                                                        standInitGCAssumptionIDCol, _
                                                        invGroupName, _
                                                        invGroupID, _
                                                        historicGCID, _
                                                        historicGCName, _
                                                        lastPassGCID, _
                                                        lastPassGCName})

        Dim tmpDr As DataRow
        Dim groupIDDr As DataRow

        Dim scenarioRows() As DataRow = GeneratedDataset.StandInitHistoricGCScenarioForm.Table.Select("StandInitGCAssumptionID = " & StandInitGCAssumptionID)
        ' With no matching scenario row, the table keeps its columns but has no rows, so the grid
        ' comes up empty.
        If scenarioRows.Length = 0 Then Return
        Dim theScenarioName As String = scenarioRows(0)("Name").ToString

        For Each groupIDDr In GeneratedDataset.StandInitHistoricGCLookupForm.Table.Select("StandInitGCAssumptionID = " & StandInitGCAssumptionID)
            tmpDr = StandInitGCLookup.NewRow

            tmpDr(scenarioName) = theScenarioName
            tmpDr(standInitGCAssumptionIDCol) = StandInitGCAssumptionID
            ' Takes the first inventory group row with this ID. A missing group makes the (0)
            ' index throw.
            tmpDr(invGroupName) = GeneratedDataset.InventoryGroupForm.Table.Select("InventoryGroupID = " & groupIDDr("InventoryGroupID"))(0)("Name").ToString
            tmpDr(invGroupID) = groupIDDr("InventoryGroupID")
            tmpDr(historicGCID) = groupIDDr("HistoricGCID")
            ' Throws KeyNotFoundException if the stored GCID is not among the GC rows loaded in
            ' Load.
            tmpDr(historicGCName) = GCIDToGCNameLookup(Convert.ToInt32(groupIDDr("HistoricGCID")))
            tmpDr(lastPassGCID) = groupIDDr("LastPassGCID")
            tmpDr(lastPassGCName) = GCIDToGCNameLookup(Convert.ToInt32(groupIDDr("LastPassGCID")))
            StandInitGCLookup.Rows.Add(tmpDr)
        Next


        ' Marks every built row as unchanged, so GetChanges on save returns only the rows the user
        ' edited in the grid.
        StandInitGCLookup.AcceptChanges()
    End Sub

    Private Sub ButtonSaveScenario_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSaveScenario.Click
        ' A blank or whitespace-only name saves nothing and shows a prompt instead.
        If TextBoxGroupName.Text.Trim <> "" Then
            ' GetChanges returns Nothing when no grid cell was edited, and then only the name and
            ' description are saved.
            Dim changes As DataTable = StandInitGCLookup.GetChanges
            If Not changes Is Nothing Then
                For Each dr As DataRow In changes.Rows
                    ' Picks the stored lookup row for this scenario and inventory group, taking
                    ' the first match. Convert.ToInt16 throws for group IDs above 32767.
                    Dim tmpInitGCLookupRow As DataRow = GeneratedDataset.StandInitHistoricGCLookupForm.Table.Select("StandInitGCAssumptionID = " & StandInitGCAssumptionID & "AND InventoryGroupID =" & Convert.ToInt16(dr("InventoryGroupID")))(0)
                    ' The combo holds a display string, and the reverse dictionary turns it back
                    ' into the GCID that is stored.
                    tmpInitGCLookupRow("HistoricGCID") = GCNameToGCIDLookup(dr("HistoricGCName"))
                    tmpInitGCLookupRow("LastPassGCID") = GCNameToGCIDLookup(dr("LastPassGCName"))
                Next

                Threading.Thread.Sleep(2)
                GeneratedDataset.StandInitHistoricGCLookupForm.GetInstance.UpdateDataSet()
                ' After persisting, accepting the changes means a later save sends only newer
                ' edits.
                StandInitGCLookup.AcceptChanges()
            End If

            ' The name and description are written on every save, whether or not the grid changed.
            GeneratedDataset.StandInitHistoricGCScenarioForm.UpdateRow(CShort(StandInitGCAssumptionID), TextBoxGroupName.Text, TextBoxGroupDescription.Text, True, True)

        Else
            MessageBox.Show("Enter a name")
        End If

    End Sub
End Class
