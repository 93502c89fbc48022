Imports StringUtilities
Imports GeneratedDataset
Imports ArchiveIndexDataset
Imports Logger

#Region " DMEditor Exentions "
'New event handlers and properties to the DMEditor control to raise events when
'rows are selected.  These are used by the "parent"
''' -----------------------------------------------------------------------------
''' <summary>
''' 	handle the disturbance Matrix details table(code modified from class 
'''     project)
''' </summary>
''' -----------------------------------------------------------------------------
Partial Public Class ucGridView

    ''' <summary>
    ''' The matrix identity is copied from the parent control once, in the constructor.
    ''' UpdateDistMatrixValue reloads values for this same id and structure and never rebuilds the
    ''' columns.
    ''' </summary>
    Private _distMatrixName As String
    Private _distMatrixId As Short
    Private _distMatrixStructureId As Short

    ''' <summary>
    ''' Both views are filtered to the current structure id. Their sort order decides which grid row
    ''' and column line up with which database row and column.
    ''' </summary>
    Private dvSourceNames As DataView
    Private dvSinkNames As DataView

    Dim sourceRowNumbers As Byte
    Dim sinkColumnNumbers As Byte


    Private distMatrixDataset As DataSet
    Public distMatrixLookupTable As DataTable

    ''' <summary>
    ''' These hold the cell that was current before the latest cell change. It is the cell being
    ''' left, and the one whose value gets validated. Both start at row 0, column 0.
    ''' </summary>
    Private lastCellRowIndex As Integer
    Private lastcellcolindex As Integer

    'Generated Events for external controls
    Public Event EventDistProportionChanged()

    'variable of enable edit or not
    Public enabelEidt As Boolean

    Public Event btnSave_clicked()
    Public Event btnEdit_clicked()

    ''' <summary>
    ''' Set just before the code moves the current cell itself. The CurrentCellChanged that this
    ''' move raises is then skipped, not validated again.
    ''' </summary>
    Private cellInputChecked As Boolean

    ''' <summary>
    ''' True reads and writes GeneratedDataset tables. False uses ArchiveIndexDataset. The same flag
    ''' is used for both loading and saving.
    ''' </summary>
    Private targetProject As Boolean

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Constructor (To change the table info)
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub New(ByVal parentCtrl As ctrDMListGrid)
        ' This is set before InitializeComponent so the resources the designer applies load in
        ' this UI culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        Try
            'Set local variables to the distribution matrix information, depends on
            'it is the source or target project
            Me._distMatrixName = parentCtrl.DistMatrixName
            Me._distMatrixStructureId = parentCtrl.DistMatrixStructureID
            Me._distMatrixId = parentCtrl.DistMatrixID

            Me.targetProject = parentCtrl.targetProject

            ArchiveIndexDataset.Utilities.CommitTransaction()
            Dim resSetTblSinkNames As DataTable = ArchiveIndexDataset.Utilities.ExecuteQuery("SELECT * FROM tblSinkName")
            Me.dvSinkNames = New DataView(resSetTblSinkNames)

            ' Fill dataview using DM Source Name table
            Dim resSetTblSourceNames As DataTable = ArchiveIndexDataset.Utilities.ExecuteQuery("SELECT * FROM tblSourceName")
            Me.dvSourceNames = New DataView(resSetTblSourceNames)

            ' The order matters. The columns must exist before rows are added. The column styles
            ' read sinkColumnNumbers, which AddDataToDMLookupTable sets, and the column names from
            ' the table.
            Call Me.BuildDMLookupTableSchema()
            Call Me.AddDataToDMLookupTable()
            Call Me.FormatGridWithBothTableAndColumnStyles()
            'Setting the datagrid datasource
            Me.dmLookupGrid.SetDataBinding(Me.distMatrixDataset, "DMValues")

        Catch E As Exception
            ' Errors here are only logged, so the control can still appear with no data bound.
            Log.WriteLine(E.ToString)
        End Try
    End Sub

    Public Sub UpdateDistMatrixValue()
        ' Clear removes the rows but keeps the columns and grid styles, so the reloaded data must
        ' fit the same structure.
        Me.distMatrixLookupTable.Clear()
        Call Me.AddDataToDMLookupTable()
        Me.dmLookupGrid.SetDataBinding(Me.distMatrixDataset, "DMValues")
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' To build the lookup table schema (column name)
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub BuildDMLookupTableSchema()
        Try
            'Get the disturbane and param DM structure ID Colum1 with row 1 of position

            ' Make sure that the data view is sorted so that data
            ' is retrieved in a consistent fashion!
            Dim sinkcolID As String
            Me.dvSinkNames.RowFilter = "[DMStructureID] = " & Me._distMatrixStructureId
            ' Columns are built in ascending Column order, so grid column c matches database
            ' DMColumn c + 1.
            Me.dvSinkNames.Sort = "Column ASC"

            'create a table for distribution matrix in order to replicate it into 
            'the Dmstructure Form Here
            Me.distMatrixDataset = New DataSet("DMLookup")
            Me.distMatrixLookupTable = New DataTable("DMValues")
            Me.distMatrixDataset.Tables.Add(Me.distMatrixLookupTable)

            ' Build the columns
            Dim drv As DataRowView = Nothing

            For Each drv In Me.dvSinkNames
                ' Spaces become underscores in column names. The header text reverses this. If two
                ' descriptions are the same after trimming, Columns.Add throws, and only the
                ' columns added before it are kept.
                sinkcolID = CType((drv.Row("Description")), String).Trim.Replace(" "c, "_"c)
                Me.distMatrixLookupTable.Columns.Add(New DataColumn(sinkcolID, Type.GetType("System.String")))
            Next
        Catch E As Exception
            Log.WriteLine(E.ToString)
        End Try
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Add the database tabel info into the lookup table
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub AddDataToDMLookupTable()
        Try
            'Get the row and Column from DMStrucForm function
            Dim r As Byte = 1
            Dim c As Byte = 1
            Dim rowDist As DataRow ' row for dist matrix
            Dim rowDisp As DataRow
            'get the source and vector dataview 
            Me.dvSourceNames.RowFilter = "[DMStructureID] = " & Me._distMatrixStructureId
            ' Rows are sorted by Row so that view item r and database DMRow r + 1 describe the
            ' same source.
            Me.dvSourceNames.Sort = "Row ASC"
            'get the  disturbance and param DMstructure IDS(Column2,row 2)
            ' and row column table both are the same
            Me.sourceRowNumbers = DMStructureForm.Table.FindByDMStructureID(Me._distMatrixStructureId).NoOfRows
            ' The row and column counts come from the structure table, not from the name views.
            ' NoOfCols must not exceed the number of sink columns built, or rowDist(c) is out of
            ' range.
            Me.sinkColumnNumbers = DMStructureForm.Table.FindByDMStructureID(Me._distMatrixStructureId).NoOfCols

            ' row loop (each row add in the data)
            For r = 0 To Me.sourceRowNumbers - 1
                rowDist = Me.distMatrixLookupTable.NewRow()

                'Assign Source data from the dataview, starting at column 0
                'Assign Vector data from the dataview, starting at column 1
                rowDist(0) = CType(dvSourceNames.Item(r).Row("Description"), String)

                For c = 0 To Me.sinkColumnNumbers - 1
                    'get the dmvalue row  from the database
                    'DMValuesSearch
                    If Me.targetProject Then
                        'get table info from target project
                        rowDisp = GeneratedDataset.DMValuesLookupForm.Table.FindByDMColumnDMIDDMRow(c + 1, Me._distMatrixId, r + 1)
                    Else
                        'get table info from parameter database
                        rowDisp = ArchiveIndexDataset.DMValuesLookupForm.Table.FindByDMColumnDMIDDMRow(c + 1, Me._distMatrixId, r + 1)
                    End If

                    'make sure the Row is not nothing
                    If Not (IsNothing(rowDisp)) Then
                        'assign the datarow to the Lookuptable DMvalues(proportion -get from)
                        rowDist(c) = CType(CType(rowDisp.Item("Proportion"), Single), String)
                    Else
                        ' A missing value shows as an empty cell. IsValidValue accepts it, and the
                        ' row sum counts it as zero.
                        rowDist(c) = ""
                    End If
                Next c
                'add the row into the Lookup table
                Me.distMatrixLookupTable.Rows.Add(rowDist)
            Next r
        Catch E As Exception
            Log.WriteLine(E.ToString)
        End Try
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' fromat the datagrid with both Table and column styles
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub FormatGridWithBothTableAndColumnStyles()
        Try
            ' Set DataGrid to show Table Style and Column Styles
            ' Use the style/Color formating from DMStructureForm
            With Me.dmLookupGrid
                .BackColor = Color.GhostWhite
                .BorderStyle = BorderStyle.None
                .CaptionBackColor = SystemColors.ActiveCaption
                .CaptionForeColor = SystemColors.ActiveCaptionText
                .CaptionFont = New Font("Microsoft Sans Serif", 9, FontStyle.Bold)
                .CaptionText = GetStringResource("DMEditorDisturbanceMatrixValueLookup")
                .Font = New Font("Microsoft Sans Serif", 9)
                .ParentRowsBackColor = Color.Lavender
                .ParentRowsForeColor = Color.MidnightBlue
                .AllowSorting = False
            End With

            ' Specify the TableStyle into which you will add the ColumnStyles.
            ' Associate "DMValues" table in the dataset with this TableStyle
            Dim lookupTableStyle As New DataGridTableStyle
            With lookupTableStyle
                .AlternatingBackColor = Color.GhostWhite
                .GridLineColor = Color.LightBlue
                .HeaderFont = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
                .SelectionBackColor = Color.Teal
                .SelectionForeColor = Color.PaleGreen
                .MappingName = "DMValues"
                .PreferredColumnWidth = 35
                .PreferredRowHeight = 15
            End With

            ' Dimension the ColumnStyle watches
            Dim srcCol As DataGridTextBoxColumn

            ' Initialize the array with the number of columns 
            ' from the "lookup" table.

            ' Add one column for Source names to show.
            Dim tsArray As Array
            srcCol = New DataGridTextBoxColumn()
            With srcCol
                .HeaderText = "Source \ Sink"
                .MappingName = "Source"
                ' Source Name should not be e.g changed
                .ReadOnly = True
                ' Set Column especial size to fit Source descriptions
                .Width = 140
            End With

            ' The array has one slot per sink column. Every slot is filled by the loop below.
            tsArray = Array.CreateInstance( _
                GetType(DataGridColumnStyle), Me.sinkColumnNumbers)

            ' Add ColumnStyle for Source 
            tsArray(0) = srcCol

            ' Now add a column for all ORs in the array
            Dim i As Byte
            Dim colStyle As DataGridTextBoxColumn
            Dim colName As String

            For i = 0 To Me.sinkColumnNumbers - 1
                ' Get next column name to display from the lookupTable
                colName = Me.distMatrixLookupTable.Columns.Item(i).ColumnName
                ' Then create, fill and add a ColumnStyle
                colStyle = New DataGridTextBoxColumn()
                With colStyle
                    ' Transform name into Header text
                    .HeaderText = colName.Replace("_"c, " "c)
                    .MappingName = colName
                    .Alignment = HorizontalAlignment.Center
                    ' Widths are fixed per column position. Columns past index 29 get no explicit
                    ' width.
                    Select Case i
                        Case 0
                            .Width = 130
                        Case 1, 2
                            .Width = 100
                        Case 3, 4, 5
                            .Width = 115
                        Case 6, 7, 8, 9
                            .Width = 110
                        Case 10, 11
                            .Width = 120
                        Case 12, 13, 14, 15
                            .Width = 160
                        Case 16
                            .Width = 90
                        Case 17, 18, 19, 20, 21, 22
                            .Width = 130
                        Case 23, 24, 25, 26, 27, 28, 29
                            .Width = 60
                    End Select

                End With
                tsArray(i) = colStyle
            Next

            With lookupTableStyle
                ' Add ColumnStyles to the Table
                .GridColumnStyles.AddRange( _
                    CType(tsArray, DataGridColumnStyle()))

                'Do not allow clicking on headers for sorting
                .AllowSorting = False

            End With

            'Nowadd the TableStyle to the DataGrid's TableStyles. 
            dmLookupGrid.TableStyles.Add(lookupTableStyle)
        Catch E As Exception
            Log.WriteLine(E.ToString)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check Each of distribution matrix sum of probility equals to 1 handle both not nothing value
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Function CheckSumOfEachRowFailed() As Boolean
        'variable for the column add values
        Dim rowSum As Single
        Dim CheckFailed As Boolean = False
        Dim row As DataRow
        Dim idx As Integer
        Dim c As Integer

        'Add each column value if not nothing together then check if sum value equals to 1
        For idx = 0 To distMatrixLookupTable.Rows.Count - 1
            row = distMatrixLookupTable.Rows(idx)

            ' Empty cells add nothing. A non-numeric cell fails the check and does not stop the
            ' loop, so every row is still checked.
            For c = 0 To row.ItemArray.Length - 1
                'Don't add to rowSum if nothing,Also if Source name nothing
                If Not (IsNothing(row(c))) And row(c).length <> 0 Then
                    If (IsNumeric(row(c)) = True) Then
                        rowSum += Single.Parse(CType(row(c), String))
                    Else
                        ' select the invalid cell punctually
                        dmLookupGrid.Select(idx)
                        CheckFailed = True
                    End If
                End If
            Next

            ' The sum is rounded to two decimals before comparing. For example, 0.333 + 0.333 +
            ' 0.334 = 1.00 passes, 0.33 + 0.33 + 0.33 = 0.99 fails, and a row of empty cells (sum
            ' 0) fails.
            If Math.Round(rowSum, 2) <> 1 Then
                'if Sum does not equal 1 return True,means that the sum failed
                dmLookupGrid.Select(idx)
                CheckFailed = True
            End If

            'once we move to next row set the value to 0
            rowSum = 0
        Next
        ' True if any row failed. Every failing row has been selected in the grid.
        Return CheckFailed
    End Function
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Clear up actions
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub ClearupAfterSaved()
        Me.btnSave.Enabled = False
        Me.enabelEidt = False
        ' The grid goes back to read-only, so further changes need another Edit click.
        Me.dmLookupGrid.ReadOnly = True
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Check the validity of the newText
    ''' </summary>
    ''' <param name="newText">newText to be check if it is empty</param>
    ''' -----------------------------------------------------------------------------
    Private Function IsValidValue(ByVal newText As String) As Boolean
        'variable to check the proportion value
        Dim IsValid As Boolean = True
        ' Empty text counts as valid, so a cell can be cleared.
        If newText <> "" Then

            If IsNumeric(newText) = True Then
                ' Both bounds are inclusive, so 0 and 1 are accepted.
                IsValid = Single.Parse(newText) <= 1.0 And Single.Parse(newText) >= 0
                If Not (IsValid) Then
                    MessageBox.Show(GetStringResource("ucGVenteredProportionValueNotValid"), GetStringResource("ucGVsetDisturbanceMatrixValue"), MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Else
                'Handle the new text is invalid
                IsValid = False
                MessageBox.Show(GetStringResource("ucGVproportionValueNotNumeric"), GetStringResource("ucGVsetDisturbanceMatrixValue"), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End If
        Return IsValid
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Click the Edit Button to enable user can change the the info in the grid table
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        HandleEditClicking()
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Handles the save button
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        HandleSaveClicking()

        ' This is raised after every Save click, whether the values were saved, the user went
        ' back, or the save failed.
        RaiseEvent EventDistProportionChanged()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' To handel the event when the current selected cell changed
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub dmLookupGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dmLookupGrid.CurrentCellChanged
        ' To avoid recurtion when we changed the current cell again
        If Me.cellInputChecked = True Then
            ' This is the change raised by moving back to the invalid cell. The flag is cleared
            ' and nothing is validated.
            Me.cellInputChecked = False
            Exit Sub
        End If
        Dim strnewText As String


        ' This reads the value of the cell being left, not the new current cell.
        strnewText = Me.distMatrixLookupTable.Rows(Me.lastCellRowIndex).ItemArray(Me.lastcellcolindex).ToString
        ' First checking, if we have started edition mode
        ' or is an empty cell, don't check value
        If (Me.enabelEidt = False Or strnewText = "") Then
            Me.lastCellRowIndex = Me.dmLookupGrid.CurrentRowIndex
            Me.lastcellcolindex = Me.dmLookupGrid.CurrentCell.ColumnNumber
            Exit Sub
        End If

        Dim Isvalid As Boolean = IsValidValue(Me.distMatrixLookupTable.Rows(Me.lastCellRowIndex).ItemArray(Me.lastcellcolindex).ToString)


        If Isvalid = True Then
            Me.lastCellRowIndex = Me.dmLookupGrid.CurrentRowIndex
            Me.lastcellcolindex = Me.dmLookupGrid.CurrentCell.ColumnNumber
        Else
            ' To avoid recursion problems
            Me.cellInputChecked = True

            'Get back to the last cell with the invalid input
            Me.dmLookupGrid.CurrentCell = New DataGridCell(Me.lastCellRowIndex, Me.lastcellcolindex)

        End If
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Handles the Edit buttom click
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub HandleEditClicking()
        Try
            Me.dmLookupGrid.ReadOnly = False
            Me.enabelEidt = True
            Me.btnSave.Enabled = True
            'Use code suggested in Article Q326261
            'HOW TO DISABLE APPEND ROWS WITH DATAGRID CONTROL IN VISUAL BASIC
            Dim myCurrencyManager As CurrencyManager = CType(Me.BindingContext.Item(Me.dmLookupGrid.DataSource, Me.dmLookupGrid.DataMember), CurrencyManager)
            ' Without this, the grid shows an append row. The matrix has a fixed number of rows,
            ' set by its structure.
            CType(myCurrencyManager.List, DataView).AllowNew = False
        Catch E As Exception
            Log.WriteLine(E.ToString)
        End Try
    End Sub
    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Handels the save button click
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub HandleSaveClicking()
        Try
            If CheckSumOfEachRowFailed() = True Then 'If not equals to 1

                'Alert the user that Sum Equals is not equal to 1,
                'Give a chance to Cancel and go back to what he/she typed.
                Dim nRet As DialogResult
                ' The default button is Yes. Yes (or Enter) returns to editing without saving. No
                ' saves the values even though a sum failed.
                nRet = MessageBox.Show(GetStringResource("ucGVproportionSumNotEqualto1"), _
                    GetStringResource("ucGVsetDisturbanceMatrixValue"), MessageBoxButtons.YesNo, _
                    MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
                If nRet = DialogResult.Yes Then Exit Sub
            End If
            'Here we should consider EDIT state
            If Me.targetProject Then
                'target project
                If GeneratedDataset.DMValuesLookupForm.DeleteOnDMID(Me._distMatrixId) Then
                    If GeneratedDataset.DMValuesLookupForm.AddRow(Me._distMatrixId, Me.distMatrixLookupTable, Me._distMatrixStructureId) Then
                        Call Me.ClearupAfterSaved()
                    End If
                End If

            Else
                'parameter project
                If ArchiveIndexDataset.DMValuesLookupForm.DeleteOnDMID(Me._distMatrixId) Then
                    ' This is the same delete-then-add replacement, against the archive tables.
                    If ArchiveIndexDataset.DMValuesLookupForm.AddRow(Me._distMatrixId, Me.distMatrixLookupTable, Me._distMatrixStructureId) Then
                        Call Me.ClearupAfterSaved()
                    End If
                End If
            End If
        Catch E As Exception
            Log.WriteLine(E.ToString)
        End Try
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' To handle the key down event of the grid
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub dmLookupGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dmLookupGrid.KeyDown
        ' Matrix rows are fixed by the structure, so a Delete key press only shows a message. Row
        ' deletion is also turned off with AllowDelete in the designer.
        If e.KeyCode = Keys.Delete Then 'del key
            Dim nRet As DialogResult
            nRet = MessageBox.Show(GetStringResource("ucGVdisturbanceMatrixRowCannotBeDeleted"), _
                GetStringResource("ucGVinvalidOperation"), _
                MessageBoxButtons.OK, MessageBoxIcon.Error, _
                MessageBoxDefaultButton.Button1)
            Exit Sub
        End If
    End Sub

    Private Sub dmLookupGrid_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles dmLookupGrid.Paint
        Try
            ' This runs on every paint, including before binding, when there is nothing to label.
            If Me.dmLookupGrid.DataSource Is Nothing Then Exit Sub

            ' Dims
            Dim cm As CurrencyManager
            ' Display only one for every "cols" rows starting on row 1 (#0).
            Dim rowInc As Integer = 0    ' Current row to display
            Dim lastrowdispy As Integer = 0

            Try
                lastrowdispy = Me.dmLookupGrid.GetCellBounds(rowInc, 0).Height + 1
            Catch exc As Exception
                ' If exception occurs then probably the datasource wrapped
                ' by the grid has been changed to Nothing in another context
                ' So, just reset the datasource to Nothing
                Me.dmLookupGrid.DataSource = Nothing
                Exit Sub
            End Try

            ' Initialize starting display row location
            Dim rowdispy As Integer = _
                Me.dmLookupGrid.GetCellBounds(rowInc, 0).Top + 2 ' Start on first row

            ' Local variables
            Dim colLabel As String            ' String to display on grid

            cm = CType(Me.BindingContext(Me.dmLookupGrid.DataSource, _
                Me.dmLookupGrid.DataMember), CurrencyManager)

            ' Display Source labels and values for the row
            Dim cellNamedRow As Integer = 0
            ' Labels stop at the bottom edge of the grid or after the last bound row, whichever
            ' comes first.
            While (rowdispy < Me.dmLookupGrid.Height - lastrowdispy) _
                    AndAlso rowInc < cm.Count

                ' Get string to display - easy if we are using the column header
                ' to store the column name, as above for the rows.
                ' Add the vector name alone even on a sub-column of a column

                colLabel = CType(Me.dvSourceNames.Item(cellNamedRow).Row("Description"), String)

                cellNamedRow = cellNamedRow + 1

                ' display the prop name
                e.Graphics.DrawString(colLabel, Me.dmLookupGrid.Font, _
                Brushes.Black, 12, rowdispy)

                ' Increment the display location and starting cell
                rowInc = rowInc + 1
                If rowInc < cm.Count Then rowdispy = Me.dmLookupGrid.GetCellBounds(rowInc, 0).Top + 2
            End While
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

End Class

#End Region
