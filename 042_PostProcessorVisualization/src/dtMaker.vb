Imports System.IO.Path
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Exception
Imports Welvevik.VB.Comments
Imports [Global].StringUtilities
''' <summary>
''' Most instance methods catch their errors, show them in a message box and then return
''' Nothing. getColumnsAsArraylist and the shared methods let errors reach the caller instead.
''' </summary>
Public Class dtMaker

    Sub myInitializer()

    End Sub
    Public Sub New()
        myInitializer()
    End Sub

    '--------------------------------------------------------
    'Copies 1 datatable to another
    'the copy is made in the same column format as the original datatable
    'only the columns are copied, no rows
    '--------------------------------------------------------
    Public Function makeSameColumnFormatAs(ByVal fromDT As DataTable) As DataTable
        Dim toDT As New DataTable
        Try

            For k = 0 To fromDT.Columns.Count - 1 'adds columns with same name, datatype and expression as the columns in fromDT to toDT
                ' The copy keeps only name, data type and expression. Other column settings,
                ' such as default values, AllowDBNull and MaxLength, are not copied, and
                ' neither are the table's keys and constraints.
                toDT.Columns.Add(fromDT.Columns(k).ToString(), fromDT.Columns(k).DataType, fromDT.Columns(k).Expression)
            Next

            Return toDT

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, GetStringResource("dtMaker::makeSameColumnFormatAs(datatable)"))
        End Try
    End Function
    '--------------------------------------------------------
    'copies only specific columns(and not rows) from the fromDT
    'to the toDT
    '<parameters>
    '--fromColNames: array containing the names of the columns to be copied
    '--fromDT(parameter): datatable from which columns are to be copied
    '-- can only copy text/char types of data from fromDT to toDT
    '<return_value>
    '-- datatable with only those columns that should be copied.
    '--------------------------------------------------------
    Public Function makeSameColumnFormatAs(ByVal fromDT As DataTable, ByVal listOfColumnsToBeCopied As ArrayList) As DataTable
        Dim toDT As New DataTable

        Try

            Dim str As String
            For Each str In listOfColumnsToBeCopied
                ' Columns added by name only are String typed. A name given twice throws a
                ' duplicate-name error, which shows the message box and returns Nothing.
                toDT.Columns.Add(str)
            Next
            Return toDT
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "dtMaker::makeSameColumnFormatAs(datatable, arraylist)")
        End Try
    End Function

    '--------------------------------------------------------
    'Copy datatable with the same column format as the original datatable
    'Allows for copying rows from the fromDT to toDT
    '<parameters>
    '-- helps specify the columns to be copied from fromDT to toDT.
    '--"listOfColumnsThatShouldBeCopied": string in the format of "column1;colum2;colum3" where columnn1,2,3 the names of the columns
    '-- to be copied from fromDT
    '-- "delimiter": specifies the character that separated the list of columns. Different characters may delimit the list
    '-- "copyValues": true/false Value that determines whether to copy values also or not.
    '-- if it is false then the entire col format is copied but NO ROWS.If it is true then column format and its values are copied
    '-- from "fromDT" to "toDT"
    '<return_value>
    '--DataTable containing the wanted columns and/or their values
    '--------------------------------------------------------
    Public Function makeSameColumnFormatAs(ByVal fromDT As DataTable, ByVal listOfColumnsToBeCopied As String, _
                                            ByVal delimiter As String, ByVal copyValues As Boolean) As DataTable
        Dim toDT As New DataTable
        ' Split runs before the Try, so a Nothing list raises the error to the caller instead
        ' of reaching the message box. For example, "Depth;Temp" with ";" gives the columns
        ' Depth and Temp, in that order.
        Dim listOfColsInString() As String = listOfColumnsToBeCopied.Split(delimiter)
        Try


            Dim i As Integer
            For i = 0 To listOfColsInString.Length - 1 'creates all the columns in toDT
                ' Columns added by name only are String typed, whatever their type is in
                ' fromDT.
                toDT.Columns.Add(listOfColsInString(i).ToString())
            Next
            'if the user want to copy the values from fromDT to toDT instead of only their format then this code executes
            If copyValues = True Then
                Dim j As Integer
                'create 1 row worth of values
                Dim currentRow(toDT.Columns.Count - 1) As Object 'CREATE ONE ROW AT A TIME
                For j = 0 To fromDT.Rows.Count - 1
                    'fill in that one row with values from fromDT
                    For i = 0 To (toDT.Columns.Count - 1)
                        ' On j th row of fromDT insert the value of the Ith column.
                        currentRow.SetValue(fromDT.Rows(j)(fromDT.Columns.IndexOf(toDT.Columns(i).ToString())), i)
                    Next
                    toDT.Rows.Add(currentRow) 'add the new row to toDT which already has its columns added
                Next
            End If
            Return toDT
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "dtMaker::makeSameColumnFormatAs(datatable, string, string)")
        End Try
    End Function
    '--------------------------------------------
    'Creates an arraylist containing the column names of myDT
    '<parameters>
    '-- myDT : name of the datatable from which column names are to be read
    '<return_value>
    '-- the arraylist containing the column names of myDT
    '---------------------------------------------
    Public Function getColumnsAsArraylist(ByVal myDT As DataTable) As ArrayList
        Dim aCol As New DataColumn
        Dim al_colNames As New ArrayList
        For Each aCol In myDT.Columns
            al_colNames.Add(aCol.ToString())
        Next
        Return al_colNames

    End Function
    '-----------------------------------------------------------------------
    'Returns the column names of "myDT" as a string in the format column1;column2
    'where columnn1,2 are the names of the columns in myDT and ";" can be any other delimiter
    'this delimiter is provided by the programmer
    '-----------------------------------------------------------------------
    Public Function getColumnsAsString(ByVal myDT As DataTable, ByVal delimiter As String) As String
        Dim acol As New DataColumn
        Dim stringToReturn As String
        Try


            For Each acol In myDT.Columns
                stringToReturn = stringToReturn & acol.ToString & delimiter
            Next
            ' Every name is followed by the delimiter, so the last occurrence is the trailing
            ' one. Removing it turns "Depth;Temp;" into "Depth;Temp".
            stringToReturn = stringToReturn.Remove(stringToReturn.LastIndexOf(delimiter), delimiter.Length)
            Return stringToReturn

        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "dtMaker::getColumnsASString(datatable, delimiter)")
        End Try

    End Function

