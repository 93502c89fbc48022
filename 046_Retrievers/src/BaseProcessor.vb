' Loads tables from an input database, and optionally from an archive database, into two DataSets,
' and writes single rows back. The DbXmlUtilities.DBUtil helpers do the connecting, querying and
' committing. Both file paths come from the shared [Global].Options instance when the object is
' built, and each load, save or delete opens its own connection and closes it again. A row is
' changed in the cached DataSet first and the whole table is then committed, so the cache matches
' the database only after a successful commit. The archive side exists only when the object is
' constructed with doBothDb True.
Imports System.IO

Public MustInherit Class BaseProcessor

    ''' <summary>
    ''' Filled by setPaths; archiveDbPath stays Nothing unless doBothDb was True.
    ''' </summary>
    Private inputDbPath As String
    Private archiveDbPath As String
    Private _inputDs As DataSet
    Private _archiveDs As DataSet

    Public ReadOnly Property inputPath() As String
        Get
            Return Me.inputDbPath
        End Get
    End Property
    Public ReadOnly Property inputDs() As DataSet
        Get
            Return _inputDs
        End Get
    End Property

    Public ReadOnly Property archiveDs() As DataSet
        Get
            Return _archiveDs
        End Get
    End Property

    ''' <summary>
    ''' With doBothDb False the archive DataSet is never created, so the archive save, delete and
    ''' query methods, and an arcTables list in initQryDb, have no DataSet to work on.
    ''' </summary>
    Public Sub New(ByVal doBothDb As Boolean)
        setPaths(doBothDb)
        _inputDs = New DataSet("Input")
        If doBothDb Then _archiveDs = New DataSet("Archive")

    End Sub

    ''' <summary>
    ''' Calling this again re-reads the options; with doBothDb False the archive path keeps whatever
    ''' value it had.
    ''' </summary>
    Public Sub setPaths(ByVal doBothDb As Boolean)
        Dim opts As [Global].Options = [Global].Options.getInstance("", True)
        inputDbPath = Path.Combine(opts.InputDbPath, opts.InputDbFileName)
        If doBothDb Then
            archiveDbPath = Path.Combine(opts.AiDbPath, opts.AiDbFileName)
        End If
    End Sub

    ''' <summary>
    ''' Either list may be Nothing to skip that database. Each name is loaded with a Select * into a
    ''' DataTable of the same name, and errors are rethrown once the connection is closed.
    ''' </summary>
    Public Sub initQryDb(ByVal inTables() As String, ByVal arcTables() As String)

        Dim Db As String = Nothing
        Dim tbl As String = Nothing
        Dim strQry As String = Nothing

        Dim cn As OleDb.OleDbConnection = Nothing

        If Not inTables Is Nothing Then
            cn = DbXmlUtilities.DBUtil.connectDb(Me.inputDbPath)
            ' Returning here when the input connection fails means the archive tables are not
            ' loaded either.
            If cn Is Nothing Then Return
            Try
                For Each tbl In inTables

                    strQry = "Select * From " & tbl
                    DbXmlUtilities.DBUtil.qryToFillDs(Me.inputDs, cn, tbl, strQry)

                Next

            Catch ex As Exception
                Throw
            Finally
                cn.Close()

            End Try

        End If

        If Not arcTables Is Nothing Then
            cn = DbXmlUtilities.DBUtil.connectDb(Me.archiveDbPath)
            If cn Is Nothing Then Return
            Try
                For Each tbl In arcTables

                    strQry = "Select * from " & tbl
                    DbXmlUtilities.DBUtil.qryToFillDs(Me.archiveDs, cn, tbl, strQry)

                Next

            Catch ex As Exception
                Throw
            Finally
                cn.Close()
            End Try

        End If

    End Sub

    ''' <summary>
    ''' The items must be in column order with the integer key first. A new record is added as a
    ''' row; otherwise the cached row with that key is overwritten. The table is then committed
    ''' through a fresh connection. Items {7, "Pine"} with newRecord False replace the row whose key
    ''' is 7. Any exception, such as a missing table or key, is swallowed and gives False.
    ''' </summary>
    Public Function saveArchiveRecord(ByVal tblName As String, ByVal archStandInitItems() As Object, _
                        ByVal newRecord As Boolean) As Boolean

        Dim ok As Boolean = False
        Try
            Dim dr As DataRow = Nothing

            If newRecord Then
                dr = _archiveDs.Tables(tblName).NewRow
                dr.ItemArray = archStandInitItems
                _archiveDs.Tables(tblName).Rows.Add(dr)
            Else
                Dim keyId As Integer = CInt(archStandInitItems(0))
                dr = DbXmlUtilities.DBUtil.getOneRecordRowByKeyId(_archiveDs, tblName, keyId)
                dr.ItemArray = archStandInitItems
            End If


            Dim cn As OleDb.OleDbConnection
            cn = DbXmlUtilities.DBUtil.connectDb(Me.archiveDbPath)

            If Not cn Is Nothing AndAlso cn.State = ConnectionState.Open Then
                ok = DbXmlUtilities.DBUtil.commitTable(_archiveDs, cn, tblName)
                cn.Close()
            End If
            ' Only a new row is taken back out of the cache when the commit fails; an overwritten
            ' row keeps its new values in the cache.
            If Not ok And newRecord Then
                dr.Delete()
                dr.AcceptChanges()
            End If

        Catch ex As Exception

        End Try
        Return ok
    End Function

    ''' <summary>
    ''' Same steps as saveArchiveRecord, against the input DataSet and database.
    ''' </summary>
    Public Function saveInputRecord(ByVal tblName As String, ByVal inputStandInitItems() As Object, _
                        ByVal newRecord As Boolean) As Boolean

        Dim ok As Boolean = False
        Try
            Dim dr As DataRow = Nothing
            If newRecord Then
                dr = _inputDs.Tables(tblName).NewRow
                dr.ItemArray = inputStandInitItems
                _inputDs.Tables(tblName).Rows.Add(dr)
            Else
                Dim keyId As Integer = CInt(inputStandInitItems(0))
                dr = DbXmlUtilities.DBUtil.getOneRecordRowByKeyId(_inputDs, tblName, keyId)
                dr.ItemArray = inputStandInitItems
            End If


            Dim cn As OleDb.OleDbConnection
            cn = DbXmlUtilities.DBUtil.connectDb(Me.inputDbPath)

            If Not cn Is Nothing AndAlso cn.State = ConnectionState.Open Then
                ok = DbXmlUtilities.DBUtil.commitTable(_inputDs, cn, tblName)
                cn.Close()
            End If
            If Not ok And newRecord Then
                dr.Delete()
                dr.AcceptChanges()
            End If

        Catch ex As Exception

        End Try
        Return ok
    End Function

    ''' <summary>
    ''' True only when the connection opened and delRecord reported success; the connection is
    ''' closed either way.
    ''' </summary>
    Public Function deleteArchiveRecord(ByVal tblName As String, ByVal keyId As Integer) As Boolean
        Dim cn As OleDb.OleDbConnection = Nothing
        Dim ok As Boolean = False

        cn = DbXmlUtilities.DBUtil.connectDb(archiveDbPath)

        If Not cn Is Nothing AndAlso cn.State = ConnectionState.Open AndAlso _
        DbXmlUtilities.DBUtil.delRecord(_archiveDs, cn, tblName, keyId) Then
            ok = True
        End If
        If Not cn Is Nothing Then cn.Close()

        Return ok

    End Function

    ''' <summary>
    ''' Input-side twin of deleteArchiveRecord.
    ''' </summary>
    Public Function deleteInputRecord(ByVal tblName As String, ByVal keyId As Integer) As Boolean
        Dim cn As OleDb.OleDbConnection = Nothing
        Dim ok As Boolean = False

        cn = DbXmlUtilities.DBUtil.connectDb(inputDbPath)

        If Not cn Is Nothing AndAlso cn.State = ConnectionState.Open AndAlso _
        DbXmlUtilities.DBUtil.delRecord(_inputDs, cn, tblName, keyId) Then
            ok = True
        End If
        If Not cn Is Nothing Then cn.Close()

        Return ok

    End Function

    ''' <summary>
    ''' Each row is marked deleted and the table is committed straight away, one commit per row; a
    ''' failed commit restores that row. The result is True if any commit succeeded: with three rows
    ''' where only the second fails, it is True and the second row is back. A connection that cannot
    ''' be opened, or any exception, gives False.
    ''' </summary>
    Public Function delRowsInInputDb(ByRef ds As DataSet, ByVal tblName As String, ByRef rows() As DataRow) As Boolean
        Dim ok As Boolean = False
        Try
            Dim cn As OleDb.OleDbConnection
            cn = DbXmlUtilities.DBUtil.connectDb(Me.inputDbPath)
            If cn.State = ConnectionState.Open Then
                For Each dr As DataRow In rows
                    dr.Delete()
                    If DbXmlUtilities.DBUtil.commitTable(ds, cn, tblName) Then
                        ok = True
                    Else
                        dr.RejectChanges()
                    End If
                Next
                cn.Close()
            End If

        Catch ex As Exception

        End Try

        Return ok
    End Function
    ''' <summary>
    ''' Returns the number of steps in the node path
    ''' </summary>
    ''' <param name="fullPath">The full path</param>
    Public Function getNodePathSteps(ByVal fullPath As String) As Integer

        Dim Steps As Integer = 0

        Dim sepArray() As Char = {"\"c}
        Dim arr() As String

        ' Splits on backslash only and counts the pieces, empty ones included: "a\b\c" gives 3,
        ' "a\b\" also gives 3, and an empty string gives 1.
        arr = fullPath.Split(sepArray)
        Steps = arr.Length
        Return Steps


    End Function

    ''' <summary>
    ''' Fills tblName in the chosen DataSet with the caller's own query and swallows errors; inputDb
    ''' False needs the archive DataSet.
    ''' </summary>
    Public Sub queryOnSpecial(ByVal inputDb As Boolean, ByVal tblName As String, ByVal qrystr As String)

        Dim cn As OleDb.OleDbConnection = Nothing


        Try
            If inputDb Then
                cn = DbXmlUtilities.DBUtil.connectDb(inputDbPath)
                DbXmlUtilities.DBUtil.qryToFillDs(inputDs, cn, tblName, qrystr)
            Else
                cn = DbXmlUtilities.DBUtil.connectDb(archiveDbPath)
                DbXmlUtilities.DBUtil.qryToFillDs(archiveDs, cn, tblName, qrystr)
            End If

        Catch ex As Exception

        Finally
            ' cn stays Nothing if connectDb threw.
            If Not cn Is Nothing Then cn.Close()

        End Try

    End Sub

End Class
