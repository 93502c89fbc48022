Option Explicit On 

Imports InventoryGroupTools

Public Class FrmHistoricDistTypeComposer
    ''' <summary>
    ''' Local copy of the selected scenario's lookup rows, rebuilt by BuildDisturbanceTable on each
    ''' UpdateForm; its pending row changes are what the save button writes back.
    ''' </summary>
    Private StandInitDistLookup As DataTable
    ''' <summary>
    ''' Maps a disturbance type ID to its display string, e.g. ID 3 with name "X" maps to "3 - X";
    ''' the reverse dictionary below holds the same pairs the other way round.
    ''' </summary>
    Private DistTypeIDToDistTypeNameLookup As Dictionary(Of Int32, String) = New Dictionary(Of Int32, String)
    Private DistTypeNameToDistTypeIDLookup As Dictionary(Of String, Int32) = New Dictionary(Of String, Int32)
    ''' <summary>
    ''' True while the remove handler rebinds the list box, so the selection handler ignores the
    ''' index changes that the rebinding raises.
    ''' </summary>
    Private updatingStandInitDistScenario As Boolean
    ''' <summary>
    ''' -1 means no scenario is selected yet, which UpdateForm checks before building anything.
    ''' </summary>
    Private StandInitDistAssumptionID As Int32 = -1
    ''' <summary>
    ''' Holds the single instance handed out by getInstance; the Disposed handler resets it.
    ''' </summary>
    Private Shared _theInstance As FrmHistoricDistTypeComposer
    Private okToClose As Boolean
    Private okToHandleIndexChanges As Boolean = False
    ''' <summary>
    ''' Guards UpdateForm, because binding the list box in Load can raise SelectedIndexChanged
    ''' before the disturbance type dictionaries are filled.
    ''' </summary>
    Private FormLoaded As Boolean

#Region " Constructor and Cleanup "

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Brings the form to the front each time it is shown and sets okToHandleIndexChanges to follow
    ''' visibility.
    ''' </summary>
    Private Sub FrmHistoricDistTypeComposer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            Me.okToHandleIndexChanges = True
        Else
            Me.okToHandleIndexChanges = False
        End If
    End Sub

    Public Property AllowClose() As Boolean
        Get
            Return Me.okToClose
        End Get
        Set(ByVal Value As Boolean)
            Me.okToClose = Value
        End Set
    End Property

    ''' <summary>
    ''' Clearing the shared reference makes the next getInstance call build a new form instead of
    ''' returning a disposed one.
    ''' </summary>
    Private Sub FrmHistoricDistTypeComposer_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Disposed
        _theInstance = Nothing
    End Sub