#Region "Combine Tables "

    <VBXC_Param("arrayOfDTs", "DataTables whose columns are to be combined into a new dt")> _
    <VBXmlComment("How to use this function: 1) give it a list of dataTables" & _
                  " (the ones whose columns will be combined into a new DT" & _
                  " 2) give it a list of unwanted columns like so:  " & _
                  "- each slot of the listOfUnwantedCols corresponds to the same position in arrayOfDTs" & _
                  "    so, listOfUnwantedcols(1) refers to the unWantedCols in arrayOfDTs(1) and so on" & _
                  "  - each slot should give the unwanted indices like so: 1,2,3,... where delim = cchar(,)")> _
    <VBXC_Param("listOfUnwantedColIndices", "Index of columns that should not participate in the combining proces")> _
    <VBXC_Param("delimiter", "The char used to separate columnIndices mentioned in param2")> _
    Public Shared Function CombineColumnsSkelleton(ByVal arrayOfDTs() As DataTable, ByVal listOfUnwantedColIndices As String(), ByVal delimiter As Char) As DataTable
        Dim m_dt As New DataTable
        Dim cSearchList As String() 'holds the unwanted column indices of the current table

        For dtIndex As Integer = 0 To arrayOfDTs.Length - 1
            ' Entries of listOfUnwantedColIndices line up by position with arrayOfDTs, so
            ' there must be at least as many entries as tables. Each entry must hold at least
            ' one number, because an empty string splits into one empty item that CInt cannot
            ' convert. For example, {"0,2", "1"} with "," leaves out columns 0 and 2 of the
            ' first table and column 1 of the second.
            cSearchList = listOfUnwantedColIndices(dtIndex).Split(delimiter)

            ' Indices are zero-based column positions. Kept columns are added table by table,
            ' and in column order within each table.
            For colIndex As Integer = 0 To arrayOfDTs(dtIndex).Columns.Count - 1
                If Not indexIsInListOfUnwanted(cSearchList, colIndex) Then _
                    m_dt.Columns.Add(arrayOfDTs(dtIndex).Columns(colIndex).ColumnName, arrayOfDTs(dtIndex).Columns(colIndex).DataType, arrayOfDTs(dtIndex).Columns(colIndex).Expression)
            Next
        Next
        Return m_dt
    End Function
    'helper method for the combine columns skelleton
    Private Shared Function indexIsInListOfUnwanted(ByVal listOfUnwantedIndex() As String, ByVal indexToSearchFor As Integer) As Boolean
        For index As Integer = 0 To listOfUnwantedIndex.Length - 1
            If indexToSearchFor = CInt(listOfUnwantedIndex(index)) Then Return True
        Next
        Return False
    End Function

    '--------------------------------------------
