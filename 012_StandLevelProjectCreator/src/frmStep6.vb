Option Explicit On 

Imports GeneratedDataset
Imports GeneratedDatasetUtilities
Imports ProjectDatasetUtility
Imports System.Data.SqlClient
Imports ChartFx
Imports System.Threading
Imports StringUtilities

''' <summary>
''' One wizard step that edits, per growth curve and species, an age/volume table. Grid edits go to
''' an in-memory copy (dtAgeVolume) and reach storage only when Save is clicked.
''' </summary>
Public Class frmStep6
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	Public Sub New()
		MyBase.New()

        ' The culture is set before InitializeComponent because ApplyResources reads
        ' CurrentUICulture when it loads the localized text and layout.
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci

		'This call is required by the Windows Form Designer.
		InitializeComponent()

        aryLstForestTypes = GeneratedDataset.ClassifierSetValueForm.GetClassifierSetIdsExceptClassifierIDAndValue(CShort(2), CShort(6))
        aryLstSpecies = New ArrayList

        InitBindControls()

        ' The selection handlers are run by hand so that SelectedGCID, the species list and the
        ' grid match the newly bound lists, even if binding raised no change event.
        ForceIndexSelectionEvent()

        SetToolTips()
    End Sub

    Public Sub UpdateControls()
        aryLstForestTypes = GeneratedDataset.ClassifierSetValueForm.GetClassifierSetIdsExceptClassifierIDAndValue(CShort(2), CShort(6))
        aryLstSpecies = New ArrayList
        Call InitBindControls()
        ForceIndexSelectionEvent()
        ' Unlike RefreshDataBindings, this clears stepInBackStatus and does not reapply tooltips.
        stepInBackStatus = False
    End Sub

    Public Sub RefreshDataBindings()
        '02/08/06: The datatables in the form's classifier Dataset
        'may have changed. Reread the tables to update the contents
        'of this form's internal datatables
        aryLstForestTypes = GeneratedDataset.ClassifierSetValueForm.GetClassifierSetIdsExceptClassifierIDAndValue(CShort(2), CShort(6))
        aryLstSpecies = New ArrayList

        Call InitBindControls()
        ForceIndexSelectionEvent()
        SetToolTips()
    End Sub

#End Region

