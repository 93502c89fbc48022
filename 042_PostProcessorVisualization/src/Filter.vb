' Turns one filter definition into SQL condition text. The definition covers the rule id, the
' name, the SQL that lists its values, a rule template, the target column, the separator and
' flags. Values reads and caches the first column of the value query from the results database.
' Rule is the main entry point. It doubles apostrophes in the chosen values, then builds the
' condition in one of two ways. Dynamic categories build it per value through ClassifierQuerier.
' Other categories expand the template, run the resulting query, and join the returned values into
' "column = value OR ..." text.
Option Strict On
Option Explicit On 
Imports System.Data.Odbc
Imports [Global]
<Serializable()> _
Public Class Filter
    ''' <summary>
    ''' Identifies the filter; only stored and returned here.
    ''' </summary>
    Private _ruleID As Integer
    Private _filterName As String
    ''' <summary>
    ''' Cache for Values. It is Nothing until first loaded and is not copied by the copy
    ''' constructor.
    ''' </summary>
    Private _values As ArrayList
    Private _sqlToGetFilterValues As String
    Private _sqlRuleTemplate As String
    Private _description As String
    ''' <summary>
    ''' In non-dynamic categories, this prefixes every "= value" term in the final OR list.
    ''' </summary>
    Private _filteredTableNColName As String
    ''' <summary>
    ''' When this is blank, each applied value fills a single template placeholder. Otherwise each
    ''' value is split into several placeholders.
    ''' </summary>
    Private _valueSeparator As String
    ''' <summary>
    ''' Quotes applied values in templates only when no separator is set.
    ''' </summary>
    Private _valuesAreText As Boolean
    ''' <summary>
    ''' Picks the ClassifierQuerier path in CreateFilterString.
    ''' </summary>
    Private _isADynamicCategory As Boolean


    ''' <summary>
    ''' Stores the definition only. No database access happens until Values or Rule is called.
    ''' </summary>
    Public Sub New(ByVal ruleID As Integer, ByVal categoryName As String, ByVal sqlToGetValues As String, ByVal sqlRuleTemplate As String, ByVal valuesAreText As Boolean, ByVal isDynamicCategory As Boolean, ByVal valueSeparator As String, ByVal description As String, ByVal filteredTablenColName As String)

        Initialize(ruleID, categoryName, sqlToGetValues, sqlRuleTemplate, valuesAreText, isDynamicCategory, valueSeparator, description, filteredTablenColName)
    End Sub

    ''' <summary>
    ''' Copies every field except the cached values, so the copy reloads them on first access. A
    ''' Nothing argument leaves all fields at their defaults because Initialize is skipped.
    ''' </summary>
    Public Sub New(ByVal anotherFilter As Filter)
        With anotherFilter
            If Not anotherFilter Is Nothing Then
                Initialize(._ruleID, ._filterName, ._sqlToGetFilterValues, ._sqlRuleTemplate, ._valuesAreText, ._isADynamicCategory, ._valueSeparator, ._description, ._filteredTableNColName)
            End If
        End With
    End Sub
    Private Sub Initialize(ByVal ruleID As Integer, ByVal categoryName As String, ByVal sqlToGetValues As String, ByVal sqlRuleTemplate As String, ByVal valuesAreText As Boolean, ByVal isDynamicCategory As Boolean, ByVal valueSeparator As String, ByVal description As String, ByVal filteredTablenColName As String)
        _ruleID = ruleID
        _filterName = categoryName
        _sqlToGetFilterValues = sqlToGetValues
        _sqlRuleTemplate = sqlRuleTemplate
        _valuesAreText = valuesAreText
        _isADynamicCategory = isDynamicCategory
        _valueSeparator = valueSeparator
        _description = description
        _filteredTableNColName = filteredTablenColName
    End Sub
    Public ReadOnly Property RuleID() As Integer
        Get
            Return _ruleID
        End Get
    End Property
    Public ReadOnly Property CategoryName() As String
        Get
            Return _filterName
        End Get
    End Property
    ''' <summary>
    ''' The query runs again when ReconnectToRRDB is True or the cache is missing or empty. A query
    ''' that returns no rows therefore runs again on every read. The database path is appended
    ''' directly to the configured connection string prefix.
    ''' </summary>
    Public ReadOnly Property Values(ByVal ReconnectToRRDB As Boolean, ByVal rrdbFullPathnName As String) As ArrayList
        Get
            If ReconnectToRRDB OrElse _values Is Nothing OrElse _values.Count = 0 Then
                ' A Nothing or blank path cannot reach a database. It raises the localized
                ' "unreachable" message formatted with the path.
                If Not rrdbFullPathnName Is Nothing AndAlso rrdbFullPathnName.Trim <> "" Then
                    Dim connection As New OdbcConnection(Options.getInstance("", True).ConnectionStringWithoutPath & rrdbFullPathnName)
                    Dim command As New Odbc.OdbcCommand(_sqlToGetFilterValues, connection)
                    connection.Open()
                    Try
                        Dim reader As Odbc.OdbcDataReader = command.ExecuteReader()
                        Dim temp As New ArrayList
                        ' Only column 0 of each row is kept, in reader order.
                        Do While reader.Read() = True
                            temp.Add(reader.Item(0))
                        Loop
                        reader.Close()
                        ' The cache is replaced only after a full read, so a failed read leaves
                        ' the previous list in place.
                        _values = temp
                    Finally
                        ' The connection always closes, even when ExecuteReader or Read throws.
                        connection.Close()
                    End Try
                Else
                    Dim message As String = String.Format(StringUtilities.GetStringResource("UnreachableResultsDB"), rrdbFullPathnName)
                    Throw New Exception(message)
                End If
            End If

            Return _values
        End Get
    End Property
    Public ReadOnly Property SQLToGetFilterValues() As String
        Get
            Return _sqlToGetFilterValues
        End Get
    End Property


    Public ReadOnly Property SQLRuleTemplate() As String
        Get
            Return _sqlRuleTemplate
        End Get
    End Property


    Public ReadOnly Property Description() As String
        Get
            Return _description
        End Get
    End Property


    Public ReadOnly Property FilteredTableNColName() As String
        Get
            Return _filteredTableNColName
        End Get
    End Property

    Public ReadOnly Property ValueSeparator() As String
        Get
            Return _valueSeparator
        End Get
    End Property

    Public ReadOnly Property ValuesAreText() As Boolean
        Get
            Return _valuesAreText
        End Get
    End Property

    Public ReadOnly Property IsDynamicCategory() As Boolean
        Get
            Return _isADynamicCategory
        End Get
    End Property

    ''' <summary>
    ''' Every call builds a new condition and may query the database. Nothing is cached here.
    ''' </summary>
    Public Function Rule(ByVal appliedFilterValues As ArrayList, ByVal rrdbFullPathnName As String) As String
        Return CreateFilterString(appliedFilterValues, rrdbFullPathnName)
    End Function

    Public Overrides Function ToString() As String
        Return _filterName
    End Function

    ''' <summary>
    ''' Example (non-dynamic): the template query returns 3 and 4 for column T.C. The result is "T.C
    ''' = 3 OR T.C = 4". An empty template or an empty query result throws instead of returning an
    ''' empty condition.
    ''' </summary>
    Private Function CreateFilterString(ByVal appliedFilterValues As ArrayList, ByVal rrdbFullPathnName As String) As String

        ' Escaping happens first, so both the dynamic and template paths receive doubled
        ' apostrophes.
        appliedFilterValues = Me.CleanApostrophes(appliedFilterValues)

        If Me._isADynamicCategory Then
            Return CreateFilterStringsForDynamicCategory(appliedFilterValues, rrdbFullPathnName)
        End If

        'WE'RE NO DYNAMIC CATEGORY (e.g. Trigger File Name category).
        Dim ruleTemp As String = CreateRuleTemplate(Me._sqlRuleTemplate, appliedFilterValues, Me._valuesAreText, Me.ValueSeparator)
        Dim filterValuesList As New ArrayList
        If Not ruleTemp Is Nothing AndAlso ruleTemp.Trim <> "" Then
            ' The expanded template is run as a query. The returned rows become the literal values
            ' compared against the filtered column.
            filterValuesList = Me.GetFilterValuesForFinalFilterString(ruleTemp, rrdbFullPathnName)
        Else
            Throw New Exception(StringUtilities.GetStringResource("FilterNotImplemented") & vbCrLf & vbCrLf)
        End If

        Dim filterString As String = "" 'make a string in the form eg. (table.column = 3 Or table.column = 4)
        If filterValuesList.Count > 0 Then
            Dim val As String
            For Each val In filterValuesList
                filterString &= Me._filteredTableNColName & " = " & val & " OR "
            Next
            If filterString <> Nothing Then
                ' Removes the final "OR" and trims the space left over.
                filterString = filterString.Remove(filterString.LastIndexOf("OR"), "OR".Length).Trim
            End If
        Else
            Throw New Exception(StringUtilities.GetStringResource("invalidFilterStringCreated"))
        End If
        Return filterString

    End Function

    ''' <summary>
    ''' Doubles every single quote, e.g. it's becomes it''s. Each element must be a String, or the
    ''' loop conversion throws. The input list is left unchanged, and a new list is returned.
    ''' </summary>
    Private Function CleanApostrophes(ByRef FilterList As ArrayList) As ArrayList
        Dim returnValue As New ArrayList
        Dim retStr As String
        For Each retStr In FilterList
            If retStr.Contains("'") Then
                returnValue.Add(retStr.Replace("'", "''"))
            Else
                returnValue.Add(retStr)
            End If
        Next
        Return returnValue
    End Function

    ''' <summary>
    ''' Parses the template, formats its WHERE pattern once per value with the querier's clause for
    ''' this filter name and a "%" character, and joins the pieces with OR. An empty value list
    ''' yields "".
    ''' </summary>
    Private Function CreateFilterStringsForDynamicCategory(ByVal filterValues As ArrayList, ByVal rrdbPathnName As String) As String
        'NOTE: In Dynamic Categories the categoryNamenColumnName stores the Column Name
        'NOTE: In Non Dynamic Categories the categoryNamenColumnName stores the TABLE.COLUMN to which the filter applies
        '(I THINK its supposed to (should)  store the Category Name)

        Dim sql As SqlObject = SqlObject.TurnStringToSql(Me._sqlRuleTemplate)
        Dim querier As New ClassifierQuerier(rrdbPathnName)
        Dim filterString As String = ""
        For Each val As Object In filterValues
            ' The querier's clause fills placeholder {0} of the template's WHERE text.
            filterString &= String.Format(sql.sWhere, querier.CreateFilterString(Me._filterName, val, "%"c)) & " OR "
        Next
        If Not filterString Is Nothing AndAlso filterString.Trim <> "" Then
            filterString = filterString.Remove(filterString.LastIndexOf("OR"), "OR".Length)
        End If
        Return filterString
    End Function

    ''' <summary>
    ''' Returns the full template SQL with its WHERE part replaced by one formatted copy per applied
    ''' value, joined with OR. Example without separator, with text values "a" and "b" and a pattern
    ''' "x ={0}": the result is x = 'a' OR x = 'b'.
    ''' </summary>
    Private Function CreateRuleTemplate(ByVal sqlTemplate As String, ByVal appliedValues As ArrayList, ByVal valuesAreText As Boolean, ByVal valueSeparator As String) As String
        Dim sql As SqlObject = SqlObject.TurnStringToSql(sqlTemplate)
        Dim ruleTempStr As String = ""
        Dim ValueStr As String = ""
        Dim subFilterValues() As String
        For Each ValueStr In appliedValues
            If valueSeparator Is Nothing OrElse valueSeparator.Trim = "" Then
                If valuesAreText Then
                    ValueStr = "'" & ValueStr.Trim & "'"
                End If
                ' The leading space keeps the value apart from the operator in the template
                ' pattern.
                ruleTempStr &= String.Format(sql.sWhere, " " & ValueStr.Trim) & " OR "
            Else 'we have filter values that needs processing before the sql gets to the query processor
                'e.g. a filter that may produce this value in the Values Checklist box
                'box: 0.25/run 0.15
                '=>The value file name:"Box: %" that run:"Run: %" => (Box: 0.25/run 0.15 resolves to 
                ' file name = Box 0.25 AND run = Run 0.15
                subFilterValues = GetSubFilterValues(ValueStr, valueSeparator)
                ' The string array fills the format arguments position by position, so sub-value 0
                ' goes to {0}, sub-value 1 to {1}, and so on. The template must have at least as
                ' many placeholders as parts, or String.Format throws.
                ruleTempStr &= String.Format(sql.sWhere, subFilterValues) & " OR "
            End If
        Next
        If ruleTempStr <> Nothing AndAlso ruleTempStr.Trim <> "" Then
            ruleTempStr = ruleTempStr.Remove(ruleTempStr.LastIndexOf("OR"), "OR".Length).Trim
        End If
        ' The WHERE clause is overwritten, not appended to, so only the per-value conditions
        ' remain.
        sql.sWhere = ruleTempStr
        Return sql.ToString

    End Function


    ''' <summary>
    ''' Example: "Box 0.25/Run 0.15" with separator "/" gives 'Box 0.25' and 'Run 0.15'. The
    ''' separator is swapped for "|" before splitting, so a "|" already present in the value also
    ''' splits it.
    ''' </summary>
    Private Function GetSubFilterValues(ByVal complicatedFilterString As String, ByVal FilterValueSeparator As String) As String()
        Dim tempCFstring As String = complicatedFilterString
        tempCFstring = tempCFstring.Replace(FilterValueSeparator, "|")
        Dim subFilterValues() As String = tempCFstring.Split("|"c)
        Dim i As Integer
        For i = 0 To subFilterValues.Length - 1
            ' Apostrophes are not doubled here. Callers pass values that were already escaped.
            subFilterValues(i) = "'" & subFilterValues.GetValue(i).ToString.Trim & "'"
        Next
        Return subFilterValues
    End Function

    Private Function GetFilterValuesForFinalFilterString(ByVal sql As String, ByVal rrdbPathnName As String) As ArrayList
        ' SQLGenerator runs the SQL against the given results database and returns the rows as a
        ' DataTable.
        Dim _gen As New SQLGenerator(rrdbPathnName)
        Dim dt As DataTable = _gen.performQuery(sql, rrdbPathnName)
        Dim tempAl As New ArrayList
        Dim val As Object
        Dim i As Integer

        For i = 0 To dt.Rows.Count - 1 Step 1
            val = dt.Rows(i).Item(0) 'columns(0) in ALL our filterValue queries should be the column of interest.
            ' Only text values are quoted, with apostrophes doubled. Numbers are added as they
            ' are, so the final "column = value" terms compare correctly.
            If typeChecker.isText(val) Then
                val = "'" & val.ToString.Replace("'", "''") & "'"
            End If
            tempAl.Add(val)
        Next i
        Return tempAl
    End Function
End Class
