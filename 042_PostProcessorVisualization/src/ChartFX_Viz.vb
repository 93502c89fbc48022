' Builds a chart window over one or more views and databases, plus the data plumbing behind it:
' ResultsCache runs SQL over ODBC against Access files and keeps each result table, and
' SeriesCombiner merges several result tables into one by matching values of a key column. The
' form's handlers pick which of six panels is in front (graph, grid or report, each normal or per
' hectare), export the matching table, or drop the cache so later queries hit the database again.
' RegenerateGraph writes the per-area choice into each view's SQL before PopulateDataSources runs,
' so the SQL text must be formatted before data is loaded.
Option Explicit On 
Imports PostProcessorVisualization.Global.StringUtilities
Imports PostProcessorVisualization.Global
Imports System.Runtime.Serialization.Formatters.Soap
Imports PostProcessorVisualization.Global.CustomSqlProperties
Imports Logger
Imports Logger.EnumModule
Partial Public Class frmChartFX
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region "Private Functions"
    ''' <summary>
    ''' Builds "(title1, title2) {id1, id2}" from the view titles and simulation ids; each loop
    ''' leaves a trailing ", " that the following Remove cuts at its last occurrence. If either
    ''' array is empty, LastIndexOf gives -1, Remove throws, the catch logs a warning and the
    ''' function returns Nothing.
    ''' </summary>
    Private Function FormTitle(ByVal ivus() As Guid, ByVal dbinfos() As DBDesc) As String
        Dim DBI As DBDesc
        Dim IVU As Guid
        Dim strTitle As String
        Try
            For Each IVU In ivus
                strTitle &= ViewsCollection.GetInstance()(IVU).Title & ", "
            Next
            ' Concatenating onto the still-Nothing strTitle is allowed in Visual Basic, so the
            ' first pass starts from an empty string.
            strTitle = "(" & strTitle.Remove(strTitle.LastIndexOf(","), ",".Length).Trim & ") {"
            For Each DBI In dbinfos
                strTitle &= DBI.simID.ToString & ", "
            Next
            strTitle = strTitle.Remove(strTitle.LastIndexOf(", "), ", ".Length).Trim & "}"
            Return strTitle
        Catch ex As Exception
            Log.WriteLine("Couldn't generate a name for the form containing the ChartFX graph because of the following exception: " & vbLf & ex.Message & vbLf & ex.StackTrace, LogIcons.Warning)
            Log.Show(Me.MdiParent)
        End Try
    End Function
#End Region

#Region "Refresher"

#Region "Private Variables"
    ''' <summary>
    ''' Pairs a source-table description with a column number.
    ''' </summary>
    Private Structure RunColumn
        Dim _srcTableInfo As String
        Dim Column As Integer
        Public Sub New(ByVal srcTableInfo As String, ByVal columnNum As Integer)
            Me._srcTableInfo = srcTableInfo
            Me.Column = columnNum
        End Sub
    End Structure
    ''' <summary>
    ''' Maps a column position to its RunColumn through a Hashtable keyed by the boxed Integer.
    ''' </summary>
    Private Class RunColumnCollection
        Private _ht As Hashtable
        Default Property Item(ByVal colPos As Integer) As RunColumn
            Get
                Dim o As Object = _ht.Item(colPos)
                ' A missing position yields a default RunColumn (Nothing text, column 0) rather
                ' than an error, so callers cannot tell "absent" from a real column 0 entry.
                If o Is Nothing Then Return CType(Nothing, RunColumn)
                Return CType(o, RunColumn)
            End Get
            Set(ByVal Value As RunColumn)
                _ht.Item(colPos) = Value
            End Set
        End Property
        ''' <summary>
        ''' Hashtable.Add throws if colPos is already present; the indexer setter overwrites
        ''' instead.
        ''' </summary>
        Public Sub Add(ByVal colPos As Integer, ByRef rc As RunColumn)
            _ht.Add(colPos, rc)
        End Sub
        Public Sub New()
            _ht = New Hashtable()
        End Sub
    End Class
    ''' <summary>
    ''' Ordered list of row numbers belonging to one source table.
    ''' </summary>
    Private Class RunRow
        Private _rows As ArrayList
        Default ReadOnly Property Item(ByVal arrayPos As Integer) As Integer
            Get
                ' Reading past the end returns -1 instead of throwing; a negative index is not
                ' caught here and makes the ArrayList throw.
                If arrayPos > _rows.Count - 1 Then
                    Return -1
                Else
                    Return CType(_rows.Item(arrayPos), Integer)
                End If
            End Get
        End Property
        ReadOnly Property Count() As Integer
            Get
                Return _rows.Count
            End Get
        End Property
        Public Sub Add(ByVal rowPos As Integer)
            _rows.Add(rowPos)
        End Sub
        Public Sub New()
            _rows = New ArrayList()
        End Sub
    End Class
    ''' <summary>
    ''' Groups row numbers by source-table description; the indexer returns Nothing for an unknown
    ''' description.
    ''' </summary>
    Private Class RunRowCollection
        Private _ht As Hashtable
        Default ReadOnly Property Item(ByVal srcTableInfo As String) As RunRow
            Get
                Return CType(_ht.Item(srcTableInfo), RunRow)
            End Get
        End Property
        ''' <summary>
        ''' Creates the RunRow on first use of a description and appends rowNum, so repeated calls
        ''' build up the list in call order.
        ''' </summary>
        Public Sub Add(ByVal srcTableInfo As String, ByVal rowNum As Integer)
            Dim runRow As RunRow
            If _ht.ContainsKey(srcTableInfo) Then

                runRow = CType(_ht.Item(srcTableInfo), RunRow)

            Else
                runRow = New RunRow()
            End If
            runRow.Add(rowNum)
            _ht.Item(srcTableInfo) = runRow
        End Sub
        ''' <summary>
        ''' Returns the length of the longest RunRow, or 0 when nothing has been added.
        ''' </summary>
        Public Function GetMaxRows() As Integer
            Dim rowEnumerator As System.Collections.IEnumerator = Me._ht.Values.GetEnumerator
            Dim rr As RunRow
            Dim rowCount As Integer

            Do While rowEnumerator.MoveNext
                rr = CType(rowEnumerator.Current, RunRow)
                If rr.Count > rowCount Then rowCount = rr.Count
            Loop

            Return rowCount
        End Function
        Public Sub New()
            _ht = New Hashtable()
        End Sub
    End Class
    ''' <summary>
    ''' Top of a three-level index: join key, then source-table description, then the row numbers
    ''' carrying that key in that table.
    ''' </summary>
    Private Class JoinKeyCollection
        Private _ht As Hashtable
        Default ReadOnly Property Item(ByVal joinKey As Object) As RunRowCollection
            Get
                Return CType(_ht.Item(joinKey), RunRowCollection)
            End Get
        End Property
        ''' <summary>
        ''' Same create-on-first-use pattern as RunRowCollection.Add, one level up.
        ''' </summary>
        Public Sub Add(ByVal joinKey As Object, ByVal srcTableInfo As String, ByVal rowNum As Integer)
            Dim runRowCollection As RunRowCollection
            If _ht.ContainsKey(joinKey) Then

                runRowCollection = CType(_ht.Item(joinKey), RunRowCollection)

            Else
                runRowCollection = New RunRowCollection()
            End If
            runRowCollection.Add(srcTableInfo, rowNum)
            _ht.Item(joinKey) = runRowCollection
        End Sub
        ''' <summary>
        ''' Copies the keys into an array in the Hashtable's enumeration order, which is unrelated
        ''' to insertion or sort order.
        ''' </summary>
        Public Function JoinKeys() As Object()
            Dim i As Integer
            Dim keyEnumerator As System.Collections.IEnumerator
            ' With no keys this declares returnVal(-1), a zero-length array, so the result is
            ' empty rather than Nothing.
            Dim returnVal(_ht.Keys.Count - 1) As Object

            keyEnumerator = Me._ht.Keys.GetEnumerator
            i = 0
            Do While keyEnumerator.MoveNext
                returnVal(i) = keyEnumerator.Current
                i += 1
            Loop

            Return returnVal
        End Function
        Public Sub New()
            _ht = New Hashtable()
        End Sub
    End Class
#End Region

#End Region

#Region "Handlers"
    Private Sub lblUnforseenError_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblUnforseenError.Click
        Log.Show(Me.MdiParent)
    End Sub
    ''' <summary>
    ''' Substitutes "True" or "False" for the {0} placeholder in every selected view's SELECT text,
    ''' then reloads the data with the updated SQL.
    ''' </summary>
    Private Sub RegenerateGraph(ByVal divideByArea As Boolean)
        Dim IVU As Guid
        For Each IVU In _ivus
            Dim sql As SqlObject = ViewsCollection.GetInstance()(IVU).SQLItem
            sql.sSelect = String.Format(sql.sSelect, divideByArea.ToString)
            sql = Nothing
        Next
        PopulateDataSources(_ivus, _dbInfos)
    End Sub

    ''' <summary>
    ''' Exports whichever table matches the per-area checkbox, the same choice the panels use.
    ''' </summary>
    Private Sub llblExport_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblExport.LinkClicked
        'graphing PerHectare or Normal?
        If chkDivideByArea.Checked Then
            Exporter.Export(Nothing, _dtPerHectare)
        Else
            Exporter.Export(Nothing, _dtNormal)
        End If
    End Sub
#Region "Active Form Manipulation"
    ''' <summary>
    ''' Only reacts when this radio becomes checked, so the unchecking event of the previous radio
    ''' does nothing.
    ''' </summary>
    Private Sub rdiGraph_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdiGraph.CheckedChanged
        If rdiGraph.Checked() Then
            If chkDivideByArea.Checked() Then
                Me.ShowPanel(pnlChartPerHectare)
            Else
                Me.ShowPanel(pnlChart)

            End If
        End If

    End Sub

    Private Sub rdiGrid_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdiGrid.CheckedChanged
        If rdiGrid.Checked() Then
            If chkDivideByArea.Checked() Then
                Me.ShowPanel(pnlTablePerHectare)
            Else
                Me.ShowPanel(pnlTableNormal)

            End If
        End If
    End Sub

    ''' <summary>
    ''' Picks the report panel for the current per-area setting.
    ''' </summary>
    Private Sub rdiReport_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdiReport.CheckedChanged
        If chkDivideByArea.Checked Then
            Me.ShowPanel(pnlReportPerHectare)
        Else
            Me.ShowPanel(pnlReportNormal)
        End If

    End Sub

    ''' <summary>
    ''' Keeps the display type and flips only between the normal and per-hectare variant of the
    ''' panel in front.
    ''' </summary>
    Private Sub chkDivideByArea_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDivideByArea.CheckedChanged
        If chkDivideByArea.Checked Then
            If rdiGrid.Checked() Then
                Me.ShowPanel(pnlTablePerHectare)
            ElseIf rdiReport.Checked() Then
                Me.ShowPanel(pnlReportPerHectare)
            ElseIf rdiGraph.Checked() Then
                Me.ShowPanel(pnlChartPerHectare)
            End If

        Else

            If rdiGrid.Checked() Then
                Me.ShowPanel(pnlTableNormal)
            ElseIf rdiReport.Checked() Then
                Me.ShowPanel(pnlReportNormal)
            ElseIf rdiGraph.Checked() Then
                Me.ShowPanel(pnlChart)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Drops the shared cache instance; the next GetInstance call builds an empty one, so every
    ''' query runs against the database again.
    ''' </summary>
    Private Sub llblRefreshCache_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblRefreshCache.LinkClicked
        ResultsCache.GetInstance().Referesh()
    End Sub

    ''' <summary>
    ''' Other panels are not hidden; the chosen one wins by being moved to the top of the z-order
    ''' and filling the parent.
    ''' </summary>
    Private Sub ShowPanel(ByVal pnlToShow As Panel)
        pnlToShow.BringToFront()
        pnlToShow.Dock = System.Windows.Forms.DockStyle.Fill
        pnlToShow.Visible = True
    End Sub
#End Region

#End Region

End Class

''' <summary>
''' Holds chart and axis titles, with the axis titles read from a view when constructed.
''' </summary>
Public Class GraphInfo
    Private _xAxisTitle As String
    Private _yAxisTitle As String
    Private _graphTitle As String
    Private _ivus() As Guid
    Private _rrdbs() As DBDesc 'ResultRetreivalDBS
    Private _viewCompareMode As Boolean
    Private _dbCompareMode As Boolean
    ReadOnly Property GetGraphTitle() As String
        Get
            Return _graphTitle
        End Get
    End Property
    ReadOnly Property GetxAxisTitle() As String
        Get
            Return _xAxisTitle
        End Get
    End Property
    ReadOnly Property GetyAxisTitle() As String
        Get
            Return _yAxisTitle
        End Get
    End Property
    ''' <summary>
    ''' IVU must be a key known to ViewsCollection; both axis titles come from that view's settings.
    ''' </summary>
    Public Sub New(ByVal IVU As Guid, ByVal graphTitle As String)
        Me._xAxisTitle = ViewsCollection.GetInstance()(IVU).GraphXAxisTitle
        Me._yAxisTitle = ViewsCollection.GetInstance()(IVU).GraphYAxisTitle
        Me._graphTitle = graphTitle
    End Sub
End Class

''' <summary>
''' Process-wide cache of query results keyed by database path plus SQL text, both trimmed and
''' concatenated; Referesh discards the whole cache at once.
''' </summary>
<Welvevik.VB.Comments.VBXmlComment("Here's how to use this class: simply assume all of your SQL-queries are cached; all you need to do is make a call to GetDTFromCache like so: ChartFXSourceDTCache.GetInstance.GetDTFromCache(connectionString, SQL) This class will return a datatable as the result of running the SQL query on the given Database (which is specified in the connectionString). The way it works is, if the ResultDataTable is already cached for the SQL on ConnectionString it will be returned from the cache; SQL query is perfomed on the DB and cached otherwise. NOTE: should the data in the actual database be changed, and an old resultDT is cached, a call to referesh function is required: ChartFXSourceDTCache.GetInstance.Cache()")> _
Public Class ResultsCache
    ''' <summary>
    ''' Key is dbPathAndName.Trim &amp; SQL.Trim with no separator, value is the filled DataTable.
    ''' </summary>
    Private _htDbDt As New Hashtable
    Private Shared _cnStringWithoutPathAndName As String
    Private Shared _instance As ResultsCache
    Private Const _xColIndex As Integer = 0

    Private Sub New()
        _htDbDt = New Hashtable
        ' Access ODBC driver prefix; the database path is appended after DBQ= to form the full
        ' connection string.
        _cnStringWithoutPathAndName = "Driver={Microsoft Access Driver (*.mdb)};DBQ="
    End Sub
    ''' <summary>
    ''' Only clears the shared reference; code already holding the old instance keeps reading its
    ''' old tables.
    ''' </summary>
    Public Sub Referesh()
        _instance = Nothing
    End Sub
    Public Shared Function GetInstance() As ResultsCache
        If _instance Is Nothing Then
            _instance = New ResultsCache()
        End If
        Return _instance
    End Function
    ''' <summary>
    ''' On a miss, Cache stores the table under the same trimmed key, so the recursive call is
    ''' answered from the Hashtable; if Cache throws, the exception reaches the caller and no
    ''' recursion happens.
    ''' </summary>
    Public Function GetDTFromCache(ByVal dbPathAndName As String, ByVal SQLString As String) As DataTable
        If AlreadyCached(dbPathAndName, SQLString) Then
            Return CType(_htDbDt.Item(dbPathAndName.Trim() & SQLString.Trim()), System.Data.DataTable)
        Else
            Cache(dbPathAndName, SQLString)
            '
            ' and lets Try Again
            Return GetDTFromCache(dbPathAndName, SQLString)
        End If
    End Function
    Private Function AlreadyCached(ByVal dbPathAndName As String, ByVal sqlString As String) As Boolean
        Return _htDbDt.Contains(dbPathAndName.Trim & sqlString.Trim())
    End Function
    ''' <summary>
    ''' This will convert all NULL values in the datatable to 0.
    ''' </summary>
    Private Sub NullFieldsToZero(ByRef dt As DataTable, ByVal cn As Microsoft.Data.Odbc.OdbcConnection)
        ' Works on dt in place; every step sits in one Try, so any failure, including an empty
        ' table where Rows(0) throws, only logs a warning and leaves the rows added so far.
        Dim i, j, k As Integer
        Try
            ' Padding only makes sense when the first column holds numeric timesteps, so other key
            ' types leave the table untouched.
            If Not TypeOf dt.Rows(0)(0) Is Short AndAlso
            Not TypeOf dt.Rows(0)(0) Is Long AndAlso
            Not TypeOf dt.Rows(0)(0) Is Integer AndAlso
            Not TypeOf dt.Rows(0)(0) Is Single AndAlso
            Not TypeOf dt.Rows(0)(0) Is Double Then
                '' can't add another row to the DT right now because the TimeStep column has a value
                '' which is different from other columns with the same name in the join DT
                Return
            End If

            '' extend the table to max number of rows for the readResults
            Dim compTSDA As New Microsoft.Data.Odbc.OdbcDataAdapter("Select * from qryLastTimestep", cn)
            Dim compTSDT As New DataTable
            compTSDA.Fill(compTSDT)
            ' qryLastTimestep must return the last available timestep in its first cell; it is
            ' read through the already open connection.
            Dim availableTimeSteps As Integer = CInt(compTSDT.Rows(0)(0))
            '' add empty cells if the timestep is missing and set the timestep Column to the missing value
            k = 0
            j = 0
            Dim filterExpression As String
            Dim foundRows() As DataRow
            Dim newRow As DataRow
            ' The else branch works on the row found for timestep k, wherever it sits in the
            ' table. Example: a last timestep of 3 makes sure timesteps 0, 1, 2 and 3 each
            ' have a row.
            While k <= availableTimeSteps
                ' Builds a filter such as "[TimeStep] = 2" to locate the row for timestep k.
                filterExpression = "[" & dt.Columns(0).ColumnName & "] = " & k.ToString
                foundRows = dt.Select(filterExpression)
                ' A missing timestep gets a new row at the end of the table with k in column 0 and
                ' 0 in every other column; for example present timesteps 0, 1, 4 with a last
                ' timestep of 4 add rows for 2 and 3.
                If foundRows Is Nothing OrElse foundRows.Length <= 0 Then
                    newRow = dt.NewRow()
                    newRow(0) = k
                    For j = 0 To dt.Columns.Count - 1
                        If j <> 0 Then
                            newRow(j) = 0
                        End If
                    Next
                    dt.Rows.Add(newRow)
                Else
                    ' Only the first matching row is patched: each DBNull cell becomes 0, column 0
                    ' cannot be DBNull here because it matched k, and other values are skipped by
                    ' Continue For.
                    For j = 0 To dt.Columns.Count - 1
                        If Not j = 0 AndAlso foundRows(0)(j) Is Nothing Then
                        ElseIf Not Convert.IsDBNull(foundRows(0)(j)) Then
                            Continue For
                        End If
                        foundRows(0)(j) = 0
                    Next
                End If

                k = k + 1
            End While
            ' New rows were appended out of order, so the default view is sorted on the timestep
            ' column to show them in sequence.
            dt.DefaultView.Sort = dt.Columns(0).ColumnName
        Catch ex As Exception
            Log.WriteLine(StringUtilities.GetStringResource("CouldNotExtendTableToMaxTimeStep") & vbCrLf & ex.Message & vbCrLf & ex.StackTrace, LogIcons.Warning)
        End Try

    End Sub

    ''' <summary>
    ''' Runs the query, pads and zero-fills the result, then stores it in the cache; GetDTFromCache
    ''' ignores the return value and reads the table back by key.
    ''' </summary>
    Private Function Cache(ByVal dbPathAndName As String, ByVal SQLstring As String) As DataTable
        Dim resultDT As New DataTable
        Dim CN As New Microsoft.Data.Odbc.OdbcConnection(_cnStringWithoutPathAndName & dbPathAndName)
        Try
            ' Lets the UI process pending messages before the possibly slow query starts.
            Application.DoEvents()
            Dim DA As New Microsoft.Data.Odbc.OdbcDataAdapter(SQLstring, CN)
            CN.Open()
            DA.Fill(resultDT)
            NullFieldsToZero(resultDT, CN)
        Catch ex As Exception
            ' Wraps any open, fill or padding failure in a new exception carrying the connection
            ' string, SQL and original message; Finally still closes the connection.
            Throw New Exception(String.Format(StringUtilities.GetStringResource("cachingFailed"), vbCrLf, _cnStringWithoutPathAndName & dbPathAndName & vbCrLf, SQLstring & vbCrLf & ex.Message & vbCrLf))
        Finally
            CN.Close()
        End Try
        Try
            ' Add throws if the key already exists; the catch then replaces the stored table
            ' instead, and in that path no table is returned.
            _htDbDt.Add(dbPathAndName.Trim & SQLstring.Trim, resultDT)
            Return resultDT
        Catch ex As Exception
            _htDbDt.Item(dbPathAndName.Trim & SQLstring.Trim) = resultDT
        End Try
    End Function
End Class

''' <summary>
''' Merges several result tables into one table that has a single join column plus every other
''' column of each input, one output row per distinct join value.
''' </summary>
<Welvevik.VB.Comments.VBXmlComment("combines datatables based on the X-AxisColumn... NOTE: it's imperative that X-AxisColumns of all DataTables have the same syntax!")> _
Public Class SeriesCombiner
    <Welvevik.VB.Comments.VBXC_Param("joinColIndices", "Index of the column on which the join will take place. NOTE: this column should be a primary key or contain unique values!!"), _
     Welvevik.VB.Comments.VBXC_Param("arrayOfDTs", "All tables that should be joined"), _
     Welvevik.VB.Comments.VBXmlComment("Joins all tables listed in param1 on the column specified by param2")> _
    Public Shared Function Combine(ByRef arrayOfDTs() As DataTable, ByVal joinColIndex As Integer) As DataTable
        Try
            ' IsJoinable either returns True or throws, so the code below runs only when types and
            ' uniqueness checks pass.
            If (IsJoinable(arrayOfDTs, joinColIndex)) Then
                '
                ' make the format of my table same as each input datatable
                Dim myDT As New DataTable
                Dim i, k, newRowIndex As Integer
                ' Output schema is the join column taken from the first table, then each table's
                ' remaining columns in table order; two inputs sharing another column name make
                ' Columns.Add throw a DuplicateNameException.
                myDT = MakeSameColumnFormatAs(arrayOfDTs, joinColIndex)
                '
                ' join the tables
                Dim joinedValues As New Hashtable
                ' Walks row index k across all tables together, so rows are visited table by table
                ' within each k rather than table after table.
                Dim maxRowCount As Integer = GetMaxRowIndex(arrayOfDTs)
                myDT.BeginLoadData()
                Do While (k < maxRowCount)
                    For i = 0 To arrayOfDTs.Length - 1
                        If arrayOfDTs(i).Rows.Count - 1 >= k Then
                            ' joinedValues maps a join value, cast to Integer, to its row index in
                            ' myDT; for example table A keys 1,2 and table B keys 2,3 give row 0
                            ' for key 1, row 1 for key 2 (filled by A then B) and row 2 for key 3.
                            If joinedValues.Item(CType(arrayOfDTs(i).Rows(k).Item(joinColIndex), Integer)) Is Nothing Then
                                ' newRowIndex always equals myDT's row count here, so
                                ' copyARowToMyDT has to append exactly one row.
                                myDT = copyARowToMyDT(arrayOfDTs(i), myDT, newRowIndex, k)
                                joinedValues.Add(CType(arrayOfDTs(i).Rows(k).Item(joinColIndex), Integer), newRowIndex)
                                newRowIndex += 1
                            Else
                                ' A join value seen before merges this table's columns into the
                                ' existing output row, matched by column name.
                                myDT = copyARowToMyDT(arrayOfDTs(i), myDT, CType(joinedValues.Item(CType(arrayOfDTs(i).Rows(k).Item(joinColIndex), Integer)), Integer), k)
                            End If
                        End If
                    Next
                    k += 1
                Loop
                myDT.EndLoadData()
                Return myDT
            End If
        Catch ex As Exception
            Dim msg As String = StringUtilities.GetStringResource("noJoin") + vbCrLf + vbCrLf + _
                    String.Format(StringUtilities.GetStringResource("ExceptionCaughtBy"), "SeriesCombiner") + vbCrLf + _
                    ex.Message
            ' Any failure, including schema, cast or uniqueness errors, reaches the caller as one
            ' exception whose message combines the "noJoin" text with the original message.
            Throw New Exception(msg, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' Same merge as Combine, but done inline and without the uniqueness check, so a repeated join
    ''' value in one table writes its later row over the earlier values in the same output row.
    ''' </summary>
    Public Shared Function CombineAllFunctionsInto1(ByRef arrayOfDTs() As DataTable, ByVal joinColIndex As Integer) As DataTable
        Try
            Dim x As Integer
            For x = 0 To arrayOfDTs.Length - 2
                ' Only neighbouring tables are compared, which is enough to make every join column
                ' share one type.
                If arrayOfDTs(x).Columns(joinColIndex).DataType IsNot arrayOfDTs(x + 1).Columns(joinColIndex).DataType Then
                    Throw New Exception(StringUtilities.GetStringResource("JoinFieldsHaveDifferentDataTypes"))
                End If
            Next
            Dim newDT As New DataTable
            Dim myDT As New DataTable
            Dim i, k, newRowIndex As Integer
            Dim dt As DataTable

            ' Builds the same column layout as MakeSameColumnFormatAs.
            newDT.Columns.Add(NewDTcolumn(arrayOfDTs(0), joinColIndex))
            For Each dt In arrayOfDTs
                For i = 0 To joinColIndex - 1
                    newDT.Columns.Add(NewDTcolumn(dt, i))
                Next
                For i = joinColIndex + 1 To dt.Columns.Count - 1
                    newDT.Columns.Add(NewDTcolumn(dt, i))
                Next
            Next

            Dim joinedValues As New Hashtable
            Dim maxRowCount As Integer
            For Each myDT In arrayOfDTs
                If myDT.Rows.Count > maxRowCount Then maxRowCount = myDT.Rows.Count
            Next
            newDT.BeginLoadData()
            Dim dr As DataRow
            Dim col As DataColumn
            Do While (k < maxRowCount)
                For i = 0 To arrayOfDTs.Length - 1
                    If arrayOfDTs(i).Rows.Count - 1 >= k Then
                        ' The join value is cast to Integer, so a non-numeric join column throws
                        ' and ends up in the catch below.
                        If joinedValues.Item(CType(arrayOfDTs(i).Rows(k).Item(joinColIndex), Integer)) Is Nothing Then
                            dr = newDT.NewRow()
                            '
                            ' put the values of the source row into dr
                            For Each col In arrayOfDTs(i).Columns
                                Try
                                    ' Source columns whose names are not in newDT throw here and
                                    ' are skipped silently.
                                    dr(col.ColumnName) = arrayOfDTs(i).Rows(k).Item(col.ColumnName)
                                Catch ex As Exception
                                End Try
                            Next
                            newDT.Rows.Add(dr)

                            joinedValues.Add(CType(arrayOfDTs(i).Rows(k).Item(joinColIndex), Integer), newRowIndex)

                            newRowIndex += 1
                        Else
                            '
                            ' copy the values of the source row into the corresponding row in newDT.
                            Dim correspondingDR As DataRow = newDT.Rows(CType(joinedValues.Item(CType(arrayOfDTs(i).Rows(k).Item(joinColIndex), Integer)), Integer))

                            ' Overwrites the matching output row column by column; a later table's
                            ' same-named column replaces the earlier value.
                            For Each col In arrayOfDTs(i).Columns
                                Try
                                    correspondingDR.Item(col.ColumnName) = arrayOfDTs(i).Rows(k).Item(col.ColumnName)
                                Catch ex As Exception
                                End Try
                            Next

                        End If
                    End If
                Next
                k += 1
            Loop
            newDT.EndLoadData()

            CombineAllFunctionsInto1 = newDT
        Catch ex As Exception
            Dim msg As String = StringUtilities.GetStringResource("noJoin") + vbCrLf + vbCrLf + _
                                String.Format(StringUtilities.GetStringResource("ExceptionCaughtBy"), "SeriesCombiner") + vbCrLf + _
                                ex.Message
            Throw New Exception(msg, ex.InnerException)
        End Try
    End Function
    ''' <summary>
    ''' Copies name, type and expression only; constraints, defaults and data are not carried over.
    ''' </summary>
    Private Shared Function NewDTcolumn(ByRef fromdt As DataTable, ByVal colIndex As Integer) As DataColumn
        Return New DataColumn(fromdt.Columns(colIndex).ColumnName, fromdt.Columns(colIndex).DataType, fromdt.Columns(colIndex).Expression)
    End Function
    ''' <summary>
    ''' For each row it runs a Select over its whole table, so cost grows with the square of the row
    ''' count; it throws on the first value found twice and otherwise returns True.
    ''' </summary>
    Private Shared Function JoinColIndexHasUniqueValus(ByVal arrayOfDTs() As DataTable, ByVal joinColIndex As Integer) As Boolean
        Dim dt As DataTable
        Dim i As Integer

        For Each dt In arrayOfDTs
            For i = 0 To dt.Rows.Count - 1
                ' The value is pasted into the filter text unquoted, so this check expects numeric
                ' join values.
                If dt.Select("[" & dt.Columns(joinColIndex).ColumnName & "] = " & dt.Rows(i)(joinColIndex)).Length >= 2 Then
                    Throw New Exception(StringUtilities.GetStringResource("JoinFiledsHaveNonUniqueValues"))
                End If
            Next
        Next
        Return True
    End Function
    ''' <summary>
    ''' Throws on a type mismatch between neighbouring tables, then on duplicate join values; it
    ''' never returns False.
    ''' </summary>
    Private Shared Function IsJoinable(ByRef arrayofdts() As DataTable, ByVal joinColIndex As Integer) As Boolean
        Dim i As Integer
        For i = 0 To arrayofdts.Length - 2
            If arrayofdts(i).Columns(joinColIndex).DataType IsNot arrayofdts(i + 1).Columns(joinColIndex).DataType Then
                Throw New Exception(StringUtilities.GetStringResource("JoinFieldsHaveDifferentDataTypes"))
            End If
        Next

        ' this function id EXPENSIVE!!!!
        Return JoinColIndexHasUniqueValus(arrayofdts, joinColIndex)
    End Function
    ''' <summary>
    ''' Returns 0 for an empty array or when every table is empty.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlComment("Returns rowCount of the datatable with the most number of rows")> _
    Private Shared Function GetMaxRowIndex(ByRef arrayOfDts() As DataTable) As Integer
        Dim dt As New DataTable, maxRowCount As Integer
        For Each dt In arrayOfDts
            If dt.Rows.Count > maxRowCount Then
                maxRowCount = dt.Rows.Count
            End If
        Next
        Return maxRowCount
    End Function
    ''' <summary>
    ''' Returns the first table with the most rows, or a new empty DataTable when no table has any
    ''' rows.
    ''' </summary>
    Private Shared Function GetTableWithMaxRowIndex(ByRef arrayOfDTs() As DataTable) As DataTable
        Dim returnDT As New DataTable
        Dim dt As New DataTable, maxRowCount As Integer
        For Each dt In arrayOfDTs
            If dt.Rows.Count > maxRowCount Then
                maxRowCount = dt.Rows.Count
                returnDT = dt
            End If
        Next
        Return returnDT
    End Function

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns toDT with one more row appended...
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Shared Function copyARowToMyDT(ByRef fromDT As DataTable, ByRef toDT As DataTable, ByVal rowIndexToCopy As Integer, ByVal srcRowIndex As Integer) As DataTable
        Dim dr As DataRow
        Try
            ' Fetching a row that does not exist yet throws, which sends control to the catch that
            ' appends a blank row; values are then copied by column name and names missing in toDT
            ' are skipped.
            dr = toDT.Rows(rowIndexToCopy)
            For Each col As DataColumn In fromDT.Columns
                Try
                    dr(col.ColumnName) = fromDT.Rows(srcRowIndex)(col.ColumnName)
                Catch ex As Exception
                    'this column should not be copied!
                End Try
            Next
            For index As Integer = 0 To toDT.Columns.Count - 1
                toDT.Rows(rowIndexToCopy)(index) = dr(index)
            Next
        Catch ex As Exception
            ' Appends a blank row and retries; this ends only when rowIndexToCopy is at most the
            ' current row count, which Combine guarantees by passing newRowIndex.
            toDT.Rows.Add(toDT.NewRow)
            toDT = copyARowToMyDT(fromDT, toDT, rowIndexToCopy, srcRowIndex)
        End Try
        Return toDT
    End Function
    ''' <summary>
    ''' Output layout: commonColIndex column of the first table first, then every other column of
    ''' each table in order, so each table's join column appears once under the first table's name.
    ''' </summary>
    Private Shared Function MakeSameColumnFormatAs(ByRef arrayOfDTs() As DataTable, ByVal commonColIndex As Integer) As DataTable
        Dim returnDT As New DataTable
        Dim dt As DataTable
        Dim i As Integer
        '
        ' the first column in the returnDT is same as the first column of first dt
        returnDT.Columns.Add(NewDTcolumn(arrayOfDTs(0), commonColIndex))

        For Each dt In arrayOfDTs
            For i = 0 To commonColIndex - 1
                returnDT.Columns.Add(NewDTcolumn(dt, i))
            Next
            For i = commonColIndex + 1 To dt.Columns.Count - 1
                returnDT.Columns.Add(NewDTcolumn(dt, i))
            Next
        Next
        Return returnDT
    End Function
End Class
