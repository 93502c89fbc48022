''' <summary>
''' Table helpers for copying a table's column layout with a preview of its first rows, and for
''' deciding whether every column is numeric and so can be graphed. The connection overload of
''' Graphable gets its table through QueryCache and then applies the same type check.
''' </summary>
Module UtilityViewCode



    Friend Function CloneTableSchema(ByRef dt As DataTable) As DataTable
        Dim newTable As New DataTable

        Dim i As Integer = 0
        For i = 0 To (dt.Columns.Count - 1)
            Dim col As DataColumn = dt.Columns(i)
            ' Only each column's name and data type are copied. Constraints, keys and other column
            ' settings are not.
            newTable.Columns.Add(New DataColumn(col.ColumnName, col.DataType))
        Next


        'add value only for the first 20 rows...
        Dim count As Integer = dt.Rows.Count

        If count = 0 Then 'in case there are no Rows
            Return newTable
        End If
        Dim y As Integer = 0
        ' Copies at most 20 rows. For a 5-row table, the check below exits when y reaches 5.
        For y = 0 To 19
            If y >= count Then Exit For
            Dim row As DataRow = dt.Rows(y)
            Dim newRow As DataRow = newTable.NewRow
            Dim values As Object() = row.ItemArray
            For i = 0 To values.Length - 1
                newRow(i) = values(i)
            Next

            newTable.Rows.Add(newRow)

        Next

        Return newTable
    End Function

    Friend Function Graphable(ByRef cn As Microsoft.Data.Odbc.OdbcConnection, ByVal sqlString As String) As Boolean
        Dim dt As DataTable = QueryCache.GetInstance()(cn, sqlString)
        Return Graphable(dt)
    End Function

    Friend Function Graphable(ByRef dt As DataTable) As Boolean


        For Each col As Data.DataColumn In dt.Columns

            ' Matches on the full type name, so any non-numeric column, such as a string or date,
            ' makes the whole table non-graphable. A table with no columns counts as graphable.
            Select Case col.DataType.ToString
                Case "System.Int64"
                    'do nothing
                Case "System.Int32"
                    'do nothing
                Case "System.Int16"
                    'do nothing
                Case "System.Byte"
                    'do nothing
                Case "System.Decimal"
                    'do nothing
                Case "System.Double"
                    'do nothing
                Case "System.Single"
                    'do nothing
                Case Else
                    Return False
            End Select
        Next

        Return True
    End Function

End Module
