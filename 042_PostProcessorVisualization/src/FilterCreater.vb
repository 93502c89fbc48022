' Keeps descriptions for filter values and builds, from the database at visualrulesdbpath, the
' tables that tie filters to SQL text and to categories. FilterValDesc is one shared, lazily
' created table from filter value to description; it ignores blank input, and when a value is
' added twice the first description stays. filterCreater reads the SQL clause rows, splits them by
' filter id, has SQLGenerator turn each filter's clause row into one statement for filterToSQL,
' and groups filter ids by the table id of each _hstCategory entry for categoryToFilterList. The
' ArrayList overloads do the same work on only the rows of the listed filter ids. Failures show a
' MsgBox and leave the affected table as Nothing instead of throwing.
Imports [Global]
Imports PostProcessorVisualization.cCommand
Imports PostProcessorVisualization.dbConnector


''' <summary>
''' This is to store multilingual description of filter
''' values. Only unique entries as filter value and 
''' description should be added.
''' </summary>
''' <remarks></remarks>
Public Class FilterValDesc
    ''' <summary>
    ''' Private, so GetInstance is the only way to obtain an instance.
    ''' </summary>
    Private Sub New()
        _hash = New Hashtable
    End Sub

    Private Shared _instance As FilterValDesc

    ''' <summary>
    ''' Creates the instance on first call and returns that same object on every later call until
    ''' Referesh clears it.
    ''' </summary>
    Public Shared Function GetInstance() As FilterValDesc
        If _instance Is Nothing Then
            _instance = New FilterValDesc
        End If
        Return _instance
    End Function

    ''' <summary>
    ''' Drops the shared instance, so the next GetInstance returns a new, empty table; callers that
    ''' still hold the old object keep its entries.
    ''' </summary>
    Public Sub Referesh()
        _instance = Nothing
    End Sub

    ''' <summary>
    ''' Does nothing when either argument is Nothing or only whitespace. Keys are stored untrimmed,
    ''' so " A" and "A" are different entries.
    ''' </summary>
    Public Sub Add(ByVal filterValue As String, ByVal Desc As String)
        Try
            If Not filterValue Is Nothing AndAlso Not filterValue.Trim = "" Then
                If Not Desc Is Nothing AndAlso Not Desc.Trim = "" Then
                    ' Hashtable.Add throws on a duplicate key; swallowing it here means the first
                    ' description for a value stays and later ones are ignored.
                    Try
                        _hash.Add(filterValue, Desc)
                    Catch e As Exception
                    End Try
                End If
            End If
        Catch e As Exception
            MsgBox(String.Format(StringUtilities.GetStringResource("DescriptionToFilterValueFailed"), vbCrLf & Desc & vbCrLf, filterValue))
        End Try
    End Sub

    ''' <summary>
    ''' Returns "" for a blank value, for an unknown value, and on any error, so callers never
    ''' receive Nothing.
    ''' </summary>
    Public Function GetDescText(ByVal filterValue As String) As String

        Try
            Dim desc As String = ""
            If Not filterValue Is Nothing AndAlso Not filterValue.Trim = "" Then
                ' The Hashtable indexer gives Nothing for a missing key, which the check below
                ' turns into "".
                desc = _hash(filterValue)
            End If

            If Not desc Is Nothing Then
                Return desc
            Else
                Return ""
            End If
        Catch e As Exception
            Return ""
        End Try

    End Function


    Private _hash As Hashtable

End Class

''' <summary>
''' Construction reads the database right away, so a new instance already holds filterToSQL and
''' categoryToFilterList, or Nothing in a table whose build failed.
''' </summary>
Public Class filterCreater
#Region " Filter class variables "
    ''' <summary>
    ''' Marker text searched for in column names to find SQL clause columns. It must be set before
    ''' createFilterHashTables runs, because the clause maps are built from it.
    ''' </summary>
    Public sqlIdentifier As String
#End Region

#Region " Filter class constructor and initialization "
    ''' <summary>
    ''' Replaces every table with a new empty one and then rebuilds both filter maps from all rows.
    ''' Calling it again reads the database again.
    ''' </summary>
    Public Sub myOwnInit()
        'Note the declaration of this datatable. it will be populated by dbconnector's connectToDB() method
        'and will contain data needed by the filter drawer window to replay the complete gui.
        filterToSQL = New Hashtable
        categoryToFilterList = New Hashtable
        dt = New DataTable
        sqlDT = New DataTable
        _sqlClauseHashTable = New Hashtable

        createFilterHashTables()
    End Sub

    Public Sub New()
        ' Assigned before myOwnInit, because building the tables during construction already uses
        ' it.
        sqlIdentifier = "qry"
        Call myOwnInit()
    End Sub
#End Region

#Region " Public declarations "
    Public Property filterToSQL() As Hashtable
        Get
            Return _filterToSQL
        End Get
        Set(ByVal Value As Hashtable)
            _filterToSQL = Value
        End Set
    End Property
    Public Property categoryToFilterList() As Hashtable
        Get
            Return _categoryToFilterList
        End Get
        Set(ByVal Value As Hashtable)
            _categoryToFilterList = Value
        End Set
    End Property
    Public Property dt() As DataTable
        Get
            Return _dt
        End Get
        Set(ByVal Value As DataTable)
            _dt = Value
        End Set
    End Property

    Public Property sqlDT() As DataTable
        Get
            Return _sqlDT
        End Get
        Set(ByVal Value As DataTable)
            _sqlDT = Value
        End Set
    End Property

    ''' <summary>
    ''' After construction this holds the clause-to-column map of the last filter processed, not one
    ''' for every filter.
    ''' </summary>
    Public ReadOnly Property sqlClauseHashTable() As Hashtable
        Get
            Return _sqlClauseHashTable
        End Get
    End Property
#End Region

#Region " Helper functions "
    ''' <summary>
    ''' Fills dt from qryFilters. getDTForCategory filters dt, so this must run first; until then dt
    ''' is the empty table made in myOwnInit.
    ''' </summary>
    Public Function getSnapShotOfFilterDB() As DataTable
        Dim myDBConnector As New dbConnector(visualrulesdbpath)
        dt = myDBConnector.connectToDB("qryFilters")
        Return dt
    End Function

    ''' <summary>
    ''' Returns the rows of dt whose "Table Id" matches categoryId. On error it shows the message
    ''' and returns an empty table.
    ''' </summary>
    Private Function getDTForCategory(ByVal categoryId As String) As DataTable

        Dim dtm As New dtMaker
        Dim tempDT As New DataTable
        Try
            tempDT = dtm.selectRows(dt, "Table Id", categoryId, False)
        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Critical, "filterCreater::getDTForEachCategory(string)")
        End Try
        Return tempDT
    End Function

    Private Function getSQLDTForCategory(ByVal fromTable As DataTable, ByVal categoryId As String) As DataTable

        Dim tempDT As New DataTable
        Dim myDTM As New dtMaker
        Dim delimiter As String = ","
        Dim mycolumnString As String = "qrySelect" & delimiter & _
            "qryFrom" & delimiter & "qryWhere" & delimiter & _
            "qryGroupBy" & delimiter & "qryHaving" & delimiter & "qryOrderBy"

        ' The String delimiter is turned into the Char ',' here, so the split gives the six clause
        ' column names.
        tempDT = myDTM.selectRows(fromTable, mycolumnString.Split(delimiter))
        Return tempDT

    End Function

    ''' <summary>
    ''' Maps each clause column to its index. A column whose name contains sqlIdentifier becomes a
    ''' key with that text replaced by clausePrefix: with "qry", column "qryWhere" at index 2 gives
    ''' clausePrefix &amp; "Where" mapped to 2. Other columns are skipped. Two columns that map to
    ''' the same key make Add throw.
    ''' </summary>
    Private Function createSQLClauseHashTable(ByVal fromDT As DataTable) As Hashtable

        Dim returnSQLClauseHashTable As New Hashtable
        Dim myClauseCreator As New SQLGenerator(visualrulesdbpath)
        Dim col As Integer
        For col = 0 To fromDT.Columns.Count - 1
            ' IndexOf is case-sensitive, so a column named "QryWhere" would not be treated as a
            ' clause.
            If fromDT.Columns(col).ToString.IndexOf(sqlIdentifier) >= 0 Then
                returnSQLClauseHashTable.Add(fromDT.Columns(col).ToString.Replace(sqlIdentifier, myClauseCreator.clausePrefix), col)
            End If
        Next
        Return returnSQLClauseHashTable

    End Function

    ''' <summary>
    ''' Reads the whole of tblFiltersSQL and returns filter id mapped to trimmed SQL, or Nothing
    ''' after a message if any step fails.
    ''' </summary>
    Private Function createFilterToSQLHashTable() As Hashtable

        Try

            Dim returnHashTable As New Hashtable
            Dim myDTMaker As New dtMaker
            Dim myDBConnector As dbConnector
            Dim sqlClauseDT As New DataTable
            Dim delimiter As String
            Dim mycolumnString As String
            Dim row As Integer

            myDBConnector = New dbConnector(visualrulesdbpath)
            sqlClauseDT = myDBConnector.connectToDB("tblFiltersSQL")
            _sqlClauseHashTable = createSQLClauseHashTable(sqlClauseDT)

            Dim distinctFilterIds As New DataTable
            ' There is no "?" in the text, so this is simply a one-element array holding "filter
            ' Id".
            distinctFilterIds = myDTMaker.selectRows(sqlClauseDT, "filter Id".Split("?"))

            delimiter = ","
            mycolumnString = "qrySelect" & delimiter & _
                              "qryFrom" & delimiter & "qryWhere" & delimiter & _
                              "qryGroupBy" & delimiter & "qryHaving" & delimiter & "qryOrderBy"

            For row = 0 To distinctFilterIds.Rows.Count - 1
                ' Takes the clause columns of the rows for the current filter id. The result also
                ' goes into the sqlDT property, so after the loop sqlDT holds the last filter's
                ' clauses.
                sqlDT = myDTMaker.selectRows(sqlClauseDT, "filter Id", distinctFilterIds.Rows(row).Item(0).ToString, mycolumnString, delimiter, True, False)

                'now create a sql statement. for this we need hashtable containg filterId and column index in datatable
                Dim mySQLGenerator As SQLGenerator
                ' Rebuilt for each filter because the column indexes must come from sqlDT's own
                ' columns, not from sqlClauseDT's.
                _sqlClauseHashTable = createSQLClauseHashTable(sqlDT)
                mySQLGenerator = New SQLGenerator(visualrulesdbpath, _sqlClauseHashTable)
                Dim sql As String = mySQLGenerator.createSQL(sqlDT)
                ' The key is the raw cell object, not its string, so lookups must use a value of
                ' the same type. A duplicate id throws here, and the whole table comes back as
                ' Nothing.
                returnHashTable.Add(distinctFilterIds.Rows(row).Item(0), sql.Trim)
            Next

            Return returnHashTable

        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Critical, "filterCreator::createFilterToSQLHashTable(DataTable)")
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Same steps as the overload without arguments, but connectToDB returns only the tblFiltersSQL
    ''' rows whose "filter Id" is in the given list.
    ''' </summary>
    Private Function createFilterToSQLHashTable(ByVal listOfRulesForThisVersion As ArrayList) As Hashtable

        Try

            Dim returnHashTable As New Hashtable
            Dim myDTMaker As New dtMaker
            Dim myDBConnector As dbConnector
            Dim sqlClauseDT As New DataTable
            Dim delimiter As String
            Dim mycolumnString As String
            Dim row As Integer

            myDBConnector = New dbConnector(visualrulesdbpath)
            'connectToDB(ArrayList, tablename (fixed to be tblFiltersSQL), filterId
            '(fixed to be filter Id
            sqlClauseDT = myDBConnector.connectToDB(listOfRulesForThisVersion, "tblFiltersSQL", "filter Id")
            _sqlClauseHashTable = createSQLClauseHashTable(sqlClauseDT)

            Dim distinctFilterIds As New DataTable
            distinctFilterIds = myDTMaker.selectRows(sqlClauseDT, "filter Id".Split("?"))

            delimiter = ","
            mycolumnString = "qrySelect" & delimiter & _
                              "qryFrom" & delimiter & "qryWhere" & delimiter & _
                              "qryGroupBy" & delimiter & "qryHaving" & delimiter & "qryOrderBy"

            For row = 0 To distinctFilterIds.Rows.Count - 1
                sqlDT = myDTMaker.selectRows(sqlClauseDT, "filter Id", distinctFilterIds.Rows(row).Item(0).ToString, mycolumnString, delimiter, True, False)

                'now create a sql statement. for this we need hashtable containg filterId and column index in datatable
                Dim mySQLGenerator As SQLGenerator
                _sqlClauseHashTable = createSQLClauseHashTable(sqlDT)
                mySQLGenerator = New SQLGenerator(visualrulesdbpath, _sqlClauseHashTable)
                Dim sql As String = mySQLGenerator.createSQL(sqlDT)
                returnHashTable.Add(distinctFilterIds.Rows(row).Item(0), sql.Trim)
            Next

            Return returnHashTable

        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Critical, "filterCreator::createFilterToSQLHashTable(DataTable)")
            Return Nothing
        End Try


    End Function

    '1. connect to db (tblFiltersForEachTable) -- returns resultDT
    '2. get distinct category names from main filter list from _hstCategory
    '3. call dtMaker.selectRows(resultDT, _hstCategory.item, filterID) for distinct category names
    '4. filtersForThisCategory would result against each categoryname
    '5. create categoryToFilterList hashtable and add this resultant datatable as arraylist against the key, which is the categoryname
    '6. return categoryToFilterList hashtable
    Private Function createCategoryToFilterListHashTable() As Hashtable

        Try

            Dim tmpDBConnector As New dbConnector(visualrulesdbpath)
            'columns defined in tblFiltersForEachTable
            '(Id     sqlexpression   table Id    filter Id    Filter Type    Filter Operator    filter Value1    filter Value2)
            Dim tmpDT As New DataTable
            Dim tmphst As New Hashtable

            tmpDT = tmpDBConnector.connectToDB("tblFiltersForEachTable")
            Dim myDTMaker As New dtMaker
            Dim tmpAL As New ArrayList
            Dim tmpResultDT As New DataTable
            Dim categoryId As String
            Dim i As Integer
            ' The value stored under each category key, as a string, is matched against "Table
            ' Id". The list keeps the first selected column, "Filter Id", of every matching row as
            ' a string.
            For Each categoryId In _hstCategory.Keys
                tmpResultDT = myDTMaker.selectRows(tmpDT, "Table Id", _hstCategory.Item(categoryId).ToString, "Filter Id", ",", True, False)

                tmpAL = New ArrayList
                For i = 0 To tmpResultDT.Rows.Count - 1
                    tmpAL.Add(tmpResultDT.Rows(i).Item(0).ToString)
                Next
                ' Keys come from a Hashtable's Keys, so each one is unique and this Add cannot
                ' fail on a duplicate.
                tmphst.Add(categoryId, tmpAL)
            Next

            Return tmphst

        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Critical, "filterCreater::createCategoryToFilterListHashTable(datatable)")
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Same as the overload without arguments, but only reads tblFiltersForEachTable rows whose
    ''' "filter Id" is in the given list.
    ''' </summary>
    Private Function createCategoryToFilterListHashTable(ByVal listOfRulesForThisVersion As ArrayList) As Hashtable

        Try

            Dim tmpDBConnector As New dbConnector(visualrulesdbpath)
            'columns defined in tblFiltersForEachTable
            '(Id     sqlexpression   table Id    filter Id    Filter Type    Filter Operator    filter Value1    filter Value2)
            Dim tmpDT As New DataTable
            Dim tmphst As New Hashtable

            tmpDT = tmpDBConnector.connectToDB(listOfRulesForThisVersion, "tblFiltersForEachTable", "filter Id")
            Dim myDTMaker As New dtMaker
            Dim tmpAL As New ArrayList
            Dim tmpResultDT As New DataTable
            Dim categoryId As String
            Dim i As Integer
            For Each categoryId In _hstCategory.Keys
                tmpResultDT = myDTMaker.selectRows(tmpDT, "Table Id", _hstCategory.Item(categoryId).ToString, "Filter Id", ",", True, False)

                tmpAL = New ArrayList
                For i = 0 To tmpResultDT.Rows.Count - 1
                    tmpAL.Add(tmpResultDT.Rows(i).Item(0).ToString)
                Next
                tmphst.Add(categoryId, tmpAL)
            Next

            Return tmphst

        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Critical, "filterCreater::createCategoryToFilterListHashTable(datatable)")
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' Builds the SQL map first, then the category map. Each builder catches its own errors and
    ''' returns Nothing, so one failing does not stop the other.
    ''' </summary>
    Sub createFilterHashTables()

        Dim tmpDT As New DataTable
        Try

            filterToSQL = createFilterToSQLHashTable()
            categoryToFilterList = createCategoryToFilterListHashTable()

        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Critical, "filterCreater::createFilterProperties()")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the two filter maps for only the given filter ids. Unlike myOwnInit it does not
    ''' reset dt, sqlDT or the clause map first.
    ''' </summary>
    Sub createFilterHashTables(ByVal listOfFilterIDsForThisVersion As ArrayList)

        Dim tmpDT As New DataTable
        Try

            filterToSQL = createFilterToSQLHashTable(listOfFilterIDsForThisVersion)
            categoryToFilterList = createCategoryToFilterListHashTable(listOfFilterIDsForThisVersion)

        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Critical, "filterCreater::createFilterProperties()")
        End Try

    End Sub
#End Region

#Region " Private Class level variables "
    'hashtable, where the key is the filterId and the value is the sql statement of that filter
    Private _filterToSQL As Hashtable

    'Hashtable, with key as categoryid, and its value would be arraylist of all relevant filters for that particular category
    Private _categoryToFilterList As Hashtable

    'Datatable containing all the data of filters
    Private _dt As DataTable

    'datatable holding the sql clauses of the filter that is currently processed
    Private _sqlDT As DataTable

    'This hashtable is needed for a dtm method
    Private _sqlClauseHashTable As Hashtable
#End Region

End Class