#End Region

    ''' <summary>
    ''' Lazily creates the form on first call and returns the same instance on later calls until it
    ''' is disposed.
    ''' </summary>
    Public Shared Function getInstance() As FrmHistoricDistTypeComposer
        If _theInstance Is Nothing Then
            _theInstance = New FrmHistoricDistTypeComposer()
        End If
        Return _theInstance
    End Function

    ''' <summary>
    ''' Created empty in Load and passed unchanged to the inventory group dialog.
    ''' </summary>
    Private ExcludedLandClasses As List(Of Int32)

    Private Sub FrmHistoricDistTypeComposer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ExcludedLandClasses = New List(Of Int32)

        ' Assign the scenario table to the list box
        Me.ListBoxStandInitDistScenario.DataSource = GeneratedDataset.StandInitDistScenarioForm.Table
        Me.ListBoxStandInitDistScenario.DisplayMember = "Name"

        ' create the dictionary of disturbance type names and IDs
        DistTypeNameToDistTypeIDLookup.Clear()
        DistTypeIDToDistTypeNameLookup.Clear()

        Dim rowNumber As Int32
        Dim dstRow As DataRow
        ' Dictionary.Add throws ArgumentException on a repeated key, so two rows with the same
        ' DistTypeID, or the same "ID - Name" string, stop the load.
        For Each dstRow In GeneratedDataset.DisturbanceTypeForm.Table.Rows
            rowNumber = Convert.ToInt32(dstRow("DistTypeID"))
            Me.DistTypeIDToDistTypeNameLookup.Add(rowNumber, CType(rowNumber & " - ", String) & dstRow("DistTypeName"))
            DistTypeNameToDistTypeIDLookup.Add(CType(rowNumber & " - ", String) & dstRow("DistTypeName").ToString, rowNumber)
        Next

        ' Only now are the lookups ready, so the flag is set and the first build runs for whatever
        ' scenario the list box selection already set.
        Me.FormLoaded = True
        Me.UpdateForm()
    End Sub

    ''' <summary>
    ''' Asks the user for a new group, adds a scenario row, then adds one lookup row per new
    ''' inventory group and persists the lookup table.
    ''' </summary>
    Private Sub ButtonAddScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonAddScenario.Click
        Dim groupDialog As InventoryGroupTools.InventoryGroupDialog = _
         New InventoryGroupTools.InventoryGroupDialog(True, Global.StringUtilities.GetStringResource("HistoricDistTypeScenario"), Global.StringUtilities.GetStringResource("HistoricDistTypeScenario"), Me.ExcludedLandClasses)
        Dim result As DialogResult = groupDialog.ShowDialog()
        If result = Windows.Forms.DialogResult.OK Then
            Dim distributionScenarioID As Int16 = -1
            ' The value held in distributionScenarioID after AddRow is the one written into every
            ' new lookup row below.
            If GeneratedDataset.StandInitDistScenarioForm.AddRow(distributionScenarioID, groupDialog.GroupName, groupDialog.Description, True, True) = True Then
                Dim inventoryGroupID As Int32
                Dim newRow As DataRow
                For Each inventoryGroupID In groupDialog.NewInventoryGroupIDs
                    newRow = GeneratedDataset.StandInitDistScenarioLookupForm.Table.NewRow()
                    newRow("StandInitDistAssumptionID") = distributionScenarioID
                    newRow("InventoryGroupID") = inventoryGroupID
                    ' Every new inventory group starts with disturbance type ID 1 for both the
                    ' historic and the last-pass type; BuildDisturbanceTable later needs ID 1 to
                    ' exist in the ID-to-name dictionary.
                    newRow("HistoricDistTypeID") = 1
                    newRow("LastPassDistTypeID") = 1

                    GeneratedDataset.StandInitDistScenarioLookupForm.Table.Rows.Add(newRow)
                Next
            Else
                Throw New Exception("Insert to StandInitDistScenarioLookupForm failed")
            End If

            ' Persists the newly added lookup rows; the scenario row itself was handled by AddRow
            ' above.
            GeneratedDataset.StandInitDistScenarioLookupForm.GetInstance.UpdateDataSet()

            ' Assign the scenario table to the list box
            Me.ListBoxStandInitDistScenario.DataSource = GeneratedDataset.StandInitDistScenarioForm.Table
            Me.ListBoxStandInitDistScenario.DisplayMember = "Name"

            Return
        End If
    End Sub

    ''' <summary>
    ''' Warns when stand initialization rows still refer to the scenario, deletes it on
    ''' confirmation, refreshes the datasets, then reselects the first remaining scenario.
    ''' </summary>
    Private Sub ButtonRemoveScenario_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonRemoveScenario.Click
        Me.updatingStandInitDistScenario = True
        ' The filter is built by concatenating the current ID, e.g. "StandInitDistAssumptionID =
        ' 4".
        Dim rows() As DataRow = GeneratedDataset.StandInitializationForm.Table.Select("StandInitDistAssumptionID = " & Me.StandInitDistAssumptionID)
        Dim result As DialogResult = DialogResult.Yes
        ' With no dependent rows, result stays Yes and the delete goes ahead without a prompt.
        If rows.Length > 0 Then
            result = MessageBox.Show(String.Format(Global.StringUtilities.GetStringResource("CascadeDeleteWarning"), rows.Length, "tblStandInitialization"), Global.StringUtilities.GetStringResource("TitleCascadeDeleteWarning"), MessageBoxButtons.YesNo)
        End If
        If result = DialogResult.Yes Then
            ' CShort throws OverflowException for IDs above 32767, before DeleteRow is reached.
            If GeneratedDataset.StandInitDistScenarioForm.DeleteRow(CShort(Me.StandInitDistAssumptionID), True, True) = False Then
                Throw New Exception("Failed to delete row from StandInitDistScenarioForm")
            End If
            ' After the delete, the form objects for both scenario tables are disposed and the
            ' simulation dataset refreshed, and the grid and text boxes are cleared so nothing of
            ' the deleted scenario stays on screen.
            GeneratedDataset.StandInitDistScenarioForm.DisposeFrm()
            GeneratedDataset.StandInitDistScenarioLookupForm.DisposeFrm()
            GeneratedDataset.RefreshAll.RefreshSimulationDs()
            Me.DataGridViewInventoryGroupLookup.DataSource = Nothing
            Me.TextBoxGroupDescription.Text = ""
            Me.TextBoxGroupName.Text = ""
        End If
        Me.ListBoxStandInitDistScenario.DataSource = GeneratedDataset.StandInitDistScenarioForm.Table
        Me.ListBoxStandInitDistScenario.DisplayMember = "Name"

        ' The flag is cleared only after rebinding, so the explicit call below is the one that
        ' loads the first scenario.
        Me.updatingStandInitDistScenario = False

        If Me.ListBoxStandInitDistScenario.Items.Count > 0 Then
            Me.ListBoxStandInitDistScenario.SelectedIndex = 0
            ' The handler is called directly so the grid is rebuilt even when setting
            ' SelectedIndex to 0 raises no change.
            Me.ListBoxStandInitDistScenario_SelectedIndexChanged(Me, New EventArgs)
        End If
    End Sub

    Private Sub ListBoxStandInitDistScenario_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListBoxStandInitDistScenario.SelectedIndexChanged
        If (Me.ListBoxStandInitDistScenario.SelectedValue Is Nothing = False And Me.updatingStandInitDistScenario = False) Then
            ' With no ValueMember set, SelectedValue is the bound item itself, which here is a
            ' DataRowView of the scenario table.
            Dim drv As DataRowView = CType(Me.ListBoxStandInitDistScenario.SelectedValue, DataRowView)
            Me.StandInitDistAssumptionID = CType(drv("StandInitDistAssumptionID"), Int32)
            Me.TextBoxGroupName.Text = drv("Name").ToString
            Me.TextBoxGroupDescription.Text = drv("Description").ToString
            Me.UpdateForm()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the local table and then rebinds the grid; the order matters because the grid binds
    ''' to the table the build has just created.
    ''' </summary>
    Private Sub UpdateForm()
        If FormLoaded AndAlso StandInitDistAssumptionID <> -1 Then
            Me.BuildDisturbanceTable()
            Me.UpdateDataGridViewInventoryGroupLookup()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the grid's table from scratch for the current scenario. When the scenario row does
    ''' not exist, the table is left with its columns and no rows.
    ''' </summary>
    Private Sub BuildDisturbanceTable()
        ' build the new disturbance info table
        Me.StandInitDistLookup = New DataTable("StandInitDistLookup")
        Dim scenarioNameCol As New DataColumn("ScenarioName", System.Type.GetType("System.String"))
        Dim scenarioIDCol As New DataColumn("StandInitDistAssumptionID", System.Type.GetType("System.Int32"))
        Dim igNameCol As New DataColumn("InventoryGroupName", System.Type.GetType("System.String"))
        Dim igIDCol As New DataColumn("InventoryGroupID", System.Type.GetType("System.Int32"))
        Dim distTypeIDCol As New DataColumn("HistoricDistTypeID", System.Type.GetType("System.Int32"))
        Dim distTypeNameCol As New DataColumn("HistoricDistTypeName", System.Type.GetType("System.String"))
        Dim lastPassDistTypeIDCol As New DataColumn("LastPassDistTypeID", System.Type.GetType("System.Int32"))
        Dim lastPassDistTypeNameCol As New DataColumn("LastPassDistTypeName", System.Type.GetType("System.String"))
        Dim newRow As DataRow

        Me.StandInitDistLookup.Columns.AddRange(New DataColumn() {scenarioNameCol, scenarioIDCol, igNameCol, igIDCol, _
                 distTypeIDCol, distTypeNameCol, lastPassDistTypeIDCol, lastPassDistTypeNameCol})

        ' get the current scenario name
        Dim scenarioRows() As DataRow = GeneratedDataset.StandInitDistScenarioForm.Table.Select("StandInitDistAssumptionID = " & Me.StandInitDistAssumptionID)
        ' A missing scenario leaves the new table with its columns and no rows, so the grid shows
        ' an empty list.
        If scenarioRows.Length = 0 Then Return
        Dim scenarioName As String = scenarioRows(0).Item("Name").ToString

        Dim row As DataRow
        ' Each lookup row of the scenario becomes one grid row carrying both IDs and their display
        ' strings.
        For Each row In GeneratedDataset.StandInitDistScenarioLookupForm.Table.Select("StandInitDistAssumptionID = " & Me.StandInitDistAssumptionID)

            newRow = Me.StandInitDistLookup.NewRow

            ' set the scenario name
            newRow(scenarioNameCol) = scenarioName

            ' set the ID of the current scenario
            newRow(scenarioIDCol) = StandInitDistAssumptionID

            ' set the inventory group name
            newRow(igNameCol) = GeneratedDataset.InventoryGroupForm.Table.Select("InventoryGroupID = " & row("InventoryGroupID"))(0).Item("Name").ToString

            ' set the inventory group ID
            newRow(igIDCol) = row("InventoryGroupID")

            ' set the disturbance type ID 
            newRow(distTypeIDCol) = row("HistoricDistTypeID")

            ' set the disturbance type name
            newRow(distTypeNameCol) = CType(Me.DistTypeIDToDistTypeNameLookup(Convert.ToInt32(row("HistoricDistTypeID"))), String)

            ' set the lastpass disturbance ID 
            newRow(lastPassDistTypeIDCol) = row("LastPassDistTypeID")

            ' set the lastpass disturbance name
            newRow(lastPassDistTypeNameCol) = CType(Me.DistTypeIDToDistTypeNameLookup(Convert.ToInt32(row("LastPassDistTypeID"))), String)

            Me.StandInitDistLookup.Rows.Add(newRow)
        Next
        ' Accepting the rows marks them unchanged, so GetChanges at save time returns only the
        ' user's grid edits.
        Me.StandInitDistLookup.AcceptChanges()
    End Sub

    Private Sub UpdateDataGridViewInventoryGroupLookup()
        If Not Me.StandInitDistLookup Is Nothing Then

            Dim dlvDist As DataView = Me.StandInitDistLookup.DefaultView

            ' Clearing first removes the combo columns added by the previous call, which would
            ' otherwise pile up on each rebuild.
            Me.DataGridViewInventoryGroupLookup.Columns.Clear()
            Me.DataGridViewInventoryGroupLookup.DataSource = dlvDist

            'Hide the IDs and the bound name columns
            Me.DataGridViewInventoryGroupLookup.Columns("StandInitDistAssumptionID").Visible = False
            Me.DataGridViewInventoryGroupLookup.Columns("ScenarioName").Visible = False
            Me.DataGridViewInventoryGroupLookup.Columns("InventoryGroupID").Visible = False
            Me.DataGridViewInventoryGroupLookup.Columns("HistoricDistTypeID").Visible = False
            Me.DataGridViewInventoryGroupLookup.Columns("LastPassDistTypeID").Visible = False
            ' The name columns stay hidden because the combo columns added below bind to them
            ' through DataPropertyName and display and edit them instead.
            Me.DataGridViewInventoryGroupLookup.Columns("HistoricDistTypeName").Visible = False
            Me.DataGridViewInventoryGroupLookup.Columns("LastPassDistTypeName").Visible = False

            'Maketh the first column readonly
            Me.DataGridViewInventoryGroupLookup.Columns("InventoryGroupName").ReadOnly = True
            Me.DataGridViewInventoryGroupLookup.Columns("InventoryGroupName").HeaderText = CType(Global.StringUtilities.GetStringResource("DistGroupScenarioNameColHeader"), String)
            ' Each visible column gets a third of the grid width, e.g. a width of 601 gives
            ' 200.33, which CType rounds to 200.
            Me.DataGridViewInventoryGroupLookup.Columns("InventoryGroupName").Width = CType(Me.DataGridViewInventoryGroupLookup.Width / 3, Int32)

            Dim histDistType As New DataGridViewComboBoxColumn()
            Dim lastPassDistType As New DataGridViewComboBoxColumn()

            ' The combo items are the "ID - Name" strings, so a cell edit writes the chosen string
            ' into the hidden name column.
            For Each dt As String In Me.DistTypeNameToDistTypeIDLookup.Keys
                histDistType.Items.Add(dt)
                lastPassDistType.Items.Add(dt)
            Next

            histDistType.DataPropertyName = "HistoricDistTypeName"
            histDistType.Width = CType(Me.DataGridViewInventoryGroupLookup.Width / 3, Int32)
            histDistType.HeaderText = CType(Global.StringUtilities.GetStringResource("HistoricDisturbanceColHeader"), String)
            Me.DataGridViewInventoryGroupLookup.Columns.Add(histDistType)

            lastPassDistType.DataPropertyName = "LastPassDistTypeName"
            lastPassDistType.Width = CType(Me.DataGridViewInventoryGroupLookup.Width / 3, Int32)
            lastPassDistType.HeaderText = CType(Global.StringUtilities.GetStringResource("LastPassDiturbanceColHeader"), String)
            Me.DataGridViewInventoryGroupLookup.Columns.Add(lastPassDistType)
        End If
    End Sub

    'Disable the error dialog
    Private Sub DataGridViewInventoryGroupLookup_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DataGridViewInventoryGroupLookup.DataError
        ' Cancelling suppresses the grid's default error dialog when a cell value cannot be shown
        ' or committed.
        e.Cancel = True
    End Sub

    ' save the changes
    Private Sub ButtonSaveDisturbances_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSaveDisturbances.Click
        Dim dr As DataRow
        ' GetChanges returns Nothing when no row was edited, which the check below handles.
        Dim changes As DataTable = Me.StandInitDistLookup.GetChanges
        ' Stops the save when the scenario row no longer exists, e.g. after it was deleted.
        If GeneratedDataset.StandInitDistScenarioForm.Table.Select("StandInitDistAssumptionID = " & Me.StandInitDistAssumptionID).Length = 0 Then Return

        If changes Is Nothing = False Then

            For Each dr In changes.Rows
                ' Each changed row's display strings are turned back into IDs through the reverse
                ' dictionary before the update.
                GeneratedDataset.StandInitDistScenarioLookupForm.UpdateRow(CShort(Me.StandInitDistAssumptionID), _
                 Convert.ToInt16(dr("InventoryGroupID")), _
                 CShort(Me.DistTypeNameToDistTypeIDLookup(CType(dr("HistoricDistTypeName"), String))), _
                 CShort(Me.DistTypeNameToDistTypeIDLookup(CType(dr("LastPassDistTypeName"), String))))
            Next

        End If

        ' save the new name/description names.
        Dim drow As DataRow = GeneratedDataset.StandInitDistScenarioForm.Table.Select("StandInitDistAssumptionID = " & Me.StandInitDistAssumptionID)(0)

        ' The name and description text boxes are written back even when no grid row changed.
        drow("Name") = Me.TextBoxGroupName.Text
        drow("Description") = Me.TextBoxGroupDescription.Text

        ' Persists the edited scenario row; the lookup changes above are written only through
        ' UpdateRow.
        GeneratedDataset.StandInitDistScenarioForm.GetInstance.UpdateDataSet()
    End Sub

End Class
