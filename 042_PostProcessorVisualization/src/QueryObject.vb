' Holds one visualization query: its IDs, the rule table whose rows describe it, a version, an
' operation type, a display name and axis titles. Construction first validates the name through
' QueryNameValidifier, which may prompt the user. It then derives the unit and y-axis title from
' the rule table's first row, and requires at least two IDs for any operation other than
' Selection; each step throws on failure. IsTheSameAs compares two queries field by field, and
' GetInstructionalMessage gathers user messages from matching rule rows. SelectableQueryObject
' pairs an ID with resource keys for display, and RulesDB loads every table of a database into one
' DataSet.
Imports [Global]
Imports Welvevik.VB.Comments

<Serializable()> _
Public Class QueryObject
    ''' <summary>
    ''' Passed as the length argument to QueryNameValidifier.GetValidQueryName by every constructor.
    ''' </summary>
    Private Const _MAXQUERYNAMECHARS As Integer = 32
    Private _qryName As String
    Private _versionID As Integer
    Private _unit As String
    Private _qryIDsList As New ArrayList
    Private _qrySourceRuleTable As New DataTable
    Private _qryType As QueryOperationTypes
    Private UntranslatedXAxisTitle As String = ""
    Private _xAxisTitle As String = ""
    Private _yAxisTitle As String = ""
    '   Below is the list of names that the new QueryObject bein created cannot be equal to...
    Private _listOfUnAcceptableNames As ArrayList

    Public ReadOnly Property GetQryRuleTable() As DataTable
        Get
            Return _qrySourceRuleTable
        End Get
    End Property

    Public ReadOnly Property GetQryIDs() As ArrayList
        Get
            Return _qryIDsList
        End Get
    End Property

    ''' <summary>
    ''' Meant for single-ID queries: it throws when the list holds no ID or more than one, so
    ''' multi-ID queries must use GetQryIDs.
    ''' </summary>
    Public ReadOnly Property GetQryID() As Object
        Get
            If _qryIDsList.Count > 1 Then
                Throw New Exception(StringUtilities.GetStringResource("UseGetQryIDsNotGetQryID"))
            End If
            If _qryIDsList.Count < 1 Then
                Throw New Exception(StringUtilities.GetStringResource("EmptyQueryID"))
            End If
            Return _qryIDsList.Item(0)
        End Get
    End Property

    Public ReadOnly Property GetQryOperationType() As QueryOperationTypes
        Get
            Return _qryType
        End Get
    End Property

    Public ReadOnly Property GetQryOperationSign() As String
        Get
            Return GetOperationSign(_qryType)
        End Get
    End Property

    Public ReadOnly Property GetQryUnit() As String
        Get
            Return _unit
        End Get
    End Property

    Public ReadOnly Property GetQryName() As String
        Get
            Return _qryName
        End Get
    End Property

    Public ReadOnly Property GetXAxisTitle() As String
        Get
            Return _xAxisTitle
        End Get
    End Property

    Public ReadOnly Property GetYAxisTitle() As String
        Get
            Return _yAxisTitle
        End Get
    End Property

    ''' <summary>
    ''' Each matching row's messageToUser is used as a string-resource key. The looked-up text has
    ''' "&lt;br&gt;" turned into line breaks, and the pieces are joined with spaces, then trimmed.
    ''' </summary>
    Public ReadOnly Property GetInstructionalMessage() As String
        Get
            Dim allMessageToUserDelimeted As String = ""
            Dim arow As DataRow
            Dim theWhereStringForSelection As String = ""
            Dim qryID As Integer
            ' The loop variable is Integer, so every element of the ID list must convert to
            ' Integer.
            For Each qryID In _qryIDsList
                theWhereStringForSelection += "qryID = " & qryID & " OR "
            Next
            If theWhereStringForSelection IsNot Nothing AndAlso theWhereStringForSelection.Trim <> "" Then
                ' With IDs {3, 5} and version 2, the filter becomes "(qryID = 3 OR qryID = 5) AND
                ' VersionID = 2". With no IDs the filter stays empty, and Select then returns
                ' every row.
                theWhereStringForSelection = "(" & theWhereStringForSelection.Substring(0, theWhereStringForSelection.LastIndexOf("OR")).Trim & ") AND VersionID = " & _versionID
            End If
            Dim attendedRows As DataRow() = _qrySourceRuleTable.Select(theWhereStringForSelection)
            For Each arow In attendedRows
                ' Rows whose message is DBNull, Nothing or blank add nothing to the result.
                If Not Convert.IsDBNull(arow("messageToUser")) AndAlso arow("messageToUser") IsNot Nothing AndAlso CType(arow("messageToUser"), String).Trim <> "" Then
                    allMessageToUserDelimeted += StringUtilities.GetStringResource(arow("messageToUser").ToString).Replace("<br>", vbCrLf) & " "
                End If
            Next
            Return allMessageToUserDelimeted.Trim
        End Get
    End Property

    ''' <summary>
    ''' Order matters: the name is validated before SetUpUnit so its error message can include the
    ''' accepted name. The unacceptable-names list is stored only after every check passes.
    ''' </summary>
    Private Sub Initialize(ByVal listOfQueryIDs As ArrayList, ByVal qryRuleTable As DataTable, ByRef qryName As String, ByVal versionID As Integer, ByVal xAxisTitle As String, ByVal queryType As QueryOperationTypes, ByVal listOfUnAcceptableQuerynames As ArrayList)
        _qryIDsList = listOfQueryIDs
        _qrySourceRuleTable = qryRuleTable
        _versionID = versionID
        _xAxisTitle = xAxisTitle
        _qryType = queryType
        ' This can show a modal dialog until a valid name is entered, and it throws if the user
        ' closes it without one.
        _qryName = QueryNameValidifier.GetValidQueryName(qryName, listOfUnAcceptableQuerynames, _MAXQUERYNAMECHARS)
        SetUpUnit()
        ' Arithmetic operations combine queries, so they need two or more IDs; a Selection may
        ' have just one.
        If _qryType <> QueryOperationTypes.Selection AndAlso _qryIDsList.Count < 2 Then
            Throw New Exception(_qryType.ToString & " " & StringUtilities.GetStringResource("moreThan1ItemRequierd"))
        End If
        _listOfUnAcceptableNames = listOfUnAcceptableQuerynames
    End Sub

    ''' <summary>
    ''' Only the Unit column of the first row is read. For example, "Per Ha" lower-cases to "per ha"
    ''' and becomes the PostVisYAxisLabelPerHa resource, while an unlisted unit is kept as written.
    ''' A missing or empty rule table throws.
    ''' </summary>
    Private Sub SetUpUnit()
        If _qrySourceRuleTable IsNot Nothing AndAlso _qrySourceRuleTable.Rows.Count > 0 Then
            _unit = _qrySourceRuleTable.Rows(0).Item("Unit").ToString
            Select Case _unit.ToLower
                Case "year"
                    _unit = StringUtilities.GetStringResource("PostVisYAxisLabelYear")
                Case "perha", "per ha"
                    _unit = StringUtilities.GetStringResource("PostVisYAxisLabelPerHa")
                Case "ha"
                    _unit = StringUtilities.GetStringResource("PostVisYAxisLabelHa")
                Case "ha per year"
                    _unit = StringUtilities.GetStringResource("PostVisYAxisLabelHaPerYear")
                Case "tonnes of c per year"
                    _unit = StringUtilities.GetStringResource("PostVisYAxisLabeltCPerYear")
                Case "tonnes of c per timestep"
                    _unit = StringUtilities.GetStringResource("PostVisYAxisLabeltCPerTimestep")
                Case "tonnes of c"
                    _unit = StringUtilities.GetStringResource("PostVisYAxisLabeltC")
            End Select
            ' The y-axis title is reset to the unit whenever SetUpUnit runs, replacing any earlier
            ' SetYAxisTitle value.
            _yAxisTitle = _unit
        Else
            Throw New Exception(String.Format(StringUtilities.GetStringResource("NoRuleTablesSpecified"), _qryName, "QueryObject"))
        End If
    End Sub

    <VBXmlComment("")> _
    Public Sub New(ByVal listOfQueryIDs As ArrayList, ByVal qryRuleTable As DataTable, ByRef qryName As String, ByVal versionID As Integer, ByVal xAxisTitle As String, ByVal queryType As QueryOperationTypes, ByVal listOfUnAcceptableQuerynames As ArrayList)
        Initialize(listOfQueryIDs, qryRuleTable, qryName, versionID, xAxisTitle, queryType, listOfUnAcceptableQuerynames)
    End Sub

    ''' <summary>
    ''' The ID list and rule table are assigned by reference, so the copy and the source share them.
    ''' The name is revalidated with a Nothing list, so only the length check can fail. A Nothing
    ''' source leaves every field at its default.
    ''' </summary>
    Public Sub New(ByVal anotherQueryObject As QueryObject)
        '   this is a copy constructor
        If anotherQueryObject IsNot Nothing Then
            With anotherQueryObject
                _qryIDsList = ._qryIDsList
                _qrySourceRuleTable = ._qrySourceRuleTable
                _versionID = ._versionID
                _xAxisTitle = ._xAxisTitle
                _qryType = ._qryType
                _qryName = QueryNameValidifier.GetValidQueryName(._qryName, Nothing, _MAXQUERYNAMECHARS)
                SetUpUnit()
                If _qryType <> QueryOperationTypes.Selection AndAlso _qryIDsList.Count < 2 Then
                    Throw New Exception(_qryType.ToString & " " & StringUtilities.GetStringResource("moreThan1ItemRequierd"))
                End If
                _listOfUnAcceptableNames = ._listOfUnAcceptableNames
            End With
        End If
    End Sub

    ''' <summary>
    ''' Same as the copy constructor above, but the supplied QryName replaces the source's name
    ''' before the length check.
    ''' </summary>
    Public Sub New(ByVal QryName As String, ByVal anotherQueryObject As QueryObject)
        '   this is a copy constructor
        If anotherQueryObject IsNot Nothing Then
            With anotherQueryObject
                _qryIDsList = ._qryIDsList
                _qrySourceRuleTable = ._qrySourceRuleTable
                _versionID = ._versionID
                _xAxisTitle = ._xAxisTitle
                _qryType = ._qryType
                _qryName = QueryNameValidifier.GetValidQueryName(QryName, Nothing, _MAXQUERYNAMECHARS)
                SetUpUnit()
                If _qryType <> QueryOperationTypes.Selection AndAlso _qryIDsList.Count < 2 Then
                    Throw New Exception(_qryType.ToString & " " & StringUtilities.GetStringResource("moreThan1ItemRequierd"))
                End If
                _listOfUnAcceptableNames = ._listOfUnAcceptableNames
            End With
        End If
    End Sub

    ''' <summary>
    ''' Selection has no operator and yields an empty string; any other unlisted value yields
    ''' Nothing.
    ''' </summary>
    Private Function GetOperationSign(ByVal operationAsString As QueryOperationTypes) As String
        Select Case operationAsString
            Case QueryOperationTypes.Addition
                Return "+"
            Case QueryOperationTypes.Division
                Return "/"
            Case QueryOperationTypes.Multiplication
                Return "*"
            Case QueryOperationTypes.Subtraction
                Return "-"
            Case QueryOperationTypes.Selection
                Return ""
            Case Else
                Return Nothing
        End Select
    End Function

    <VBXmlComment("Return True if the passed-in QueryName already defines a SINGLE row of rulesDataTable; False otherwise")> _
    Private Function SingleInstanceOfQueryNameAlreadExists(ByVal qryName As String) As Boolean
        ' Single quotes are doubled so the name stays inside the Select filter literal, for
        ' example a'b becomes 'a''b'.
        Dim attendedRows As DataRow() = _qrySourceRuleTable.Select("qryName = '" & Replace(qryName, "'", "''") & "'")
        Return attendedRows.Length = 1
    End Function

    ''' <summary>
    ''' These Update overloads set one field without rerunning the constructor checks. Switching a
    ''' one-ID query to Addition does not throw, and a new rule table does not refresh the unit or
    ''' y-axis title.
    ''' </summary>
    Public Sub Update(ByVal operationType As QueryOperationTypes)
        _qryType = operationType
    End Sub

    Public Sub Update(ByVal versionID As Integer)
        _versionID = versionID
    End Sub

    Public Sub Update(ByVal sqlRuleTable As DataTable)
        _qrySourceRuleTable = sqlRuleTable
    End Sub

    Public Sub SetXAxisTitle(ByVal xAxisTitle As String)
        _xAxisTitle = xAxisTitle
    End Sub

    Public Sub SetYAxisTitle(ByVal yAxisTitle As String)
        _yAxisTitle = yAxisTitle
    End Sub

    ''' <summary>
    ''' The comparison is order-sensitive: IDs {3, 5} and {5, 3} are not the same.
    ''' </summary>
    Private Function SameQueryIDs(ByVal anotherQueryObject As QueryObject) As Boolean
        If _qryIDsList.Count <> anotherQueryObject._qryIDsList.Count Then
            Return False
        End If
        Dim idx As Integer
        For idx = 0 To _qryIDsList.Count - 1
            If CInt(_qryIDsList.Item(idx)) <> CInt(anotherQueryObject._qryIDsList.Item(idx)) Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Table names are compared trimmed and upper-cased, then column and row counts, then each
    ''' cell. A cell pair must be classed as text on both sides, or as number on both sides, by
    ''' typeChecker, with equal ToString output. Any other pairing returns False.
    ''' </summary>
    Private Function SameRuleTable(ByVal anotherQueryObject As QueryObject) As Boolean
        If _qrySourceRuleTable.TableName.ToUpper.Trim <> anotherQueryObject._qrySourceRuleTable.TableName.ToUpper.Trim Then
            Return False
        End If
        If _qrySourceRuleTable.Columns.Count <> anotherQueryObject._qrySourceRuleTable.Columns.Count Then
            Return False
        End If
        If _qrySourceRuleTable.Rows.Count <> anotherQueryObject._qrySourceRuleTable.Rows.Count Then
            Return False
        End If
        Dim idxX, idxY As Integer
        For idxY = 0 To anotherQueryObject._qrySourceRuleTable.Rows.Count - 1
            For idxX = 0 To anotherQueryObject._qrySourceRuleTable.Columns.Count - 1
                If typeChecker.isText(_qrySourceRuleTable.Rows.Item(idxY).Item(idxX)) AndAlso typeChecker.isText(anotherQueryObject._qrySourceRuleTable.Rows.Item(idxY).Item(idxX)) Then
                    If _qrySourceRuleTable.Rows.Item(idxY).Item(idxX).ToString <> anotherQueryObject._qrySourceRuleTable.Rows.Item(idxY).Item(idxX).ToString Then
                        Return False
                    End If
                ElseIf typeChecker.isNumber(_qrySourceRuleTable.Rows.Item(idxY).Item(idxX)) AndAlso typeChecker.isNumber(anotherQueryObject._qrySourceRuleTable.Rows.Item(idxY).Item(idxX)) Then
                    If _qrySourceRuleTable.Rows.Item(idxY).Item(idxX).ToString <> anotherQueryObject._qrySourceRuleTable.Rows.Item(idxY).Item(idxX).ToString Then
                        Return False
                    End If
                Else
                    Return False
                End If
            Next
        Next
        Return True
    End Function

    Public Function IsTheSameAs(ByVal anotherQueryObject As QueryObject) As Boolean
        ' Name and unit are compared trimmed and case-insensitively. Axis titles take no part, and
        ' OrElse stops at the first difference, so the rule-table scan runs only if the cheaper
        ' fields match.
        If _qryName.ToUpper.Trim <> anotherQueryObject._qryName.Trim.ToUpper OrElse _unit.ToUpper.Trim <> anotherQueryObject._unit.Trim.ToUpper OrElse _versionID <> anotherQueryObject._versionID OrElse Not SameQueryIDs(anotherQueryObject) OrElse Not SameRuleTable(anotherQueryObject) OrElse _qryType <> anotherQueryObject._qryType Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function QueryContainsOperations() As Boolean
        Return _qryType <> QueryOperationTypes.Selection
    End Function
    ''' <summary>
    ''' Returning the name lets list controls display the query directly.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me._qryName
    End Function