#Region " Class-wide variables "

    'Class-wide variables
    Private dvGC As DataView
    Private dvYieldLookup As DataView
    Private dvSpeciesType As DataView
    Private aryLstSpecies As ArrayList
    Private aryLstForestTypes As ArrayList
    Private SelectedGCID As Integer
    Private SelectedGCSpeciesID As Integer
    ''' <summary>
    ''' Working copy of the selected species' yield rows. It is rebuilt on every selection, so edits
    ''' that are not saved are lost when the selection changes.
    ''' </summary>
    Private dtAgeVolume As DataTable
    ''' <summary>
    ''' Shared, so there is one value for all instances, which the other wizard steps can read.
    ''' </summary>
    Public Shared step6Done As Boolean
    Public Shared stepInBackStatus As Boolean

#End Region

#Region " Event Declaration Section "

    'EVENT DELIVERY

    Public Event EventBackClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EventNextClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EventCancelClicked(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

#Region " Public Function, Sub and Property Section (In alphabetical order for easier maintenance)"
#End Region

#Region " Private and protected functions, subs and properties Implementation (In alphabetical order)"

    Private Sub InitBindControls()
        'This sub initializes all the databindings and related activity

        'About out-of-bounds datagrid1 view editing at run-time (e.g., datagrid_name.item(0,0)="x")....
        'Curious behavior: You may or may not get an error for dataview grid1 out-of-bounds items modifications at run-time.

        '* If the table view of the dataset is initialized at design time (where we can, e.g., add databindings to the initialized table columns),
        '  then if you try to edit a column in the dataview grid1 that is out-of-bounds (e.g., grid1.item(0,0] = "x"), then you will get an error.  
        'OR
        '* If the datagrid1 is initialized only at run time (e.g., dgzznnn.tablestyles.add(DataGridTableStyle1), if you try to edit a column in the table of the
        '  dataview grid1 that is out-of-bounds, then you will not get an error.

#Region " GROWTH CURVES "

        'GROWTH CURVES AND ASSOCIATED SPECIES GROUP

        'Initialize the dataview to give lstGrowthCurves something to show.
        dvGC = GCForm.Table.DefaultView

        ' Only growth curves whose ClassifierSetID is in aryLstForestTypes are listed.
        dvGC.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("ClassifierSetID", aryLstForestTypes)

        Me.lstGrowthCurves.DataSource = dvGC
        Me.lstGrowthCurves.DisplayMember = "Name"
        Me.lstGrowthCurves.ValueMember = "GCID"

#End Region

#Region " SPECIES TYPE "

        'SPECIES TYPE 

        'Initialize the dataview to give dgYieldLookup something to show.
        dvYieldLookup = GeneratedDataset.YieldLookupForm.Table.DefaultView

        'Hide GCSpeciesId from view
        dvYieldLookup.Table.Columns("GCSpeciesID").ColumnMapping = MappingType.Hidden

        'Initialize the dataview to prevent retrieving data
        dvYieldLookup.RowFilter = "GCSpeciesID = " & GeneratedDataset.Utilities.UN_DEFINED

        ' A separate DataView and BindingContext let the combo list every species. This keeps it
        ' clear of the RowFilter on the table's DefaultView and of lstSpeciesTypes' position.
        Me.cbSpecies.DataSource = New DataView(GeneratedDataset.SpeciesTypeForm.Table)
        Me.cbSpecies.BindingContext = New BindingContext
        Me.cbSpecies.DisplayMember = "SpeciesTypeName"
        Me.cbSpecies.ValueMember = "SpeciesTypeID"

        'Initialize the dataview to prevent retrieving data
        dvSpeciesType = GeneratedDataset.SpeciesTypeForm.Table.DefaultView
        ' A BindingContext of its own, so moving in this list does not move the combo's current
        ' row.
        Me.lstSpeciesTypes.BindingContext = New BindingContext
        dvSpeciesType.RowFilter = "SpeciesTypeID = " & GeneratedDataset.Utilities.UN_DEFINED
        Me.lstSpeciesTypes.DataSource = dvSpeciesType
        Me.lstSpeciesTypes.DisplayMember = "SpeciesTypeName"
        Me.lstSpeciesTypes.ValueMember = "SpeciesTypeID"

#End Region

        BuildInternalTable()

    End Sub
    Private Sub ForceIndexSelectionEvent()

        lstGrowthCurves_SelectedIndexChanged(Me, New System.EventArgs)
        lstGCSpecies_SelectedIndexChanged(Me, New System.EventArgs)

    End Sub
    Private Sub SetToolTips()
        Util.SetToolTip(tips, btnAddGCSpecies, GetStringResource("tipAddGCSpecies"))
        Util.SetToolTip(tips, cbSpecies, GetStringResource("tipCbSpecies"))
        Util.SetToolTip(tips, btnSaveGC, GetStringResource("tipSaveGCAgeVolume"))
        Util.SetToolTip(tips, btnViewGC, GetStringResource("tipViewGCAgeVolume"))
        Util.SetToolTip(tips, btnNextStep6, GetStringResource("tipNextStep"))
        Util.SetToolTip(tips, btnCancel, GetStringResource("tipCancelStep"))
    End Sub
    Private Sub BuildInternalTable()

        dtAgeVolume = New DataTable("DtAgeVolume")
        dtAgeVolume.Columns.Add("GCSpeciesID", Type.GetType("System.Int32"))
        dtAgeVolume.Columns.Add("Age", Type.GetType("System.Int16"))
        dtAgeVolume.Columns.Add("Volume", Type.GetType("System.Single"))
        ' The style's MappingName must equal the table name "DtAgeVolume", or the grid ignores the
        ' style and shows the GCSpeciesID column as well.
        Call SetTableStyleForAgeClass()

    End Sub
    Private Sub FillInternalTable()

        ' The grid is detached while the table is cleared and refilled, so it does not react to
        ' each row change.
        dgAgeVolume.DataSource = Nothing
        dtAgeVolume.Clear()
        ' This must be set before rows are added. Rows copied below and rows the user adds in the
        ' grid get GCSpeciesID only from this default.
        dtAgeVolume.Columns("GCSpeciesID").DefaultValue = SelectedGCSpeciesID

        Dim drAgeVol As DataRow
        Dim drvAgeVol As DataRowView

        'Add saved age/volume pairs
        For Each drvAgeVol In dvYieldLookup
            drAgeVol = dtAgeVolume.NewRow
            drAgeVol.Item("Age") = drvAgeVol.Item("Age")
            drAgeVol.Item("Volume") = drvAgeVol.Item("Volume")
            dtAgeVolume.Rows.Add(drAgeVol)
        Next
        dgAgeVolume.DataSource = dtAgeVolume
    End Sub
    Private Sub SaveYieldLookupTable()
        ' Delete age volume from database for this species type for this growth curve 
        GeneratedDataSetWrapper.YieldLookupForm.DeleteAgeVolumePairs(SelectedGCSpeciesID)
        GeneratedDataSetWrapper.YieldLookupForm.AddRows(dtAgeVolume)
    End Sub

    Private Sub SetTableStyleForAgeClass()
        ' Cleared first because this runs on every rebind, and the grid rejects a second style
        ' with the same MappingName.
        dgAgeVolume.TableStyles.Clear()

        Dim ts As New DataGridTableStyle()

        With ts
            .AlternatingBackColor = System.Drawing.Color.GhostWhite
            .GridLineColor = System.Drawing.Color.LightBlue
            .HeaderFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
            .SelectionBackColor = System.Drawing.Color.Teal
            .SelectionForeColor = System.Drawing.Color.PaleGreen
            .MappingName = "DtAgeVolume"
            .PreferredRowHeight = 15
            ' Paste writes by row index into dtAgeVolume.Rows, starting at the grid's current row.
            ' Sorting would make grid positions differ from table positions.
            .AllowSorting = False
        End With

        Dim tcsAgeColumn As New DataGridTextBoxColumn()

        With tcsAgeColumn
            .HeaderText = GetStringResource("SLPCAgeVolumePairAgeColumnHeader")
            .MappingName = "Age"
            .Width = 75
        End With

        Dim tcsVolume As New DataGridTextBoxColumn()

        With tcsVolume
            .HeaderText = GetStringResource("SLPCAgeVolumePairVolumeColumnHeader")
            .MappingName = "Volume"
            .Width = 75
        End With

        With ts.GridColumnStyles
            .AddRange(New DataGridColumnStyle() {tcsAgeColumn, tcsVolume})
        End With

        dgAgeVolume.TableStyles.Add(ts)
    End Sub

    Private Sub UpdateSelectedGCID()

        ' The ValueMember check covers binding time, when SelectedValue can still be a
        ' DataRowView. With no selection, SelectedGCID keeps its previous value.
        If Not IsNothing(lstGrowthCurves.SelectedValue) And lstGrowthCurves.ValueMember <> "" Then
            SelectedGCID = CInt(lstGrowthCurves.SelectedValue)
            aryLstSpecies = GeneratedDataset.GCSpeciesForm.GetSpeciesIDsForOneGCID(SelectedGCID)
            dvSpeciesType = SpeciesTypeForm.Table.DefaultView
            dvSpeciesType.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SpeciesTypeID", aryLstSpecies)
        End If

    End Sub

#End Region

#Region " Event Handlers "

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextStep6.Click
        step6Done = True
        Me.Visible = False
        stepInBackStatus = False
        RaiseEvent EventNextClicked(sender, e)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent EventCancelClicked(sender, e)
    End Sub

    Private Sub lstGrowthCurves_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGrowthCurves.SelectedValueChanged
        UpdateSelectedGCID()
    End Sub

#End Region

#Region " Event Handlers for GROWTH CURVE SPECIES GROUP "

    Private Sub btnSaveGC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveGC.Click
        Me.Cursor = Cursors.WaitCursor
        If stepInBackStatus Then
            stepInBackStatus = False
        End If
        Dim haveAddedExistingValues As Boolean
        Dim rowsExist As Boolean
        Dim numOfRows As Integer = dvYieldLookup.Count
        rowsExist = True
        haveAddedExistingValues = False
        SaveYieldLookupTable()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnAddGCSpecies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGCSpecies.Click

        Dim speciesTypeID As Short
        Dim GCSpeciesId As Integer
        Dim success As Boolean

        speciesTypeID = CType(cbSpecies.SelectedValue, Short)
        GCSpeciesId = Util.UN_DEFINED
        success = GeneratedDataSetWrapper.GCSpeciesForm.AddRow(GCSpeciesId, SelectedGCID, speciesTypeID, Util.GCType.AGE_VOLUME, IN_PROGRESS, Util.UN_DEFINED)
        success = GeneratedDataSetWrapper.YieldLookupForm.AddDefaultAgeVolume(GCSpeciesId, ProjectRecords.maxAge, ProjectRecords.yieldAgeInterval)

        aryLstSpecies = GeneratedDataset.GCSpeciesForm.GetSpeciesIDsForOneGCID(SelectedGCID)
        dvSpeciesType.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SpeciesTypeID", aryLstSpecies)

    End Sub

    Private Sub lstGCSpecies_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSpeciesTypes.SelectedIndexChanged, lstGrowthCurves.SelectedIndexChanged

        ' Binding lstGrowthCurves in InitBindControls can raise this event before dvYieldLookup is
        ' assigned on first construction.
        If Not (dvYieldLookup Is Nothing) Then
            Dim speciesTypeID As Short = CType(Me.lstSpeciesTypes.SelectedValue, Short)
            ' Relies on SelectedGCID already being current, which is why ForceIndexSelectionEvent
            ' runs the growth-curve handler first.
            SelectedGCSpeciesID = GeneratedDataset.GCSpeciesForm.GetGCSpeciesID(SelectedGCID, speciesTypeID)

            ' Setting view picks up data from dataset (within the speciesForm).
            dvYieldLookup.RowFilter = "GCSpeciesID = " & SelectedGCSpeciesID

            FillInternalTable()
        End If
    End Sub

    Private Sub btnViewGC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewGC.Click

        Dim frmAgeVol As frmAgeVolumeView
        Dim graphTitle As String

        graphTitle = GetStringResource("SLPCGrowthCurveGraphSubtitle") & " - " & Me.lstGrowthCurves.Text & " " & GetStringResource("SLPCGrowthCurveGraphSubtitle2") & " " & Me.lstSpeciesTypes.Text
        ' The chart receives the working table, so it shows edits that are not yet saved.
        frmAgeVol = New frmAgeVolumeView(graphTitle, Me.dtAgeVolume)
        frmAgeVol.ShowDialog()

    End Sub

    Private Sub lstGCSpecies_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstSpeciesTypes.KeyDown
        If e.KeyCode = Keys.Delete Then
            Dim gcID As Integer = CType(lstGrowthCurves.SelectedValue, Integer)
            Dim speciesTypeID As Short = CType(lstSpeciesTypes.SelectedValue, Short)

            ' display message.
            Dim result As Integer = MessageBox.Show( _
                GetStringResource("DeleteGrowthCurve"), GetStringResource("DeleteGCSpecies"), _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            ' determine which button was clicked on the   
            ' message box. 
            If result = DialogResult.Yes Then
                GeneratedDataSetWrapper.GCSpeciesForm.DeleteOnGCAndSpeciesTypeID(gcID, speciesTypeID)
            End If

            ' The species filter is refreshed whether the user answered Yes or No.
            aryLstSpecies = GeneratedDataset.GCSpeciesForm.GetSpeciesIDsForOneGCID(gcID)
            dvSpeciesType.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SpeciesTypeID", aryLstSpecies)

        End If

    End Sub

    Private Sub lstGrowthCurves_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles lstGrowthCurves.KeyDown
        If e.KeyCode = Keys.Delete Then
            ' Index of the row above the deleted one, or 0 if the first row is deleted. For
            ' example, deleting index 3 selects 2, and deleting index 0 selects 0.
            Dim thisIndex As Integer = lstGrowthCurves.SelectedIndex - 1
            thisIndex = IIf(thisIndex = -1, 0, thisIndex)
            ' Refreshed before deleting so the id removed matches the highlighted curve.
            UpdateSelectedGCID()

            ' display message.
            Dim result As Integer = MessageBox.Show( _
                GetStringResource("DeleteGrowthCurve"), GetStringResource("DeleteGCSpecies"), _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

            ' determine which button was clicked on the   
            ' message box. 
            If result = DialogResult.Yes Then

                If GeneratedDataSetWrapper.GCForm.DeleteRow(SelectedGCID) Then
                    If lstGrowthCurves.Items.Count > 0 Then
                        lstGrowthCurves.SelectedIndex = thisIndex
                    Else
                        lstGrowthCurves.SelectedIndex = -1
                    End If
                End If

                aryLstSpecies = GeneratedDataset.GCSpeciesForm.GetSpeciesIDsForOneGCID(SelectedGCID)
                dvSpeciesType.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SpeciesTypeID", aryLstSpecies)

            End If
            lstGrowthCurves.Focus()
        End If

    End Sub
    Private Sub menuCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuCopy.Click

        'Create a table the way the source table was created
        Dim dtCopy As DataTable
        Dim rowCopy As DataRow

        If Not IsNothing(dtAgeVolume) Then

            ' Clone copies only the schema. ImportRow then copies the values, so the clipboard
            ' table keeps the GCSpeciesID, Age and Volume columns and their types.
            dtCopy = dtAgeVolume.Clone

            'Copy the current data row view source table to a 
            'temporary table
            For Each rowCopy In dtAgeVolume.Rows
                dtCopy.ImportRow(rowCopy)
            Next

            ' The second argument keeps the data on the clipboard after the application exits.
            Clipboard.SetDataObject(dtCopy, True)

        Else

            'Do nothing; allow user to click away from an unpopulated 
            'datagrid1 

        End If
    End Sub


    Private Sub menuPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuPaste.Click

        'Create a table the way the target table was created
        Dim tblTo As DataTable

        'The array returned for the clipboard data formats (column names)
        Dim ColNames() As String
        Dim stringMessage As String
        Dim sColumn As Integer = 0

        Dim ttlTitle As String

        'Get the data from the windows clipboard
        Dim clipboardData As System.Windows.Forms.IDataObject
        clipboardData = Clipboard.GetDataObject

        tblTo = Nothing

        'Fill the Column Names array
        If Not IsNothing(clipboardData) Then ColNames = clipboardData.GetFormats
        stringMessage = Nothing
        ttlTitle = GetStringResource("SaveGrowthCurve")


        If Not IsNothing(clipboardData) Then
            If clipboardData.GetDataPresent("System.Data.Datatable") Then
                tblTo = CType(clipboardData.GetData("WindowsForms10PersistentObject", True), DataTable)
                If IsNothing(tblTo) Then
                    tblTo = CType(clipboardData.GetData("System.Data.DataTable", True), DataTable)
                End If
                ' Index 2 is Volume in dtAgeVolume's layout (GCSpeciesID 0, Age 1, Volume 2), so a
                ' copied table pastes back its volumes.
                sColumn = 2 'a table must exist on the clipboard

            ElseIf clipboardData.GetDataPresent(DataFormats.CommaSeparatedValue) Then
                tblTo = GeneratedDataset.Utilities.GetExcelTableFromClipboard

                ' Two spreadsheet columns are read as age then volume, so volumes come from column
                ' 1. Any other width takes column 0 as the volumes.
                If tblTo.Columns.Count = 2 Then
                    sColumn = 1
                Else
                    sColumn = 0
                End If

            Else
                'Notify the user that the data in the clipboard isn't able
                'to be pasted into the datagrid
                stringMessage = GetStringResource("ClipboardDataFormatIssue")
                MessageBox.Show(stringMessage, ttlTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
                Exit Sub

            End If

        End If

        If Not IsNothing(tblTo) AndAlso tblTo.Rows.Count > 0 Then
            ' Only Volume is overwritten, and ages stay as they are. Filling runs down from the
            ' grid's current row and stops at the table end, so extra clipboard rows are dropped.
            ' Example: 10 rows, current row 7, 5 clipboard rows, so rows 7 to 9 get clipboard rows
            ' 0 to 2.
            Dim StartRow As Integer = dgAgeVolume.CurrentRowIndex

            For xCtr As Integer = 0 To dtAgeVolume.Rows.Count - 1
                If xCtr + StartRow < dtAgeVolume.Rows.Count AndAlso xCtr < tblTo.Rows.Count Then
                    ' The value is converted to Single on assignment, and text that cannot convert
                    ' raises an error.
                    dtAgeVolume.Rows(xCtr + StartRow).Item("Volume") = tblTo.Rows(xCtr).Item(sColumn)
                End If
            Next
        Else
            stringMessage = GetStringResource("NoDataInClipBoardToPaste")
            MessageBox.Show(stringMessage, ttlTitle, MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If
    End Sub

#End Region

    Private Sub btnBackStep6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackStep6.Click
        step6Done = False
        Me.Visible = False
        ' Set so the other steps can tell the user came back from this step.
        stepInBackStatus = True
        RaiseEvent EventBackClicked(sender, e)
    End Sub

End Class
