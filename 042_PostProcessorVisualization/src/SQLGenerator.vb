Imports Microsoft.Data.Odbc
Imports Welvevik.VB.Comments
Imports [Global]
Imports [Global].StringUtilities


Public Class SQLGenerator
    Private _sqlSelect, _sqlFrom, _sqlWhere, _sqlGroupBy As String
    Private _sqlHaving, _sqlOrderBy, _sqlStr As String
    Private _dbPath As String
    ''' <summary>
    ''' The base ODBC connection string always ends with "DBQ=" so that a database file path can be
    ''' appended. The constructors append the path directly. The dbPath setter and performQuery(sql,
    ''' dbPath) first cut off everything after the last "DBQ=" and then append the new path, so a
    ''' string ending in "DBQ=old.mdb" becomes "DBQ=new.mdb".
    ''' </summary>
    Private _strCnn As String = "Driver={Microsoft Access Driver (*.mdb)};" + _
                "readonly=0;" + _
                "DBQ="

    Public clausePrefix As String = "sql"


    ''' <summary>
    ''' Maps clause key names ("sqlSelect" through "sqlOrderBy", plus "unit" in the default layout)
    ''' to the column index read from each DataRow by the createSQL* methods. The sqlHashTable and
    ''' dbHashTable properties both read and write this same field.
    ''' </summary>
    Private _sqlHashTable As Hashtable
    'THESE ENUMS REFLECT NO SPECIFIC ORDER AND IS FOR REFERENCE ONLY AND NOT TO BE USED
    Public Enum enumTypeSQLclause
        sqlSelect
        sqlFrom
        sqlWhere
        sqlGroupBy
        sqlHaving
        sqlOrderBy
    End Enum

    Public Property sqlSelect() As String
        Get
            Return Me._sqlSelect
        End Get
        Set(ByVal Value As String)
            Me._sqlSelect = Value
        End Set
    End Property

    Public Property sqlFrom() As String
        Get
            Return Me._sqlFrom
        End Get
        Set(ByVal Value As String)
            Me._sqlFrom = Value
        End Set
    End Property

    Public Property sqlWhere() As String
        Get
            Return Me._sqlWhere
        End Get
        Set(ByVal Value As String)
            Me._sqlWhere = Value
        End Set
    End Property

    Public Property sqlGroupBy() As String
        Get
            Return Me._sqlGroupBy
        End Get
        Set(ByVal Value As String)
            Me._sqlGroupBy = Value
        End Set
    End Property

    Public Property sqlHaving() As String
        Get
            Return Me._sqlHaving
        End Get
        Set(ByVal Value As String)
            Me._sqlHaving = Value
        End Set
    End Property

    Public Property sqlOrderBy() As String
        Get
            Return Me._sqlOrderBy
        End Get
        Set(ByVal Value As String)
            Me._sqlOrderBy = Value
        End Set
    End Property

    Public Property sqlHashTable() As Hashtable
        Get
            Return Me._sqlHashTable
        End Get
        Set(ByVal Value As Hashtable)
            Me._sqlHashTable = Value
        End Set
    End Property

    Public Property sqlStr() As String
        Get
            Return Me._sqlStr
        End Get
        Set(ByVal Value As String)
            Me._sqlStr = Value
        End Set
    End Property

    Public Property dbHashTable() As Hashtable
        Get
            Return Me._sqlHashTable
        End Get
        Set(ByVal Value As Hashtable)
            Me._sqlHashTable = Value
        End Set
    End Property

    Public Property dbPath() As String
        Get
            Return Me._dbPath
        End Get
        Set(ByVal Value As String)
            Me._dbPath = Value
            ' Remove starts just past the last "DBQ=" and takes a count equal to the length of the
            ' remaining tail, so it drops the whole old path. For "...DBQ=a.mdb", the tail "a.mdb"
            ' is 5 characters and all 5 are removed before the new path is appended.
            Me._strCnn = Me._strCnn.Remove(Me._strCnn.LastIndexOf("DBQ=") + 4, Me._strCnn.Substring(Me._strCnn.LastIndexOf("DBQ=") + 4).Length)
            Me._strCnn += Me._dbPath
        End Set
    End Property

    Public Property strCnn() As String
        Get
            Return Me._strCnn
        End Get
        Set(ByVal Value As String)
            Me._strCnn = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Builds the default column layout, in which SELECT text is read from column 2, FROM from
    ''' column 3 and so on up to ORDER BY at 7 and "unit" at 8. A fresh Hashtable is created on each
    ''' call, so the Add calls cannot hit duplicate keys. hashTables.createHastTables() runs only
    ''' after this table is in place.
    ''' </summary>
    Public Sub initialize()
      Me._sqlHashTable = New Hashtable()
      Me._sqlHashTable.Add("sqlSelect", 2)
      Me._sqlHashTable.Add("sqlFrom", 3)
      Me._sqlHashTable.Add("sqlWhere", 4)
      Me._sqlHashTable.Add("sqlGroupBy", 5)
      Me._sqlHashTable.Add("sqlHaving", 6)
      Me._sqlHashTable.Add("sqlOrderBy", 7)
      Me._sqlHashTable.Add("unit", 8)
      hashTables.createHastTables()
    End Sub

    'INITIALIZE THE CONNECTION STRING AS WE create a sqlGenerator
    Public Sub New(ByVal fullPathToDB As String)
      ' At construction time _strCnn still ends in the bare "DBQ=", so a plain append gives a
      ' complete connection string.
      Me._strCnn += fullPathToDB
      Me.initialize()
    End Sub

    Public Sub New(ByVal fullPathToDB As String, ByVal SELECTCLAUSEcolNumber As Integer, _
                                                ByVal FROMCLAUSEcolNumber As Integer, _
                                                ByVal WHERECLAUSEcolNumber As Integer, _
                                                ByVal GROUPBYCLAUSEcolNumber As Integer, _
                                                ByVal HAVINGCLAUSEcolNumber As Integer, _
                                                ByVal ORDERBYCLAUSEcolNumber As Integer)
      Me._strCnn += fullPathToDB
      Me.initialize()
      ' This replaces the default table that initialize just built, so an instance made with this
      ' constructor has the six clause keys but no "unit" entry.
      Me.sqlHashTable = New Hashtable()
      Me.sqlHashTable.Add("sqlSelect", SELECTCLAUSEcolNumber)
      Me.sqlHashTable.Add("sqlFrom", FROMCLAUSEcolNumber)
      Me.sqlHashTable.Add("sqlWhere", WHERECLAUSEcolNumber)
      Me.sqlHashTable.Add("sqlGroupBy", GROUPBYCLAUSEcolNumber)
      Me.sqlHashTable.Add("sqlHaving", HAVINGCLAUSEcolNumber)
      Me.sqlHashTable.Add("sqlOrderBy", ORDERBYCLAUSEcolNumber)
    End Sub

    Public Sub New(ByVal fullPathToDB As String, ByVal sqlFormat As Hashtable)
      Me._strCnn += fullPathToDB
      Me.initialize()
      ' The caller's Hashtable object itself becomes the layout, so later changes the caller makes
      ' to it also change which columns are read. It must contain every clause key that the
      ' createSQL* methods look up.
      Me.sqlHashTable = sqlFormat
    End Sub


    ' the column names of the sqlHashTable contain column numbers not column names
    Private Function getDBVal(ByVal origStr As String, ByVal str As Object, ByVal delimiter As String) As String
      ' Returns the value followed by the delimiter when the value is non-empty and is not already
      ' a substring of origStr. An empty value yields "".
      If str.ToString <> "" Then
        If Me.notAlreadyInString(origStr, str.ToString) Then
          Return str.ToString & delimiter
        End If
      Else
        Return ""
      End If
    End Function


    ''' <summary>
    ''' Only the last occurrence of delim is removed, and any text after it stays in place. "a, b, "
    ''' with "," becomes "a, b " with its trailing space, and "( x ) or " with "or" becomes "( x )
    ''' ".
    ''' </summary>
    Public Function removeLastDelim(ByVal str As String, ByVal delim As String) As String
      If str <> "" Then
        If str.IndexOf(delim) >= 0 Then
          str = str.Remove(str.LastIndexOf(delim), delim.Length)
        End If
      End If
      Return str
    End Function


    ''' <summary>
    ''' Appends to _sqlStr instead of replacing it, so callers must clear _sqlStr first, as
    ''' createSQL(ArrayList, String) does. Clauses come out in standard SQL order, each with its
    ''' keyword and a trailing space, and empty clauses are left out. A select of "a, b" and a from
    ''' of "T" give "Select a, b From T ".
    ''' </summary>
    Private Function combineSQLComp() As String
      If Me._sqlSelect <> "" Then
        Me._sqlStr += "Select " + Me._sqlSelect + " "
      End If
      If Me._sqlFrom <> "" Then
        Me._sqlStr += "From " + Me._sqlFrom + " "
      End If
      If Me._sqlWhere <> "" Then
        Me._sqlStr += "Where " + Me._sqlWhere + " "
      End If
      If Me._sqlGroupBy <> "" Then
        Me._sqlStr += "Group By " + Me._sqlGroupBy + " "
      End If
      If Me._sqlHaving <> "" Then
        Me._sqlStr += "Having " + Me._sqlHaving + " "
      End If
      If Me._sqlOrderBy <> "" Then
        Me._sqlStr += "Order By " + Me._sqlOrderBy + " "
      End If
      Return Me._sqlStr
    End Function

    ''' <summary>
    ''' This is a case-sensitive substring test, not a token test, so "id" counts as present in
    ''' "qryid, x". isTokenIn is the token-level alternative.
    ''' </summary>
    Public Function notAlreadyInString(ByVal origStr As String, ByVal newStr As String) As Boolean
      If origStr.IndexOf(newStr) < 0 Then
        Return True
      Else
        Return False
      End If
    End Function

    ' the origStr is the original String that the attach sub string is to be checked against
    '  to great a separated String, with proper spaces
    Public Function ifNotInStrAttachIt(ByVal origStr As String, ByVal toBeAttachedStr As String, ByVal delim As String) As String
      ' Splits toBeAttachedStr on delim and trims leading spaces from each piece. Pieces that are
      ' not already a token of origStr are appended, each followed by delim and a space. With
      ' origStr "a, b, ", input "b, c" and delim ",", "b" is skipped and the result is "c, ".
      Dim arr() As String
      ReDim arr(toBeAttachedStr.Split(",").Length)
      Dim str As String
      Dim res As String = ""
      arr = toBeAttachedStr.Split(delim)
      For Each str In arr
        str = str.TrimStart(" ")
        ' VB string comparison treats Nothing and "" as equal, so when nothing has been collected
        ' yet every piece is appended without a lookup.
        If origStr <> vbNullString Then
          If Not Me.isTokenIn(origStr, str, delim) Then
            res += str & delim & " "
          End If
        Else
          res += str & delim & " "
        End If

      Next
      Return res
    End Function

    ''' <summary>
    ''' Compares whole trimmed tokens, so "id" does not match a token "qryid". For "a, b, " split on
    ''' ",", the tokens compared are "a", "b" and "".
    ''' </summary>
    Private Function isTokenIn(ByVal origStr As String, ByVal str As String, ByVal delim As String) As Boolean
      Dim tok As String
      For Each tok In origStr.Split(delim)
        If tok.Trim() = str.Trim() Then Return True
      Next
      Return False
    End Function


    ' uses the fromTbl to determine the id or qryID for this table
    '  Requires the tblTableNames to have the table names populated
    Private Function getTableId(ByVal tbl As String) As String
      ' Looks up tblTableNames by its [table Name] column using a bound parameter, with a Nothing
      ' name sent as "". The result is the first column of the first matching row. On any failure,
      ' including no matching row, a message box is shown and the unassigned str is returned as
      ' Nothing, which createSQLFrom(String) checks for.
      Dim cnn As OdbcConnection
      cnn = New OdbcConnection(Me._strCnn)
      Dim cmd As New OdbcCommand
      Dim da As New OdbcDataAdapter
      Dim ds As New DataSet
      Dim str As String
      Dim strQuery As String = "SELECT * FROM tblTableNames WHERE [table Name] = ?"
      Try
        cmd.CommandText = strQuery
        cmd.Parameters.Add(New OdbcParameter("@tblName", If(tbl, "")))
        cmd.Connection = cnn
        da = New OdbcDataAdapter(cmd)
        cnn.Open()
        da.Fill(ds)
        cnn.Close()
        str = ds.Tables(0).Rows(0).Item(0).ToString
      Catch e As System.Exception
        MsgBox(e.Message)
      Finally
        ' Runs even when Fill throws, so the connection is released on the error path. Closing an
        ' already closed OdbcConnection is allowed, so the earlier Close does not conflict with
        ' this one.
        cnn.Close()
      End Try
      Return str
    End Function

    ''' <summary>
    ''' Collects the SELECT column of every row into one comma-separated list, adding only items not
    ''' already present. For rows "a, b" and "b, c", SqlStr becomes "a, b, " and then "a, b, c, ",
    ''' and removeLastDelim gives "a, b, c ". On an exception a message box is shown and the
    ''' function returns Nothing.
    ''' </summary>
    Public Function createSQLSelect(ByVal dt As DataTable) As String
      Dim i As Integer = 0
      Dim SqlStr As String = ""
      Try
        While i < dt.Rows.Count

          If Not dt.Rows(i).Item(Me._sqlHashTable("sqlSelect")).ToString = "" Then
            SqlStr += Me.ifNotInStrAttachIt(SqlStr, dt.Rows(i).Item(Me._sqlHashTable("sqlSelect")), ",")
          End If
          i += 1
        End While
        If SqlStr <> "" Then
          Me._sqlSelect = Me.removeLastDelim(SqlStr, ",")
        Else
          Me._sqlSelect = ""
        End If
        Return Me._sqlSelect
      Catch e As System.Exception
        MsgBox(e.Message, MsgBoxStyle.Critical, "From: SQLGenerator::createSQLSelect(datatable)")
      End Try


    End Function


    ' the createFrom should not be dependent upon a user spaced table as compared to 
    ' the user space for the select clause and perhaps the other clauses
    ' SELECT CLAUSE: is used by the user to add fields and expressions
    ' FROM CLAUSE: not used by the user except for adding tables which indicate 
    '             tables for which the user would like to compute Durtn's
    ' Select: 1 Fld, 2 sum(filedname1)
    ' FROM
    ' WHERE fldn = someval
    ' GROUP BY: 1 Fld, 2 sum(filedname1)
    ' HAVING: 1 Fld, 2 sum(filedname1)
    ' ORDER BY: 1 Fld, 2 sum(filedname1)
    ' In the create SQL function, the result should be same as above, but if no row has been added in 
    ' some of thier clauses then leave it blank
    Public Function createSQLSelect(ByVal dt As DataTable, ByVal fieldDelim As String) As Object
      ' Unlike the comma overload, every row adds " fieldDelim " even when its SELECT cell is
      ' empty. The rows therefore stay positionally separated, and an empty row shows up as an
      ' empty slot between two delimiters. Only the final delimiter is removed.
      Dim i As Integer = 0
      Dim SqlStr As String = ""
      Try
        While i < dt.Rows.Count

          If Not dt.Rows(i).Item(Me._sqlHashTable("sqlSelect")).ToString = "" Then
            SqlStr += Me.ifNotInStrAttachIt(SqlStr, dt.Rows(i).Item(Me._sqlHashTable("sqlSelect")), "")
          End If
          SqlStr += " " & fieldDelim & " "
          i += 1
        End While
        If SqlStr <> "" Then
          Me._sqlSelect = Me.removeLastDelim(SqlStr, fieldDelim)
        Else
          Me._sqlSelect = ""
        End If
        Return Me._sqlSelect
      Catch e As System.Exception
        MsgBox(e.Message, MsgBoxStyle.Critical, "From: SQLGenerator::createSQLSelect(datatable, fieldDelim)")
      End Try


    End Function

    ' uses the table name to populate the fromClause
    Public Function createSQLFrom(ByVal tblName As String) As String
      ' Resolves the FROM clause in two lookups: the table name becomes an id through getTableId,
      ' and that id selects a tblFroms row. The text is then taken from that row's column named by
      ' the "sqlFrom" key. The id is concatenated into the query text. On failure a message box is
      ' shown, _sqlFrom is left as it was, and Nothing is returned.
      Dim cnn As OdbcConnection
      cnn = New OdbcConnection(Me._strCnn)
      Dim cmd As New OdbcCommand
      Dim da As New OdbcDataAdapter
      Dim ds As New DataSet
      Dim j As Integer = 0
      Dim tblId As String = getTableId(tblName)
      Dim strQuery As String = "select * from tblFroms where id = " + tblId
      Try
        ' The query text has already been built, but it runs only after this check, so an
        ' unresolved table name ends here with the FromClauseCreationFailed message.
        If String.IsNullOrEmpty(tblId) Then Throw New System.Exception(StringUtilities.GetStringResource("FromClauseCreationFailed"))
        cmd.CommandText = strQuery
        cmd.Connection = cnn
        da = New OdbcDataAdapter(cmd)
        cnn.Open()
        da.Fill(ds)
        cnn.Close()
        Dim strFrom As String = ""
        Try
          ' Only the first returned row (j is 0) is used. A missing row or column is rethrown as
          ' the FromClauseCreationFailed message, which the outer Catch then displays.
          strFrom += ds.Tables(0).Rows(j).Item(Me.sqlHashTable("sqlFrom")).ToString
        Catch e As Exception
          Throw New System.Exception(StringUtilities.GetStringResource("FromClauseCreationFailed"))
        End Try
        Me._sqlFrom = strFrom
        Return Me._sqlFrom
      Catch e As System.Exception
        MsgBox(e.Message)
      Finally
        cnn.Close()
      End Try
    End Function

    ''' <summary>
    ''' Only the first row's "sqlFrom" cell is read, and it is used as the tblFroms id. The text
    ''' comes from the fixed column 1 of the found row, whereas the String overload uses the
    ''' hashtable column. An empty id clears _sqlFrom. If the found text is empty, _sqlFrom keeps
    ''' its previous value. An empty dt fails at Rows(0) and shows a message box.
    ''' </summary>
    Public Function createSQLFrom(ByVal dt As DataTable) As String
      Dim cnn As OdbcConnection
      cnn = New OdbcConnection(Me._strCnn)
      Dim cmd As New OdbcCommand
      Dim da As New OdbcDataAdapter
      Dim ds As New DataSet
      Try

        If dt.Rows(0).Item(Me.sqlHashTable("sqlFrom")).ToString <> "" Then
          Dim strQuery As String = "select * from tblFroms where id = " + dt.Rows(0).Item(Me.sqlHashTable("sqlFrom")).ToString
          cmd.CommandText = strQuery
          cmd.Connection = cnn
          da = New OdbcDataAdapter(cmd)
          cnn.Open()
          da.Fill(ds)
          cnn.Close()

          Dim j As Integer = 0
          Dim strFrom As String = ""

          Try
            strFrom += ds.Tables(0).Rows(j).Item(1).ToString
          Catch e As System.Exception
            Throw New System.Exception(StringUtilities.GetStringResource(""))
          End Try


          If strFrom <> "" Then
            Me._sqlFrom = strFrom
          End If
        Else
          Me._sqlFrom = ""
        End If
        Return Me._sqlFrom
      Catch e As System.Exception
        MsgBox(e.Message)
      Finally
        cnn.Close()
      End Try
    End Function


    ''' <summary>
    ''' Wraps each distinct non-empty WHERE cell in parentheses and joins the groups with "or". Rows
    ''' "x=1", "y=2" and "x=1" give "( x=1 ) or ( y=2 ) or ", which the final removeLastDelim trims
    ''' to "( x=1 ) or ( y=2 )  ".
    ''' </summary>
    Public Function createSQLWhere(ByVal dt As DataTable) As String
      Dim j As Integer = 0
      Dim s As String = ""

      While j < dt.Rows.Count
        If dt.Rows(j).Item(Me._sqlHashTable("sqlWhere")).ToString <> "" Then

          ' Putting " or " in front of s and wrapping the candidate as " or ( v ) or " makes the
          ' check match a whole earlier group, including the first one. A value that merely
          ' appears inside a longer condition is therefore still added.
          If Me.notAlreadyInString(" or " & s, " or ( " & dt.Rows(j).Item(Me._sqlHashTable("sqlWhere")) & " ) or ") Then
            s += "( "
            s &= dt.Rows(j).Item(Me._sqlHashTable("sqlWhere"))
            s += " ) or "
          End If
        End If
        j += 1
      End While
      If s <> "" Then
        Me._sqlWhere = Me.removeLastDelim(s, "or")
      Else
        Me._sqlWhere = ""
      End If
      Return Me._sqlWhere
    End Function

    ''' <summary>
    ''' Works the same way as the comma overload of createSQLSelect, but has no Try, so exceptions
    ''' reach the caller, where createSQL catches them.
    ''' </summary>
    Public Function createSQLGroupBy(ByVal dt As DataTable) As String
      Dim j As Integer = 0
      Dim s As String = ""
      While j < dt.Rows.Count
        If Not dt.Rows(j).Item(Me._sqlHashTable("sqlGroupBy")).ToString = "" Then
          s += Me.ifNotInStrAttachIt(s, dt.Rows(j).Item(Me._sqlHashTable("sqlGroupBy")), ",")

        End If
        j += 1
      End While
      If s <> "" Then
        Me._sqlGroupBy = Me.removeLastDelim(s, ",")
      Else
        Me._sqlGroupBy = ""
      End If
      Return Me._sqlGroupBy
    End Function

    ''' <summary>
    ''' Builds OR-joined parenthesized groups the same way createSQLWhere does. Here, however, the
    ''' duplicate check is a plain substring test of the raw value against the text built so far, so
    ''' a value that already appears anywhere in it is not added again.
    ''' </summary>
    Public Function createSQLHaving(ByVal dt As DataTable) As String
      Dim j As Integer = 0
      Dim s As String = ""
      While j < dt.Rows.Count
        If dt.Rows(j).Item(Me._sqlHashTable("sqlHaving")).ToString <> "" Then

          If Me.notAlreadyInString(s, dt.Rows(j).Item(Me._sqlHashTable("sqlHaving"))) Then
            s += "( "
            s &= dt.Rows(j).Item(Me._sqlHashTable("sqlHaving"))
            s += " ) or "
          End If
        End If
        j += 1
      End While
      If s <> "" Then
        Me._sqlHaving = Me.removeLastDelim(s, "or")
      Else
        Me._sqlHaving = ""
      End If
      Return Me._sqlHaving
    End Function

    ''' <summary>
    ''' Uses the same comma-merge logic as createSQLGroupBy, but catches its own exceptions and
    ''' shows a message box, returning Nothing.
    ''' </summary>
    Public Function createSQLOrderBy(ByVal dt As DataTable) As String
      Dim j As Integer = 0
      Dim s As String = ""

      Try
        While j < dt.Rows.Count

          If Not dt.Rows(j).Item(Me._sqlHashTable("sqlOrderBy")).ToString = "" Then
            s += Me.ifNotInStrAttachIt(s, dt.Rows(j).Item(Me._sqlHashTable("sqlOrderBy")), ",")

          End If
          j += 1
        End While
        If s <> "" Then
          Me._sqlOrderBy = Me.removeLastDelim(s, ",")
        Else
          Me._sqlOrderBy = ""
        End If
        Return Me._sqlOrderBy
      Catch e As System.Exception

        MsgBox(e.Message, MsgBoxStyle.Critical, "SQLGenerator::createSQLOrderBy(datatable)")
      End Try


    End Function

    'THIS FUNCTION ASSUMES A PASS BY VALUE TBL DESCRIPTION TO WHAT THE qryID
    '   VALUE IS IN THE tblTableNames
    Public Function createSQLSum(ByVal qryID As ArrayList, _
                                        ByVal tbl As String) As String
      Dim dt As New DataTable
      'Adds the Query table to the collection of tables
      '-------This Module extracts the table selection from the combo box
      'This module determines if the qryTable is a calculated value
      'COMMENT SpaceGeneratorDB.vb 1
      Dim objDBConnector As New dbConnector(Me._strCnn)
      dt = objDBConnector.connectToDB(qryID, tbl, "qryID", Me._strCnn)
    End Function

    Public Function createSQLSelect(ByVal qryID As ArrayList, _
                                        ByVal tbl As String) As String
      Dim dt As New DataTable
      'Adds the Query table to the collection of tables
      '-------This Module extracts the table selection from the combo box
      'This module determines if the qryTable is a calculated value
      'COMMENT SpaceGeneratorDB.vb 1
      Dim objDBConnector As New dbConnector(Me._strCnn)
      ' Fetches the rows through dbConnector, keyed on the "qryID" column, and hands them to the
      ' DataTable overload, which also stores the result in _sqlSelect.
      dt = objDBConnector.connectToDB(qryID, tbl, "qryID", Me._strCnn)
      Me._sqlSelect = Me.createSQLSelect(dt)
      Return Me._sqlSelect
    End Function

    'THIS FUNCTION ASSUMES A PASS BY VALUE TBL DESCRIPTION TO WHAT THE qryID
    '   VALUE IS IN THE tblTableNames
    Public Function createSQL(ByVal qryID As ArrayList, _
                                        ByVal tbl As String) As String
      ' Builds every clause into its field, in SQL order, and then joins them with combineSQLComp.
      ' The clause builders pass their results through the fields, so their return values are
      ' ignored here. FROM is resolved from the table name, not from the fetched rows. Builders
      ' that catch their own errors do not abort this method. Other errors show one combined
      ' message and return Nothing.
      Dim dt As New DataTable
      'Adds the Query table to the collection of tables
      '-------This Module extracts the table selection from the combo box
      'This module determines if the qryTable is a calculated value
      'COMMENT SpaceGeneratorDB.vb 1
      Try
        Dim objDBConnector As New dbConnector(Me._strCnn)
        dt = objDBConnector.connectToDB(qryID, tbl, "qryID", Me._strCnn)
        Me.createSQLSelect(dt)
        Me.createSQLFrom(tbl)
        Me.createSQLWhere(dt)
        Me.createSQLGroupBy(dt)
        Me.createSQLHaving(dt)
        Me.createSQLOrderBy(dt)
        ' combineSQLComp appends to _sqlStr, so without this reset a second call would put the
        ' previous statement in front of the new one.
        Me._sqlStr = ""
        Me._sqlStr = Me.combineSQLComp()
        Return Me._sqlStr
      Catch e As System.Exception
        MsgBox(GetStringResource("CannotGenerateSQL") + _
                    vbCrLf + vbCrLf + _
                    GetStringResource("ExceptionErrorMessageIs") + _
                    vbCrLf + e.Message)
      End Try
    End Function


    ' This function determines how the sql tables are populated (updated)
    ' This function must query based on the qryID, table, and field
    Public Function createSQL(ByVal dt As DataTable) As String
      ' Uses the same clause builders as the ArrayList overload, but FROM comes from the first
      ' row's id through createSQLFrom(DataTable). The clauses are collected in an SqlObject,
      ' whose ToString supplies the final text stored in _sqlStr.
      Try
        Dim sqlObj As New SqlObject()
        With sqlObj
          .sSelect = Me.createSQLSelect(dt)
          .sFrom = Me.createSQLFrom(dt)
          .sWhere = Me.createSQLWhere(dt)
          .sGroupBy = Me.createSQLGroupBy(dt)
          .sHaving = Me.createSQLHaving(dt)
          .sOrderBy = Me.createSQLOrderBy(dt)
        End With
        Me._sqlStr = sqlObj.ToString()
        Return Me._sqlStr
      Catch e As System.Exception
        MsgBox(GetStringResource("CannotGenerateSQL") + _
          vbCrLf + vbCrLf + _
          GetStringResource("ExceptionErrorMessageIs") + _
          vbCrLf + e.Message)
      End Try
    End Function

    ''' <summary>
    ''' Runs whatever statement _sqlStr currently holds against _strCnn, so a createSQL call or the
    ''' sqlStr setter must come first. The rows are filled into a new DataTable. On failure a
    ''' message box is shown and Nothing is returned, and the Finally block closes any connection
    ''' that was created.
    ''' </summary>
    Public Function performQuery() As DataTable

      Dim cnn As OdbcConnection = Nothing
      Try

        cnn = New OdbcConnection(Me._strCnn)
        Dim cmd As OdbcDataAdapter = New OdbcDataAdapter(Me._sqlStr, cnn)
        Dim dt As DataTable = New DataTable()

        cnn.Open()
        cmd.Fill(dt)
        cnn.Close()

        Return dt
      Catch e As System.Exception

        MsgBox(e.Message, MsgBoxStyle.Critical, "SQLGenerator::performQuery()")

      Finally
        If cnn IsNot Nothing Then cnn.Close()
      End Try
    End Function

    ''' <summary>
    ''' Runs only when dbPath is non-blank. Otherwise Nothing is returned and both the connection
    ''' string and _sqlStr stay unchanged.
    ''' </summary>
    Public Function performQuery(ByVal sql As String, _
                        ByVal dbPath As String) As DataTable
      Try
        If Not dbPath Is Nothing Then
          If Not dbPath.Trim() = "" Then
            ' Rewrites the path after "DBQ=" the same way the dbPath setter does, but leaves the
            ' _dbPath field alone. The new path remains in _strCnn for all later queries and
            ' clause lookups.
            Me._strCnn = Me._strCnn.Remove(Me._strCnn.LastIndexOf("DBQ=") + 4, _
           Me._strCnn.Substring(Me._strCnn.LastIndexOf("DBQ=") + 4).Length)
            Me._strCnn += dbPath
            Me._sqlStr = sql
            Dim dt As DataTable
            dt = performQuery()
            Return dt
          End If

        End If

      Catch e As System.Exception
        MsgBox(e.Message)
      End Try
    End Function
  End Class