#Region "Join Tables"
    '--------------------------------------------

    <VBXmlComment("")> _
    <VBXC_Param("joinColsMustHaveSameName", "")> _
    <VBXC_Param("joinColName", "Name of the column on which a join should take place")> _
    <VBXC_Param("arrayOfDTs", "All the DataTables that should be joined")> _
    Public Shared Function JoinMyTables(ByVal arrayOfDTs() As DataTable, ByVal joinColName As String) As DataTable
        Dim m_dv As New DataView

    End Function
    <VBXC_Param("joinColsMustHaveSameName", "Should the name of joincolumns be the same?")> _
    <VBXC_Param("arrayOfDTs", "")> _
    <VBXC_Param("joinColIndices", "")> _
    <VBXmlComment("")> _
    Public Shared Function JoinMyTables(ByVal arrayOfDTs() As DataTable, ByVal joinColIndex As Integer, ByVal joinColMustHaveSameName As Boolean) As DataTable
        Dim m_dt As New DataTable
        Dim searchIndexList(0) As String
        searchIndexList(0) = joinColIndex.ToString()
        m_dt = CombineColumnsSkelleton(arrayOfDTs, searchIndexList, ",")


    End Function

    '--------------------------------------------
#End Region
#End Region
    '----------------------------------------
    'copies row information between 2 datatables
    'only row information is copied
    '<parameters>
    '-- fromDT: existing datatable from which rows are to be copied
    '-- toDT: name of the datatabel to which the rows should be copied
    '<return_value>
    '-- datatable information containing the copied rows
    '----------------------------------------


    Public Function copyRows(ByVal fromDT As DataTable) As DataTable
        Dim toDT As DataTable
        Dim i As Integer
        Dim j As Integer
        Dim rowToInsert() As Object

        toDT = New DataTable
        Try

            ' toDT has the same column order as fromDT, so values can be copied by position.
            toDT = makeSameColumnFormatAs(fromDT)
            'create 1 row worth of values
            ReDim rowToInsert(toDT.Columns.Count - 1)
            For i = 0 To (fromDT.Rows.Count) - 1
                'fill up the 1 row with values from fromDT
                For j = 0 To fromDT.Columns.Count - 1
                    rowToInsert.SetValue(fromDT.Rows(i).Item(j), j)
                Next
                'add the row to the toDT
                toDT.Rows.Add(rowToInsert)
            Next
            Return toDT
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "dtMaker::copyRows(datatable)")
        End Try
    End Function

    '------------------------------------------
    'Copies exactly 1 given row to 1 other datatable
    '<parameters>
    '-- fromDR: a datarow containing the values that should be copied to the destination datatable
    '-- toDT: the name of the destination datatable
    '<return_value>
    '-- the same datatable with the new row(s) added to it.
    '-- columns must be the same as those of the datatable from which the row was originally from
    '-- throws an exception if the number of columns from both datatables differ.
    '------------------------------------------
    Public Shared Function copyARowToMyDT(ByRef srcRow As DataRow, ByRef toDT As DataTable) As DataTable
        ' Only the column counts are checked. Values are placed by position, so the columns of
        ' toDT must be in the same order as those of the source row's table. A value that does
        ' not fit a column's type throws when the row is added.
        If Not (srcRow.ItemArray.Length = toDT.Columns.Count) Then Throw New Exception(GetStringResource("DifferentNumberOfColumns"))

        Dim i As Integer
        Dim rowToInserT(srcRow.ItemArray.Length - 1) As Object
        'fill 1 row worth of values
        For i = 0 To srcRow.ItemArray.Length - 1
            rowToInserT.SetValue(srcRow.Item(i), i)
        Next
        'insert the row to the destination datatable
        toDT.Rows.Add(rowToInserT)
        ' The table passed in is changed in place, and that same table is returned.
        Return toDT
    End Function

    '-----------------------------------------
    'selects one of the information from a datatable and  copies it to a toDT
    '<parameters>
    '-- fromDT: name of the datatable from which info is to be copied
    '-- colNameToWhichConditionApplies: name of the column whose value is responsible for the row being selected
    '-- valueThatColumnShouldSatisfy: the value that colNameToWhichConditionApplies has to satisfy for the row to be selected
    '--toDT: name of the datatable to which the selected information is to be copied
    '<return_value>
    '-- datatable containing the selected information
    '-- same column format as fromDT
    '-----------------------------------------
    Public Function selectRows(ByVal fromDT As DataTable, ByVal colNameToWhichConditionApplies As String, _
                                ByVal valueThatColumnShouldSatisfy As Object, ByVal caseSensitive As Boolean) As DataTable

        Dim toDT As New DataTable
        Dim rowToInsert() As Object
        Dim i As Integer, j As Integer
        Try

            toDT = makeSameColumnFormatAs(fromDT) 'copy the same column format of "fromDT" to "toDT"
            ' The buffer is refilled for each match, and Rows.Add copies its values into a new
            ' row. Values are placed by position, which works because the format copy keeps
            ' fromDT's column order.
            ReDim rowToInsert(toDT.Columns.Count - 1) 'create 1 row worth of values
            'if the value that a particular row should satisfy is indeed a text/char
            For i = 0 To (fromDT.Rows.Count - 1)

                ' DBNull cells in the condition column never match. If the value passes
                ' neither typeChecker test, no row is selected.
                If typeChecker.isText(valueThatColumnShouldSatisfy) AndAlso Not Convert.IsDBNull(fromDT.Rows(i).Item(colNameToWhichConditionApplies)) Then
                    If caseSensitive = True Then
                        If valueThatColumnShouldSatisfy.ToString() = fromDT.Rows(i).Item(colNameToWhichConditionApplies).ToString() Then
                            'fill the row with the entire table entries.
                            For j = 0 To (fromDT.Columns.Count - 1)
                                rowToInsert.SetValue(fromDT.Rows(i).Item(j), j)
                            Next
                            'add the row to the toDT
                            toDT.Rows.Add(rowToInsert)
                        End If
                    Else 'case is not sensitive
                        ' This branch also trims both sides, so " depth " matches "DEPTH".
                        If valueThatColumnShouldSatisfy.ToString().ToUpper().Trim() = fromDT.Rows(i).Item(colNameToWhichConditionApplies).ToString().ToUpper().Trim() Then
                            'fill the row with the entire table entries.
                            For j = 0 To (fromDT.Columns.Count - 1)
                                rowToInsert.SetValue(fromDT.Rows(i).Item(j), j)
                            Next
                            'add the row to the toDT
                            toDT.Rows.Add(rowToInsert)
                        End If
                    End If
                ElseIf typeChecker.isNumber(valueThatColumnShouldSatisfy) AndAlso Not Convert.IsDBNull(fromDT.Rows(i).Item(colNameToWhichConditionApplies)) Then
                    ' The cell is converted to the runtime type of the wanted value before
                    ' comparing. An Integer value of 4 therefore matches a Double cell of 3.7,
                    ' because the conversion rounds 3.7 to 4. A text cell that cannot be
                    ' parsed as that type throws, which shows the message box and returns
                    ' Nothing.
                    If Convert.ChangeType(valueThatColumnShouldSatisfy, valueThatColumnShouldSatisfy.GetType()) = Convert.ChangeType(fromDT.Rows(i).Item(colNameToWhichConditionApplies), valueThatColumnShouldSatisfy.GetType()) Then

                        For j = 0 To (fromDT.Columns.Count - 1)
                            rowToInsert.SetValue(fromDT.Rows(i).Item(j), j)
                        Next
                        'add the row to the toDT
                        toDT.Rows.Add(rowToInsert)
                    End If
                End If
            Next

            Return toDT
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "dtMaker::selectRows(datatable, string, string)")

        End Try
    End Function
    'select rows form the table if a col value satisfies any 1 of the multiple given values
    Public Function selectRows(ByVal fromDT As DataTable, ByVal colNameToWhichConditionApplies As String, _
                                ByVal listOfvaluesThatColumnShouldSatisfy As ArrayList) As DataTable

        Dim toDT As New DataTable
        Dim rowToInsert() As Object
        Dim i As Integer, j As Integer, aValueFromList As Object

        Try

            toDT = makeSameColumnFormatAs(fromDT) 'copy the same column format of "fromDT" to "toDT"
            ReDim rowToInsert(toDT.Columns.Count - 1) 'create 1 row worth of values

            ' The wanted values form the outer loop, so the result is grouped by value in list
            ' order rather than kept in source order. A row whose cell equals two listed
            ' values is added twice.
            For Each aValueFromList In listOfvaluesThatColumnShouldSatisfy
                For i = 0 To (fromDT.Rows.Count - 1)

                    If typeChecker.isText(aValueFromList) AndAlso Not Convert.IsDBNull(fromDT.Rows(i).Item(colNameToWhichConditionApplies)) Then

                        If aValueFromList.ToString() = fromDT.Rows(i).Item(colNameToWhichConditionApplies).ToString() Then
                            'fill the row with the entire table entries.
                            For j = 0 To (fromDT.Columns.Count - 1)
                                rowToInsert.SetValue(fromDT.Rows(i).Item(j), j)
                            Next
                            'add the row to the toDT
                            toDT.Rows.Add(rowToInsert)
                        End If

                    ElseIf typeChecker.isNumber(aValueFromList) AndAlso Not Convert.IsDBNull(fromDT.Rows(i).Item(colNameToWhichConditionApplies)) Then
                        If Convert.ChangeType(aValueFromList, aValueFromList.GetType()) = Convert.ChangeType(fromDT.Rows(i).Item(colNameToWhichConditionApplies), aValueFromList.GetType()) Then

                            For j = 0 To (fromDT.Columns.Count - 1)
                                rowToInsert.SetValue(fromDT.Rows(i).Item(j), j)
                            Next
                            'add the row to the toDT
                            toDT.Rows.Add(rowToInsert)
                        End If
                    End If
                Next
            Next

            Return toDT
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "dtMaker::selectRows(datatable, string, string)")

        End Try

    End Function
    '-----------------------------------------
    '-- this function selects rows from the "fromDT" to "toDT" and only copy the wanted columns
    'from "fromDT"
    '<parameters>
    '-- fromDT: The datatable from which rows are to be copied from.
    '-- toDT: The datatable to which the "fromDT's " rows(along with  the desired columns) are to be copied.
    '-- colNameToWhichConditionApplies: The column name that contains the value that the "whatever".
    '-- valueThatColumnShouldSatisfy: The value that decides whether a row is to be selected/copied or not.
    '-- listOfColumnsThatShouldBeCopied: specifies the list of columns that should be selected from the "fromDT", besides the column
    '-- to which the selection condition applies to.
    '<return_value>
    '-- Copied datatable from fromDT consiting of strictly the wanted columns and their according values.
    '-- (colToWhichSelectionConditionApplies, listOfColumnsThatShouldBeCOpied) form a key.
    '-----------------------------------------
    Public Function selectRows(ByVal fromDT As DataTable, ByVal colNameToWhichConditionApplies As String, _
                                ByVal valueThatColumnShouldSatisfy As String, _
                                ByVal listOfColumnsToBeCopied As ArrayList) As DataTable
        Dim col As String
        Dim toDT As New DataTable
        Dim rowToInsert As DataRow
        Dim i As Integer
        Try

            'copy the same column format of "fromDT" to "toDT"
            toDT = makeSameColumnFormatAs(fromDT, listOfColumnsToBeCopied)
            ' The condition column is read from fromDT, so it need not be among the copied
            ' columns. The copied columns are String typed. DBNull cells give empty text, so
            ' an empty value selects rows whose condition cell is DBNull.
            For i = 0 To (fromDT.Rows.Count - 1)
                ' again if it really satisfies the value ten entries of the wanting column
                If valueThatColumnShouldSatisfy = fromDT.Rows(i).Item(colNameToWhichConditionApplies).ToString() Then
                    rowToInsert = toDT.NewRow()
                    'copy the wanted columns
                    For Each col In listOfColumnsToBeCopied
                        rowToInsert.Item(col) = fromDT.Rows(i).Item(col)
                    Next
                    'add the row to the toDT
                    toDT.Rows.Add(rowToInsert)
                End If
            Next
            Return toDT
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "dtMaker::selectRows(datatable, string, string)")
        End Try
    End Function

    '-----------------------------------------
    'selects one of the information from a datatable and  copies it to a toDT along with wanted columns.
    'Additional argument "includeConditionColInColToCopy" specifies whether the col where the condition applies
    'should be inclued in the copying of rows.
    'if makes a call to a another selectRows function for doing its work
    '<parameters>
    '-- fromDT: name of the datatable from which info is to be copied
    '-- colNameToWhichConditionApplies: name of the column whose value is responsible for the row being selected
    '-- valueThatColumnShouldSatisfy: the value that colNameToWhichConditionApplies has to satisfy for the row to be selected
    '-- listOfColumnsToBeCopied: string in the format of "column1;colum2;colum3" where columnn1,2,3 the names of the columns
    '-- to be copied from fromDT
    '-- delimiter: delimiter used to separate the above listOfColumns. Can be any symbol though not essential.
    '-- includeConditionColInCOlToCopy: if this is true then the colNameToColToWhichCondApplies is added to the list of
    '-- columns that should be copied.
    '<return_value>
    '-- datatable information containing the selected/copied rows
    '--caseSensitive used by the other function
    '-- the listOfColumnsToBeCopied colToWhichCondition AppliesS.
    '-----------------------------------------
    Public Function selectRows(ByVal fromDT As DataTable, ByVal colNameToWhichConditionApplies As String, _
                                ByVal valueThatColumnShouldSatisfy As Object, _
                                ByVal listOfColumnsToBeCopied As String, ByVal delimiter As String, _
                                ByVal includeConditionColInColToCopy As Boolean, ByVal caseSensitive As Boolean) As DataTable
        Dim toDt As New DataTable
        Dim colToAdd As New DataColumn
        Try


            If includeConditionColInColToCopy = True Then
                'overloaded makeSameColumnFormatAs which also copies the condition col along with the ListOfCoulmns to be  copied 
                'then copy the values from listOfColumns TO toDt ONLY WHERE the condition applies.
                toDt = makeSameColumnFormatAs(fromDT, listOfColumnsToBeCopied.Trim(delimiter.ToCharArray()) & delimiter & colNameToWhichConditionApplies, delimiter, False)
                Dim row As DataRow
                Dim i As Integer
                For i = 0 To (fromDT.Rows.Count - 1)
                    ' This condition will not execute if no existing value of fromdt is equal to the valueThatColshould satisfy
                    If valueThatColumnShouldSatisfy.ToString() = fromDT.Rows(i).Item(colNameToWhichConditionApplies).ToString() Then
                        row = toDt.NewRow
                        'for each column fill the rowToInsert with values from the fromDt
                        For Each colToAdd In toDt.Columns
                            row.Item(colToAdd.ToString) = fromDT.Rows(i).Item(colToAdd.ToString)
                        Next
                        toDt.Rows.Add(row)
                    End If
                Next
                Return toDt
            Else
                'return a datatable with ONLY only those columns that should be copied and values of those columns
                toDt = selectRows(fromDT, colNameToWhichConditionApplies, valueThatColumnShouldSatisfy, caseSensitive) 'the copying of rows occurs here.
                ' caseSensitive takes effect only on this path.
                Return makeSameColumnFormatAs(toDt, listOfColumnsToBeCopied, delimiter, True)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, vbCritical, "dtMaker::selectRows(datatable, string, string)")

        End Try
    End Function

    Public Function selectRows(ByVal fromDT As DataTable, ByVal colNameToWhichConditionApplies As String, _
                                                    ByVal listofValuesThatColumnShouldSatisfy As ArrayList, _
                                                    ByVal listOfColumnsToBeCopied As ArrayList) As DataTable
        Dim toDT As New DataTable
        Dim colToAdd As New DataColumn
        Dim addRowToDt As Boolean
        Dim i As Integer
        Dim k As Integer
        Dim rowToInsert As DataRow
        Try

            'overloaded makeSameColumnFormatAs which also copies the condition col along with the ListOfCoulmns to be  copied 
            toDT = makeSameColumnFormatAs(fromDT, listOfColumnsToBeCopied)

            For i = 0 To (fromDT.Rows.Count - 1)
                addRowToDt = True
                ' This condition will not execute if no existing value of fromdt is equal to the valueThatColshould satisfy
                k = 0
                ' The loop stops at the first listed value that matches, so each source row is
                ' added at most once and the result keeps the source row order. The overload
                ' that takes only a value list behaves differently.
                While addRowToDt AndAlso k < listofValuesThatColumnShouldSatisfy.Count
                    If listofValuesThatColumnShouldSatisfy(k).ToString() = fromDT.Rows(i).Item(colNameToWhichConditionApplies).ToString() Then
                        rowToInsert = toDT.NewRow
                        'for each column fill the rowToInsert with values from the fromDt
                        For Each colToAdd In toDT.Columns
                            rowToInsert.Item(colToAdd.ToString) = fromDT.Rows(i).Item(colToAdd.ToString)
                        Next
                        'put the row in the todt
                        toDT.Rows.Add(rowToInsert)
                        addRowToDt = False
                    End If
                    k = k + 1
                End While
            Next
            Return toDT
        Catch ex As Exception

            MsgBox(ex.Message, vbCritical, "dtMaker::selectRows(datatable, string, string)")

        End Try
    End Function

    'copy only the columns of the table that are copied without ANY condition
    Public Function selectRows(ByVal fromDT As DataTable, ByVal listOfColumnsToBeCopied As ArrayList) As DataTable
        Dim toDT As New DataTable
        Dim colToAdd As New DataColumn
        Dim rowToInsert As DataRow
        Dim i As Integer

        Try

            ' Only the listed columns are kept, as String columns, for every row in source
            ' order. A listed name missing from fromDT throws when the first row is read,
            ' which shows the message box.
            toDT = makeSameColumnFormatAs(fromDT, listOfColumnsToBeCopied)

            For i = 0 To (fromDT.Rows.Count - 1)
                rowToInsert = toDT.NewRow
                'for each column fill the rowToInsert with values from the fromDt
                For Each colToAdd In toDT.Columns
                    rowToInsert.Item(colToAdd.ToString) = fromDT.Rows(i).Item(colToAdd.ToString)
                Next
                'put the row in the todt
                toDT.Rows.Add(rowToInsert)
            Next
            Return toDT
        Catch ex As Exception

            MsgBox(ex.Message, vbCritical, "dtMaker::selectRows(datatable, string, string)")

        End Try

    End Function
    'overload the function above to take an array instead of an arraylist
    Public Function selectRows(ByVal fromDT As DataTable, ByVal stringOfColumnsToBeCopied() As String) As DataTable
        Dim toDT As New DataTable
        Dim colToAdd As New DataColumn
        Dim rowToInsert As DataRow
        Dim i As Integer
        Dim str As String

        Try
            'ADD ELEMENTS TO THE ARRAYLIST
            Dim columnAsArrayList As New ArrayList
            ' The names are copied into an ArrayList so the ArrayList overload of
            ' makeSameColumnFormatAs can build the columns.
            For Each str In stringOfColumnsToBeCopied
                columnAsArrayList.Add(str)
            Next

            toDT = makeSameColumnFormatAs(fromDT, columnAsArrayList)

            For i = 0 To (fromDT.Rows.Count - 1)
                rowToInsert = toDT.NewRow
                'for each column fill the rowToInsert with values from the fromDt
                For Each colToAdd In toDT.Columns
                    rowToInsert.Item(colToAdd.ToString) = fromDT.Rows(i).Item(colToAdd.ToString)
                Next
                'put the row in the todt
                toDT.Rows.Add(rowToInsert)
            Next
            Return toDT
        Catch ex As Exception

            MsgBox(ex.Message, vbCritical, "dtMaker::selectRows(datatable, string, string)")

        End Try

    End Function

    'overload the function above to take a single column name
    Public Function selectRows(ByVal fromDT As DataTable, ByVal colNameToBeCopied As String) As DataTable
        Dim toDT As New DataTable
        Dim colToAdd As New DataColumn
        Dim rowToInsert As DataRow
        Dim i As Integer


        Try
            'ADD ELEMENTS TO THE ARRAYLIST
            Dim columnAsArrayList As New ArrayList
            ' This is the single-column case of the same projection: every row is kept,
            ' holding only this column as String.
            columnAsArrayList.Add(colNameToBeCopied)


            toDT = makeSameColumnFormatAs(fromDT, columnAsArrayList)

            For i = 0 To (fromDT.Rows.Count - 1)
                rowToInsert = toDT.NewRow
                'for each column fill the rowToInsert with values from the fromDt
                For Each colToAdd In toDT.Columns
                    rowToInsert.Item(colToAdd.ToString) = fromDT.Rows(i).Item(colToAdd.ToString)
                Next
                'put the row in the todt
                toDT.Rows.Add(rowToInsert)
            Next
            Return toDT
        Catch ex As Exception

            MsgBox(ex.Message, vbCritical, "dtMaker::selectRows(datatable, string, string)")

        End Try

    End Function


    'BELOW ARE METHODS THAT A USER SHOULD MOST PROBABLY NOT BE ALLOWED TO USE


    '----------------------------------------------------------------
    'this method is used to make all the column names in the source DT  POSTFIXED with the name provided.
    'THE DATA IS THEN READ FROM THE SOURCE TABLE INTO THE DEST TABLE
    'this DT Has the following argument
    ' 1) a dt whose col names are to be modified
    ' 2) the string that will contain the postFix
    '<returns>
    ' 1) a datatable with the modified column names.
    '----------------------------------------------------------------

    Public Shared Function PostFixMyColNames(ByVal myTable As DataTable, ByVal postFix As String) As DataTable
        Dim tempTable As New DataTable
        Try
            For Each c As DataColumn In myTable.Columns
                ' For example, the column "Temp" with the postfix "_2" becomes "Temp_2",
                ' keeping its data type and expression.
                tempTable.Columns.Add(New DataColumn(c.ColumnName + postFix, c.DataType, c.Expression))
            Next
        Catch ex As Exception
            Throw New Exception(GetStringResource("ColRenameError") & vbNewLine & " " & ex.Message, ex.InnerException)
        End Try

        Dim i, j As Integer
        Try
            Dim tempRowToCopy(myTable.Columns.Count - 1) As Object

            ' Values are copied by position, which works because the new columns were added in
            ' the same order. Rows.Add copies the buffer, so it is reused for every row.
            For i = 0 To myTable.Rows.Count - 1
                For j = 0 To myTable.Columns.Count - 1
                    tempRowToCopy(j) = myTable.Rows(i).Item(j)
                Next
                tempTable.Rows.Add(tempRowToCopy)
            Next
        Catch ex As Exception
            Throw New Exception(GetStringResource("ColRenameError") & vbNewLine & " " & ex.Message, ex.InnerException)
        End Try


        Return tempTable
    End Function

    Public Shared Function Copy(ByVal dvSource As DataView) As DataTable
        Dim dtSource As DataTable = dvSource.Table 'get the table view
        'The copied table:
        Dim dtCopy As New DataTable
        'Copy the column scheme & mapping:
        Dim i As Integer
        For i = 0 To dtSource.Columns.Count - 1
            ' Unlike makeSameColumnFormatAs, this copy also keeps ColumnMapping.
            Dim col As New DataColumn(dtSource.Columns(i).ColumnName, _
                      dtSource.Columns(i).DataType, _
                      dtSource.Columns(i).Expression, _
                      dtSource.Columns(i).ColumnMapping)
            dtCopy.Columns.Add(col)
        Next
        'Copy the DataRows:
        For i = 0 To dvSource.Count - 1
            Dim row As DataRow = dtCopy.NewRow
            For j As Integer = 0 To dtSource.Columns.Count - 1
                ' Rows are read through the view, so the copy takes the view's sort order.
                ' Sort depends on this.
                row(j) = dvSource.Item(i)(j)
            Next
            dtCopy.Rows.Add(row)
        Next
        Return dtCopy
    End Function

    '------------------------------------------
    'SORTS a datatable in order of a given column
    Public Shared Function Sort(ByVal dt As DataTable, ByVal colName As String) As DataTable
        ' Setting the sort on DefaultView changes the view of the table passed in, and that
        ' setting stays after the call. colName uses DataView sort syntax, for example "Depth
        ' DESC" or "A, B DESC". The table passed in keeps its own row order; the sorted rows
        ' come back in a new table.
        dt.DefaultView.Sort = colName
        dt = Copy(dt.DefaultView)
        Return dt
    End Function


End Class
