' Builds the pieces of an SQL statement (select, from, where, having, group by and order by) into
' an SqlObject from rule rows held in DataTables. There are two routes: a list of QueryObjects, or
' a single rule table combined with one arithmetic sign under one alias. In the list route,
' validation runs first, and then each object's rules become aliased select expressions, with
' summed groups in parentheses placed before plain selections. Every other clause is delegated to
' SQLGenerator and taken from one rule table; in the list route that is the first object's table.
' The list route depends on a flag left by validation, and build errors are shown in a message box
' and give Nothing instead of propagating.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Windows.Forms
Imports System.Text.RegularExpressions
Imports System.Collections
Imports [Global].Interfaces
Imports [Global].StringUtilities

<Welvevik.VB.Comments.VBXmlComment("it is crucial to understand, this class works with a datatable that contains rules for creating a sql-string; The datatable should AT LEAST have the following fields with these specified names: qryID, qryName, sqlSelect, sqlFrom, sqlWhere, sqlGroupBy, sqlHaving, sqlOrderBy, unit (in no particular order) and a row called xAxisTitleAlso the values stored under each of the above fields should not contain the key words such as 'Select', 'From' or such...This tool, puts the values stored under each field and creates one single SQL-Clause combining the values based on the category to which they belong. in SQL-Select for example values (rows of the datatable) are combined by a comma while in SQL-Where clause Fields are combined by a logical 'AND'; It is also crucial to note that, every row of the rulesTable will be used in generating the SQL-Statement, so it is important to filter-out any unnecessary rules that should not be part of an SQL-Query")> Public Class SQLCreater
    ''' <summary>
    ''' Holds the result of the last ValidateListOfQueryObjects call on this instance, and
    ''' createSQL(ArrayList) checks it before building. It persists between calls, so it reflects
    ''' whichever list was validated most recently.
    ''' </summary>
    Private _listOfQueryObjectsValidated As Boolean

    Public Sub New()

    End Sub

    <Welvevik.VB.Comments.VBXC_Param("listOfQueryObjects", "Query Objects for which an SQL string should be created; Make sure the definition of QueryObjects and their properties is understood and that they are initializedqryName, qryID, sqlSelect, sqlFrom, sqlWhere, sqlGroupBy, sqlHaving, sqlOrderBy")> _
<Welvevik.VB.Comments.VBXmlComment("This is the only entrance point to this tool; Provide it with a ListQueryObject, containg the rules for creating a SQL-String and it will generate/return a SQL-String representing all the QueryObjects in the list")> _
Public Function createSQLString(ByRef listOfQueryObjects As ArrayList) As SqlObject
        ' A null or empty list returns Nothing without validating or raising anything. A failed
        ' validation throws the InvalidListOfQueries text here, outside createSQL's handler, so
        ' that exception does reach the caller.
        If Not (listOfQueryObjects Is Nothing) AndAlso listOfQueryObjects.Count > 0 Then
            If ValidateListOfQueryObjects(listOfQueryObjects) Then
                ' This is the path that sets the validation flag immediately before createSQL,
                ' which refuses to build unless the flag is set.
                Return createSQL(listOfQueryObjects)
            Else : Throw New Exception(GetStringResource("InvalidListOfQueries"))
            End If
        End If
        Return Nothing
    End Function

    Public Function createSQLString(ByVal dtSQLRules As System.Data.DataTable, ByVal qryType As QueryOperationTypes, ByVal qryName As String) As SqlObject
        ' This overload never consults the validation flag. It builds from one table with one
        ' operation type and one alias.
        Return createSQL(dtSQLRules, qryType, qryName)
    End Function


    <Welvevik.VB.Comments.VBXmlComment("Check to see if the ruletable for Query Objects is the same and that all the queries have the same unit")> _
Private Function ValidateListOfQueryObjects(ByRef listOfQueryObjects As ArrayList) As Boolean
        ' Reads row 0 of the first object's rule table, so that table needs at least one row and a
        ' "unit" column.
        Dim unit As String = CType(listOfQueryObjects.Item(0), QueryObject).GetQryRuleTable.Rows(0).Item("unit").ToString
        Dim queryObject As QueryObject
        Dim qryRuleTableName As String = CType(listOfQueryObjects.Item(0), QueryObject).GetQryRuleTable.TableName
        Dim deletable As New ArrayList
        If (listOfQueryObjects Is Nothing) OrElse listOfQueryObjects.Count <= 0 Then
            _listOfQueryObjectsValidated = False
            Return _listOfQueryObjectsValidated
        End If
        ' Each object's rule-table name and GetQryUnit are compared with those of the first
        ' object, ignoring case and surrounding whitespace.
        For Each queryObject In listOfQueryObjects
            If (queryObject.GetQryRuleTable.TableName.ToUpper.Trim <> qryRuleTableName.ToString.ToUpper.Trim) _
            OrElse (queryObject.GetQryUnit.ToString.ToUpper.Trim <> unit.ToString.ToUpper.Trim) Then _
            _listOfQueryObjectsValidated = False
        Next
        For Each queryObject In deletable
            listOfQueryObjects.Remove(queryObject)
        Next
        _listOfQueryObjectsValidated = True
        Return _listOfQueryObjectsValidated
    End Function

    Private Function getXAxisVar(ByVal sqlHash As Hashtable, ByVal rulesTableName As String) As DataTable
        Dim varName As String = "xAxisTitle"
        Dim rulesDBC As New dbConnector(modGUIRelatedHashTables.visualrulesdbpath)
        Dim qryIDAsAnArray As New ArrayList
        Dim xAxisdt As New DataTable
        qryIDAsAnArray.Add(sqlHash("xAxisTitle"))
        xAxisdt = rulesDBC.connectToDB(qryIDAsAnArray, rulesTableName, "qryID")
        Return xAxisdt
    End Function

    ''' <summary>
    ''' Removes the last occurrence of trimableItem wherever it falls, then trims. For example, "X +
    ''' Y + " with "+" finds the index 6 and yields "X + Y". Null or blank input gives "". Non-blank
    ''' input must contain trimableItem, because LastIndexOf returns -1 otherwise and Remove then
    ''' throws.
    ''' </summary>
    <Welvevik.VB.Comments.VBXmlComment("given a string = 'X + Y + ' and a trimableItem = , this function will return the string = 'X + Y'")> _
    Private Function TrimEndingStuff(ByVal str As String, ByVal trimableItem As String) As String
        If Not (str Is Nothing) AndAlso str.Trim <> "" Then
            str = str.Remove(str.LastIndexOf(trimableItem), trimableItem.Length).Trim
        Else
            str = ""
        End If
        Return str
    End Function

    ''' <summary>
    ''' Selection maps to "," with no space. Any operation type not listed yields Nothing. Only the
    ''' single-table CreateSQLSelectSubClause uses this mapping.
    ''' </summary>
    Private Function GetOperationSign(ByVal opType As QueryOperationTypes) As String
        Select Case opType
            Case QueryOperationTypes.Addition
                Return "+"
            Case QueryOperationTypes.Subtraction
                Return "-"
            Case QueryOperationTypes.Multiplication
                Return "*"
            Case QueryOperationTypes.Division
                Return "/"
            Case QueryOperationTypes.Selection
                Return ","
        End Select
        Return Nothing
    End Function

    <Welvevik.VB.Comments.VBXC_Param("operationSign", "The sign by which rows of dtRules should be separated "), _
    Welvevik.VB.Comments.VBXC_Param("dtSelectRules", "The rules that should be combined to generate a single SQLSelect-Clause"), _
    Welvevik.VB.Comments.VBXmlComment("Combines all the rows under Select field of the passed-in sqlRuleTable using operationSign (param2)"), _
    Welvevik.VB.Comments.VBXC_Param("queryName", "The name to be used as an Alias for this selectSubClause string")> _
    Private Function CombineSelectClauseStrings(ByVal dtSelectRules As DataTable, ByVal queryName As String, ByVal operationSign As String) As String
        Dim s As String = ""
        Dim i As Integer
        For i = 0 To dtSelectRules.Rows.Count - 1
            ' A DBNull value turns into "" through ToString, so null rules also fall to the else
            ' branch. A blank row is reported by its qryName and left out rather than stopping the
            ' loop.
            If Not (dtSelectRules.Rows(i).Item("sqlSelect") Is Nothing) AndAlso dtSelectRules.Rows(i).Item("sqlSelect").ToString.Trim <> "" Then
                s = s & dtSelectRules.Rows(i).Item("sqlSelect").ToString.Trim & " " & operationSign & " "
            Else
                MsgBox(String.Format(GetStringResource("SQLCreatorCannotFindRule"), dtSelectRules.Rows(i).Item("qryName").ToString))
            End If
        Next
        s = TrimEndingStuff(s, operationSign)
        ' If every row was blank, s is "" after trimming and is returned without an alias.
        If Not (s Is Nothing) AndAlso s.Trim <> "" Then
            s = "(" & s & ") AS [" & queryName & "]"
        End If
        Return s.Trim
    End Function

    <Welvevik.VB.Comments.VBXmlComment("Given a bunch of queryObjects of the form: qryIDs = 1,2,3,..., qryName=tot1; qryIDs=4,5,6..., qryName=tot2 This function will generate a string = ruleTable.sqlSelect(ruleID=1) + ruleTable.sqlSelect(ruleID=2) + ruleTable.sqlSelect(ruleID=3) AS [tot1], ruleTable.sqlSelect(ruleID=4) + ruleTable.sqlSelect(ruleID=5) + ruleTable.sqlSelect(ruleID=6) AS [tot2]")> _
    Private Function SumSelectClauseRules(ByRef listOfQueryObjectsToBeSummed As ArrayList) As String
        Dim queryObject As QueryObject
        Dim s As String = ""
        Dim dtm As New dtMaker
        Dim tempDT As DataTable
        For Each queryObject In listOfQueryObjectsToBeSummed
            ' Rows are picked by dtMaker.selectRows on qryID using the object's ID collection.
            ' They are joined with the object's own operation sign, which is not necessarily "+".
            tempDT = dtm.selectRows(queryObject.GetQryRuleTable, "qryID", queryObject.GetQryIDs)
            s = s & CombineSelectClauseStrings(tempDT, queryObject.GetQryName, queryObject.GetQryOperationSign) & ", "
        Next
        s = TrimEndingStuff(s, ", ")
        Return s
    End Function

    <Welvevik.VB.Comments.VBXmlComment("Given a bunch of queryObjects of the form: qryIDs = 1, qryName=Name1; qryIDs=4..., qryName=Name2 This function will generate a string = ruleTable.sqlSelect(ruleID=1) AS [Name1], ruleTable.sqlSelect(ruleID=4) AS [Name2]")> _
    Private Function SelectClauseRules(ByRef listOfQueryObjectsToBeSelected As ArrayList) As String
        Dim queryObject As QueryObject
        Dim s As String = ""
        Dim dtm As New dtMaker
        Dim unselectable As New ArrayList
        Dim tempDT As DataTable

        For Each queryObject In listOfQueryObjectsToBeSelected
            Dim dtMaker As New dtMaker
            ' Looks up the rule matching GetQryID and uses only the first returned row. A
            ' non-Nothing table with no rows makes Rows(0) throw, and createSQL catches that.
            tempDT = dtMaker.selectRows(queryObject.GetQryRuleTable, "qryID", CInt(queryObject.GetQryID), False)
            If Not (tempDT Is Nothing) AndAlso tempDT.Rows(0).Item("sqlSelect").ToString.Trim <> "" Then
                s = s & tempDT.Rows(0).Item("sqlSelect").ToString.Trim & " AS [" & queryObject.GetQryName & "], "
            Else
                ' Failed objects are collected and removed only after the loop, because changing
                ' an ArrayList during For Each breaks the enumerator. The list here is the
                ' filtered copy made by GetOperationTypeSpecifiedQueryObjects, so the caller's
                ' original list keeps these objects.
                unselectable.Add(queryObject)
                MsgBox(String.Format(GetStringResource("SQLCreatorCannotFindRule"), queryObject.GetQryName))
            End If
        Next
        For Each queryObject In unselectable
            listOfQueryObjectsToBeSelected.Remove(queryObject)
        Next
        ' Trimming by "," removes the comma of the last ", " and Trim drops the leftover space.
        ' For example, "A AS [n1], B AS [n2], " becomes "A AS [n1], B AS [n2]".
        s = TrimEndingStuff(s, ",").Trim
        Return s
    End Function

    <Welvevik.VB.Comments.VBXmlComment("Uses the list of QueryObjects, to see what kind of Select Clause to create (if select-claues values from dtRules should be added, subtracted, counted, or simply, selected... Then it generates a Select sub-clause by combining all the rows of the rulesDataTable (one of the properties of the QueryObjects) under the 'sqlSelect' field")> _
    Private Function CreateSQLSelectSubClause(ByRef listOfQueryObjects As ArrayList) As String
        ' Only Addition and Selection objects reach the select clause. Objects of any other
        ' operation type are matched by neither filter and add nothing.
        Dim addQueries As ArrayList = GetOperationTypeSpecifiedQueryObjects(listOfQueryObjects, QueryOperationTypes.Addition)

        Dim selectQueries As ArrayList = GetOperationTypeSpecifiedQueryObjects(listOfQueryObjects, QueryOperationTypes.Selection)

        Dim sqlFromSumRules As String = SumSelectClauseRules(addQueries)
        Dim sqlFromSelectRules As String = SelectClauseRules(selectQueries)

        ' Summed groups come first. For example, "(A + B) AS [tot1]" and "C AS [n]" give "(A + B)
        ' AS [tot1], C AS [n]". When both parts are empty the result is "", which makes createSQL
        ' return Nothing.
        If Not (sqlFromSumRules Is Nothing) AndAlso sqlFromSumRules.Trim <> "" Then
            If Not (sqlFromSelectRules Is Nothing) AndAlso sqlFromSelectRules.Trim <> "" Then
                sqlFromSumRules = sqlFromSumRules & ", " & sqlFromSelectRules
            Else 'if sqlFromSelectRules is nothing then do nothing; SqlFromSumRules is ready to be returned
            End If
        ElseIf Not (sqlFromSelectRules Is Nothing) AndAlso sqlFromSelectRules.Trim <> "" Then
            sqlFromSumRules = sqlFromSelectRules
        Else
            Return ""
        End If
        Return sqlFromSumRules.Trim
    End Function

    <Welvevik.VB.Comments.VBXmlComment("Uses the list of QueryObjects, to see what kind of Select Clause to create (if select-claues values from dtRules should be added, subtracted, counted, or simply, selected... Then it generates a Select sub-clause by combining all the rows of the rulesDataTable (one of the properties of the QueryObjects) under the 'sqlSelect' field")> _
    Private Function CreateSQLSelectSubClause(ByVal dtSQLRules As System.Data.DataTable, ByVal queryType As QueryOperationTypes, ByVal qryName As String) As String
        Dim sqlSelect As String = ""
        Dim operationSign As String = GetOperationSign(queryType)
        Dim i As Integer
        ' Every row is included, with no spaces around the sign and no parentheses. For example,
        ' "A" and "B" with Addition build "A+B+", then "A+B", then "A+B AS [x]". Unlike the list
        ' route, blank rows are neither skipped nor reported.
        For i = 0 To (dtSQLRules.Rows.Count - 1)
            sqlSelect = sqlSelect & dtSQLRules.Rows(i).Item("sqlSelect").ToString & operationSign
        Next
        If Not (sqlSelect Is Nothing) AndAlso sqlSelect.Trim <> "" Then
            sqlSelect = TrimEndingStuff(sqlSelect, operationSign)
            Return sqlSelect.Trim & " AS [" & qryName & "]"
        Else : Return ""
        End If
    End Function

    Private Function getSQLClause(ByVal clauseString As String, ByVal dt As DataTable) As String
        Dim returnString As String = ""
        ' A new SQLGenerator is created on visualrulesdbpath for every clause requested.
        Dim SqlGenerationDBC As SQLGenerator = New SQLGenerator(modGUIRelatedHashTables.visualrulesdbpath)
        ' The header must match one of these strings exactly, including case and spacing. Any
        ' other header returns "".
        Select Case clauseString 'these are the standard SQL Select replacements
            Case "From"
                returnString = SqlGenerationDBC.createSQLFrom(dt)
            Case "Where"
                returnString = SqlGenerationDBC.createSQLWhere(dt)
            Case "Having"
                returnString = SqlGenerationDBC.createSQLHaving(dt)
            Case "Group By"
                returnString = SqlGenerationDBC.createSQLGroupBy(dt)
            Case "Order By"
                returnString = SqlGenerationDBC.createSQLOrderBy(dt)
        End Select
        Return returnString
    End Function

    Private Function CreateSQLSubClause(ByVal clauseHeader As String, ByVal ruleDT As DataTable, Optional ByVal delim As String = "") As String
        Dim tempString As String = getSQLClause(clauseHeader, ruleDT)
        Dim s As String = ""
        Dim SqlGenerationDBC As SQLGenerator = New SQLGenerator(modGUIRelatedHashTables.visualrulesdbpath)
        ' The From clause comes back exactly as the generator built it, so no delimiter handling
        ' applies to it.
        If clauseHeader = "From" Then Return tempString 'when generating from clause, the order does not matter if columns are not repeated which is being taken care of in getSQLClause; Please do GROUP BY dtable.From when to select only distinct values for the from clause
        ' An empty generated clause leaves s as "", and the method returns "". Otherwise the text
        ' passes through SQLGenerator's notAlreadyInString and ifNotInStrAttachIt helpers with
        ' delim, and removeLastDelim strips the trailing delimiter before the final Trim.
        If Not tempString = "" Then
            If SqlGenerationDBC.notAlreadyInString(s, tempString) Or SqlGenerationDBC.notAlreadyInString(tempString, s) Then
                s = s & tempString & delim
            End If
            s = s & SqlGenerationDBC.ifNotInStrAttachIt(s.Remove(s.LastIndexOf(delim), 1), tempString, delim)
        End If
        If Not s = "" Then
            s = SqlGenerationDBC.removeLastDelim(s, delim).Trim
        End If
        Return s
    End Function

    Private Function GetAllRowsForMyField(ByVal myFieldName As String, ByVal table As DataTable) As ArrayList
        Dim Query_ObjectsOnAdditionDT As DataTable
        Dim dtm As New dtMaker
        Dim Query_ObjectsOnAdditionArraylist As ArrayList
        Dim rowIndex As Integer
        Query_ObjectsOnAdditionDT = dtm.selectRows(table, myFieldName)
        Query_ObjectsOnAdditionArraylist = New ArrayList
        For rowIndex = 0 To Query_ObjectsOnAdditionDT.Rows.Count - 1
            Query_ObjectsOnAdditionArraylist.Add(Query_ObjectsOnAdditionDT.Rows(rowIndex).Item(myFieldName))
        Next
        Return Query_ObjectsOnAdditionArraylist
    End Function

    Private Function GetQueryOperationSign(ByVal operation As QueryOperationTypes) As String
        Select Case operation
            Case QueryOperationTypes.Addition
                Return "+"
            Case QueryOperationTypes.Division
                Return "/"
            Case QueryOperationTypes.Multiplication
                Return "*"
            Case QueryOperationTypes.Subtraction
                Return "-"
            Case QueryOperationTypes.Selection
                Return ", "
            Case Else
                Return Nothing
        End Select
    End Function

    <Welvevik.VB.Comments.VBXC_Param("ListOfQueryObjects", "The list from which QueryObjects with the specified oprationType should be returned"), _
    Welvevik.VB.Comments.VBXC_Param("opreationType", "The purpose of the QueryObject; Should it simply select its QueryIds, Sum the queryIds, ..."), _
    Welvevik.VB.Comments.VBXmlComment("Returns a list of QueryObjects, from the given list of QueryObjects, whose operation is as specified")> _
    Private Function GetOperationTypeSpecifiedQueryObjects(ByVal listOfQueryObjects As ArrayList, ByVal queryType As QueryOperationTypes) As ArrayList
        ' Builds a new list in the original order and leaves the input list untouched. Later
        ' removals made by SelectClauseRules therefore affect only this copy.
        Dim Query_ObjectsOfTheSpecifiedOperationType As New ArrayList
        Dim queryObject As QueryObject
        For Each queryObject In listOfQueryObjects
            If queryObject.GetQryOperationType = queryType Then
                Query_ObjectsOfTheSpecifiedOperationType.Add(queryObject)
            End If
        Next
        Return Query_ObjectsOfTheSpecifiedOperationType
    End Function

    <Welvevik.VB.Comments.VBXC_Param("dtSQLRules", "The datatable containing rules for creating SQL Queries... Its format is defined in the begining of this class"), _
   Welvevik.VB.Comments.VBXmlComment("Create a SQL-Clause from a rule datatable; (Please look at Requirements for the dataTable defined before definition of this class)")> _
    Private Function createSQL(ByRef listOfQueryObjects As ArrayList) As SqlObject
        Try
            ' Only ValidateListOfQueryObjects sets this flag. Without it the exception below is
            ' thrown into this method's own Catch, so the caller sees a message box and gets
            ' Nothing.
            If _listOfQueryObjectsValidated Then
                Dim SqlObject As New SqlObject
                With SqlObject
                    ' The select clause is built first. If it is empty, no other clause is
                    ' generated and Nothing is returned.
                    .sSelect = CreateSQLSelectSubClause(listOfQueryObjects)
                    If Not .sSelect Is Nothing AndAlso .sSelect.Trim <> "" Then 'means none of the  entered qrySQLRules were ignored
                        ' Every non-select clause comes from the first object's rule table alone.
                        ' Validation only compares table names between objects.
                        Dim dtSqlRules As DataTable = (CType(listOfQueryObjects.Item(0), QueryObject)).GetQryRuleTable
                        .sFrom = CreateSQLSubClause("From", dtSqlRules)
                        ' Where and Having are joined by " AND ", Group By and Order By by ", ",
                        ' and From keeps the default empty delimiter.
                        .sWhere = CreateSQLSubClause("Where", dtSqlRules, " AND ")
                        .sHaving = CreateSQLSubClause("Having", dtSqlRules, " AND ")
                        .sGroupBy = CreateSQLSubClause("Group By", dtSqlRules, ", ")
                        .sOrderBy = CreateSQLSubClause("Order By", dtSqlRules, ", ")
                        Return SqlObject
                    Else
                        Return Nothing
                    End If
                End With
            Else : Throw New Exception(String.Format(GetStringResource("ListOfQueryObjectsNotValidated"), "SQLCreater"))
            End If

        Catch ex As Exception
            ' Clear empties the caller's own ArrayList, because the same object is passed down by
            ' reference. After any failure here the caller's list is therefore empty.
            listOfQueryObjects.Clear()
            MsgBox(ex.Message, MsgBoxStyle.Critical, "From SQLCreater::createSQL")
            Return Nothing
        End Try

    End Function

    <Welvevik.VB.Comments.VBXmlComment("Create a SQL-Clause from a rule datatable; (Please look at Requirements for the dataTable defined before definition of this class)"), _
    Welvevik.VB.Comments.VBXC_Param("dtSQLRules", "The datatable containing rules for creating SQL Queries... Its format is defined in the begining of this class")> _
    Private Function createSQL(ByVal dtSQLRules As DataTable, ByVal queryType As QueryOperationTypes, ByVal qryName As String) As SqlObject
        Try
            Dim SqlObject As New SqlObject
            With SqlObject
                ' This follows the same clause sequence as the list route, but uses the single
                ' table given. On failure it shows the message and returns Nothing, with no list
                ' to clear.
                .sSelect = CreateSQLSelectSubClause(dtSQLRules, queryType, qryName)
                If Not .sSelect Is Nothing AndAlso .sSelect.Trim <> "" Then 'means none of the  entered qrySQLRules were ignored

                    .sFrom = CreateSQLSubClause("From", dtSQLRules)
                    .sWhere = CreateSQLSubClause("Where", dtSQLRules, " AND ")
                    .sHaving = CreateSQLSubClause("Having", dtSQLRules, " AND ")
                    .sGroupBy = CreateSQLSubClause("Group By", dtSQLRules, ", ")
                    .sOrderBy = CreateSQLSubClause("Order By", dtSQLRules, ", ")
                    Return SqlObject
                Else
                    Return Nothing
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "From SQLCreater::createSQL")
            Return Nothing
        End Try

    End Function
End Class
