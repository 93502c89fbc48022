' Builds and merges SELECT and WHERE text on top of SqlObject, keyed by filter name. A name is
' resolved to its "table.column" through two lookup tables. That column feeds the select list and
' the equality terms quoted for strings or bare for integers. createFilterFromFilterStyleString
' parses the "name = Any/All of {v1, v2} filterID = n" strings that createAFilterStyleString
' produces. It looks up each filter's type in the rules database and rebuilds sWhere and sSelect
' from scratch. The other methods edit the inherited clauses in place. createWhere needs sSelect
' to be set first, and applyFilter merges this object's clauses into another SqlObject.
Option Explicit Off
Option Strict Off
Imports System.Data
Imports System.Data.Odbc
Imports [Global]


Public Class FilterObject
    Inherits SqlObject
#Region "Declarations"
    ''' <summary>
    ''' Holds the last full statement built by createFilter.
    ''' </summary>
    Private _filter As String
#End Region
#Region "Properties"

    Public Property filter() As String
        Get
            Return _filter
        End Get
        Set(ByVal Value As String)
            _filter = Value
        End Set
    End Property
#End Region
#Region "Construct"
    Public Sub filterInitialization()
        filter = ""
    End Sub
    Public Sub New()
        filterInitialization()
    End Sub

#End Region
#Region "Methods"
    ''' <summary>
    ''' Maps the name to an id, then the id to a stored SQL string, and returns that string's SELECT
    ''' part as the column. An unknown name makes the lookup return Nothing, and parsing then
    ''' depends on SqlObject.
    ''' </summary>
    Public Function getTableNameDotColumnName(ByVal filterName As String) As String
        'eg. "operation mode" returns table.operation mode
        Dim tempsql As New SqlObject
        Dim tempstring As String = ""
        tempsql.turnStringToSQLObject(CStr(_hstFilterToSQL.Item(_hstFilterNameToFilterId.Item(filterName.Trim))))
        Return tempsql.sSelect
    End Function

    Public Function createFilterEqualsValue(ByVal filtername As String, ByVal filterValue As String) As String
        Dim filterColumn As String = getTableNameDotColumnName(filtername)
        ' Example: column T.C with value it's gives T.C ='it''s'. The exact spacing matters,
        ' because killWhereClause and createWhere look for this text verbatim.
        Return filterColumn.Trim & " ='" & filterValue.Trim.Replace("'", "''") & "'"
    End Function

    Public Function createFilterEqualsValue(ByVal filtername As String, ByVal filterValue As Integer) As String
        'eg. "geoDB Table Name.geoDB Table Name" = 'SENSOR_INFO'
        Dim filterColumn As String = getTableNameDotColumnName(filtername)
        ' Unquoted numeric comparison, e.g. T.C = 5.
        Return filterColumn.Trim & " = " & filterValue
    End Function

    Public Function createSelect(ByVal filterName As String) As String
        Dim filterColumn As String = getTableNameDotColumnName(filterName)

        ' Adds the column only if its text is not already a substring of the select list. A column
        ' whose name is contained in another column's name is therefore skipped.
        If sSelect <> "" Then
            If sSelect.IndexOf(filterColumn) < 0 Then
                sSelect = sSelect & ", " & filterColumn
            End If
        Else
            sSelect = filterColumn
        End If

        Return sSelect
    End Function
    Public Function createFilter(ByVal filtername As String, ByVal fromClause As String, ByVal listOfFilterValues As ArrayList, ByVal delim As String) As String
        ' createSelect runs before createWhere in this left-to-right concatenation. That
        ' guarantees sSelect is filled, so createWhere does not stop with its message. createWhere
        ' returns text that starts with " Where ", which joins straight after the FROM text.
        filter = "Select " & createSelect(filtername).Trim & " From " & fromClause.Trim & createWhere(filtername, listOfFilterValues, delim)
        Return filter
    End Function

    ''' <summary>
    ''' Reads the whole tblFilterNames table from the rules path and keeps the rows whose "filter
    ''' Name" equals the name. It returns the first row's "filter Type". If no row matches, indexing
    ''' row 0 throws.
    ''' </summary>
    Public Function getFilterType(ByVal filterName As String) As String
        Dim db As New dbConnector(Options.getInstance("", True).BVERulesPath)
        Dim alCriterion As New ArrayList
        alCriterion.Add(filterName)
        Dim dt As DataTable = db.connectToDB("tblFilterNames")
        Dim dtm As New dtMaker
        Dim returnField As New ArrayList
        returnField.Add("filter Type")
        dt = dtm.selectRows(dt, "filter Name", filterName, False)
        Return dt.Rows(0).Item("filter Type").ToString
    End Function

    ''' <summary>
    ''' Example: "Mode = Any of {a , b} filterID = 2" with type "string" gives sWhere (T.C ='a' Or
    ''' T.C ='b') and adds T.C to sSelect. Multiple strings are joined with And. Any exception shows
    ''' a message box and returns Nothing.
    ''' </summary>
    Public Function createFilterFromFilterStyleString(ByVal listOfFilterStyleStrings As ArrayList, ByVal fromClause As String) As String
        'listOfFilterStyleStrings is an Arraylist of strings in the form of ===>
        'filterID 1 contains 3 rule ID = Any of {"box 0.25"}, filterID = 1, ruleID = 3
        'filterID 2 contains 4 Rule ID = All of {"tf 0.15", "tf 0.25"}, filterID = 2, ruleID = 4
        'goal here is to create SQL for the data set.
        'eg.
        '(geodb table name = SENSOR_INFO AND geodb column name = value) AND (geodb Column name = status)
        Try
            ' Both clauses are cleared, so the result reflects only the given list.
            Me.sWhere = ""
            Me.sSelect = ""
            For Each filterStyleString As String In listOfFilterStyleStrings
                ' Takes the text before the character preceding the first "=". The name must
                ' therefore be followed by a space, as createAFilterStyleString writes it.
                Dim filterName As String = filterStyleString.Substring(0, filterStyleString.IndexOf("=") - 1).Trim
                Dim filterType As String = getFilterType(filterName)
                filterStyleString = filterStyleString.Substring(filterStyleString.IndexOf("=") + 1).Trim
                If filterStyleString.StartsWith("NOT ") Then
                    filterStyleString = filterStyleString.Substring(4).Trim
                    Me.sWhere &= "NOT "
                End If
                Me.sWhere &= "("
                Dim andOrOr As String = ""
                ' Only the first three characters decide the connector. Anything other than All or
                ' Any leaves the connector empty.
                Select Case filterStyleString.Substring(0, 3).Trim
                    Case "All"
                        andOrOr = "And"
                    Case "Any"
                        andOrOr = "Or"
                End Select
                If filterStyleString.IndexOf("{") >= 0 Then
                    ' Takes the text between the first "{" and the last "}" and splits it on
                    ' commas. Values that contain commas are therefore split apart.
                    Dim filterValues() As String = filterStyleString.Substring(filterStyleString.IndexOf("{") + 1, filterStyleString.LastIndexOf("}") - filterStyleString.IndexOf("{") - 1).Split(","c)
                    If filterType = "string" Then
                        For Each filterValueAsString As String In filterValues
                            Me.sWhere = Me.sWhere & Me.createFilterEqualsValue(filterName.Trim, filterValueAsString.Trim(New Char() {"{"c, "}"c, " "c})) & " " & andOrOr & " "
                        Next
                    ElseIf filterType = "int" Then
                        For Each filterValueAsInt As String In filterValues
                            ' Late-bound CInt throws on non-numeric text, and that is caught
                            ' below.
                            Me.sWhere &= Me.createFilterEqualsValue(filterName.Trim, CInt(filterValueAsInt.Trim(New Char() {"{"c, "}"c, " "c}))) & " " & andOrOr & " "
                        Next
                    End If
                End If
                'get rid of last OR/AND
                If Me.sWhere.EndsWith(" " & andOrOr & " ") Then
                    ' Removes the trailing connector. The space it leaves is trimmed on the next
                    ' line before ") And " is added.
                    Me.sWhere = Me.sWhere.Remove(Me.sWhere.LastIndexOf(andOrOr), andOrOr.Length)
                End If
                Me.sWhere = Me.sWhere.Trim & ") And "
                Me.sSelect = Me.createSelect(filterName)
            Next
            'get rid of last AND
            If Me.sWhere <> "" Then
                ' Drops the final "And". Trim then removes the space that was left before it.
                Me.sWhere = Me.sWhere.Remove(Me.sWhere.LastIndexOf("And"), "And".Length).Trim
            End If
            Me.sFrom = fromClause
            Return Me.ToString
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "filterObject::createFilterFromFilterStyleString(ByVal listOfFilterStyleStrings As ArrayList, ByVal fromClause As String)")
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Removes only the first occurrence of the exact equality text. Surrounding connectors and
    ''' parentheses stay in sWhere.
    ''' </summary>
    Public Sub killWhereClause(ByVal filterName As String, ByVal filterValue As String, ByVal delim As String)

        Dim filterFullName As String = createFilterEqualsValue(filterName, filterValue)
        If sWhere.IndexOf(filterFullName) >= 0 Then
            sWhere = sWhere.Remove(sWhere.IndexOf(filterFullName), filterFullName.Length)
        End If

    End Sub

    Public Sub killWhereClause(ByVal filterName As String, ByVal listOfFilterValues As ArrayList, ByVal delim As String)
        Dim filterValue As String
        For Each filterValue In listOfFilterValues
            Dim filterFullName As String = createFilterEqualsValue(filterName, filterValue)
            If sWhere.IndexOf(filterFullName) >= 0 Then
                sWhere = sWhere.Remove(sWhere.IndexOf(filterFullName), filterFullName.Length)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Works on the bare condition, then adds the " Where " prefix back. Example: an empty sWhere
    ''' with values a and b and delim " OR " gives " Where T.C ='a' OR T.C ='b'". An existing
    ''' condition that does not contain the new text becomes "(old)  And (new)".
    ''' </summary>
    Public Function createWhere(ByVal filterName As String, ByVal listOfFilterValues As ArrayList, ByVal delim As String) As String
        Dim filterColumn As String = getTableNameDotColumnName(filterName)
        Dim retStr As String = ""
        If sWhere <> "" AndAlso sWhere.StartsWith(" Where ") Then
            sWhere = sWhere.Substring(" Where ".Length)
        End If
        If sSelect <> "" Then
            For Each filterValue As String In listOfFilterValues
                retStr &= createFilterEqualsValue(filterName, filterValue) & delim
                ' The whole accumulated text is checked against sWhere at positions after 0. If it
                ' is found, the latest value's term is removed from the accumulation.
                If sWhere.IndexOf(retStr) > 0 Then
                    retStr = retStr.Remove(retStr.IndexOf(createFilterEqualsValue(filterName, filterValue) & delim), (createFilterEqualsValue(filterName, filterValue) & delim).Length)
                End If
            Next
            If retStr <> "" Then
                ' Strips the final delimiter. An empty list leaves retStr empty, and sWhere keeps
                ' its current value.
                retStr = retStr.Remove(retStr.LastIndexOf(delim), delim.Length).Trim
                If sWhere <> "" Then
                    If sWhere.IndexOf(retStr) < 0 Then
                        sWhere = "(" & sWhere & ")  And (" & retStr & ")"
                    Else
                        ' The new values are already part of sWhere, which is kept as it is.
                    End If
                Else
                    sWhere = retStr
                End If
            End If
        Else
            MsgBox(StringUtilities.GetStringResource("CannotCreateWhereClauseWithoutSelectClause"), MsgBoxStyle.OkOnly, "filterObject::createWhere()")
        End If
        If sWhere <> "" Then
            sWhere = " Where " & sWhere
        End If
        Return sWhere
    End Function

    ''' <summary>
    ''' Adds this object's select list to the other object's list unless it already appears there as
    ''' a substring. The given object is modified and returned.
    ''' </summary>
    Public Shadows Function selectClausesCombined(ByVal sql As SqlObject) As SqlObject
        With sql
            If .sSelect <> "" Then
                If .sSelect.IndexOf(sSelect) < 0 Then
                    .sSelect &= ", " & sSelect
                End If
            Else
                .sSelect = sSelect
            End If
        End With
        Return sql
    End Function

    ''' <summary>
    ''' Wraps the clauses in parentheses and joins them with the given AND or OR. Nothing is added
    ''' when this WHERE text is empty or already contained in the target.
    ''' </summary>
    Public Shadows Function whereClausesCombined(ByVal sql As SqlObject, ByVal booleanSeparator As String) As SqlObject
        With sql
            Dim selectedFilterWhereClause As String = Me.sWhere
            If selectedFilterWhereClause = "" Then
                'nothing to combine
            ElseIf .sWhere = "" Then
                ' An empty target takes this WHERE text in parentheses.
                .sWhere = "(" & sWhere & ")"
            Else
                If .sWhere.IndexOf(sWhere) < 0 Then
                    'the filter's whereClause is not included yet
                    .sWhere = "(" & .sWhere & ") " & booleanSeparator & " (" & sWhere & ")"
                End If
            End If

        End With
        Return sql
    End Function

    ''' <summary>
    ''' Merges SELECT before WHERE and shows the result in a message box before returning it.
    ''' </summary>
    Public Function applyFilter(ByVal sql As SqlObject, ByVal booleanSeparatorForWhereClause As String) As SqlObject
        sql = Me.selectClausesCombined(sql)
        sql = Me.whereClausesCombined(sql, booleanSeparatorForWhereClause)
        MsgBox(sql)
        Return sql
    End Function

    ''' <summary>
    ''' Produces the text that createFilterFromFilterStyleString parses. Example: "Mode", "or",
    ''' values {a, b}, id 2, not negated gives "Mode = Any of {a , b} filterID = 2". An empty value
    ''' list makes the trailing-comma removal throw. That error is caught and the method returns
    ''' Nothing.
    ''' </summary>
    Function createAFilterStyleString(ByVal filterName As String, ByVal booleanSeparator As String, _
                                      ByVal listOfFilterValues As ArrayList, ByVal filterID As Integer, ByVal Negated As Boolean) As String
        Try
            Dim booleanSeparatorText As String

            ' Case and surrounding spaces are ignored. Anything other than AND or OR throws and
            ' ends up in the catch below.
            Select Case booleanSeparator.ToUpper.Trim
                Case "AND"
                    booleanSeparatorText = "All"
                Case "OR"
                    booleanSeparatorText = "Any"
                Case Else
                    Throw New Exception(String.Format(StringUtilities.GetStringResource("ANDorORExpected"), "filterObject::createAFilterStyleString"))
            End Select

            Dim filterValuesText As String = ""
            Dim value As String = ""
            For Each value In listOfFilterValues
                filterValuesText &= value & " , "
            Next
            filterValuesText = filterValuesText.Remove(filterValuesText.LastIndexOf(", "), ", ".Length).Trim
            If Negated Then
                Return filterName & " = NOT " & booleanSeparatorText & " of {" & filterValuesText & "} filterID = " & filterID
            Else
                Return filterName & " = " & booleanSeparatorText & " of {" & filterValuesText & "} filterID = " & filterID
            End If
        Catch ex As Exception
            MsgBox(ex.Message & ex.StackTrace, MsgBoxStyle.Critical)
            Return Nothing
        End Try
    End Function

#End Region
End Class