End Class

''' <summary>
''' _name and _desc are string-resource keys. QueryDescription and ToString return the localized
''' text, while KeyQueryName and KeyQueryDesc return the raw keys.
''' </summary>
Public Class SelectableQueryObject
    Private _ID As Integer
    Private _name, _desc As String

    Public Sub New(ByVal qID As Integer, ByVal qName As String, ByVal qDesc As String)
        _ID = qID
        _name = qName
        _desc = qDesc
    End Sub

    Public ReadOnly Property QueryID() As Integer
        Get
            Return _ID
        End Get
    End Property


    Public ReadOnly Property QueryDescription() As String
        Get
            Return StringUtilities.GetStringResource(_desc)
        End Get

    End Property

    Public ReadOnly Property KeyQueryName() As String
        Get
            Return _name
        End Get
    End Property
    Public ReadOnly Property KeyQueryDesc() As String
        Get
            Return _desc
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim aStrName As String = StringUtilities.GetStringResource(_name)
        ' A lookup that returns Nothing means the key is missing from the string table, so it
        ' throws rather than show an empty entry.
        If aStrName Is Nothing Then
            Throw New Exception("BVERules qryName " & _name & " is not registered in the string table")
        End If
        Return aStrName
    End Function

End Class

<VBXmlComment("This class provides a mirror image of the RulesDB; All the tables in DB are stored in local dataset with their corresponding table names and schema. Eg, Table containg SQL Rules for Pool items is called tblPoolsSQL in both Rules DB and local dataset", "The whole purpose of this class is to speed up BVE. it makes a single connection and gets all the rules tables. This will help in avoiding to make multipe connections for hashing each rule table")> _
Public Class RulesDB
    Private _ruleTables As DataSet
    Private _rulesAgent As GrandpaTester.SchemaFetcher
    ''' <summary>
    ''' The default source is the BVERulesPath from Options, opened as an Access database. Its
    ''' connection string is ConnectionStringWithoutPath followed directly by that path.
    ''' </summary>
    Public Sub New()
        _rulesAgent = New GrandpaTester.SchemaFetcher(Options.getInstance("", True).BVERulesPath, GrandpaTester.DBConnector.DatabaseType.MSAccessDatabase)
        _ruleTables = _rulesAgent.GetAllTables(Options.getInstance("", True).ConnectionStringWithoutPath & Options.getInstance("", True).BVERulesPath)
    End Sub
    Public Sub New(ByVal connectionString As String)
        ' The SchemaFetcher is given the combined run-results database path, while the tables are
        ' read through the supplied connection string.
        _rulesAgent = New GrandpaTester.SchemaFetcher(System.IO.Path.Combine(Options.getInstance("", True).RunResultsDbPath, Options.getInstance("", True).RunResultsDbFileName), connectionString)
        _ruleTables = _rulesAgent.GetAllTables(connectionString)
    End Sub

    Public Function GetRuleTable(ByVal tableName As String) As DataTable
        ' DataTableCollection lookup by name returns Nothing when no table has that name.
        Return _ruleTables.Tables.Item(tableName)

    End Function

End Class
