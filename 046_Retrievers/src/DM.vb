Option Compare Text
Option Strict On

Imports Logger
Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Globalization
Imports System.Windows.Forms
Imports [Global].StringUtilities
Imports [Global]

#Region " DM "

''' <summary>
''' Loads one disturbance matrix, chosen by _dmid and _sid, into an in-memory dataset and writes
''' edits back. Default tables come from the AI database, all others from the input database.
''' </summary>
Public Class DM

#Region " Field "
    ''' <summary>
    ''' Interanl table string names
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum table
        ''' <summary>
        ''' Member names are used verbatim as the Access table name in SELECT and as the DataSet
        ''' table name, and update rebuilds them as "tbl" plus its argument, so renaming a member
        ''' breaks both.
        ''' </summary>
        tblDMValuesLookup
        tblDM
        tblDMStructure
        tblSourceName
        tblSinkName
        tblDMDefault
        tblDMValuesLookUpDefault
    End Enum

#End Region

#Region " Variables "
    ''' <summary>
    ''' data path of input db
    ''' </summary>
    ''' <remarks></remarks>
    Private _dbPath As String = Global.Global.Options.getInstance("", True).InputDbPath & Global.Global.Options.getInstance("", True).InputDbFileName
    Private _aidbPath As String = Global.Global.Options.getInstance("", True).AiDbPath & Global.Global.Options.getInstance("", True).AiDbFileName
    ''' <summary>
    ''' Conntection to db
    ''' </summary>
    ''' <remarks></remarks>
    Private _dbConnection As OleDbConnection = Nothing
    ''' <summary>
    ''' track if connected to db
    ''' </summary>
    ''' <remarks></remarks>
    Private _dbConnected As Boolean = False
    ''' <summary>
    ''' ole db connection string
    ''' </summary>
    ''' <remarks></remarks>
    Private _dbConnetionStr As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
    ''' <summary>
    ''' db datasets
    ''' </summary>
    ''' <remarks></remarks>
    Private _dbDM As New DataSet("DM")
    ''' <summary>
    ''' dm id and structure id
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly _dmid, _sid As String
#End Region

#Region " Methods "

    ''' <summary>
    ''' initialization
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(ByVal dmid As String, ByVal sid As String)
        _dmid = dmid
        _sid = sid

    End Sub

    ''' <summary>
    ''' id as a numeric sql literal
    ''' </summary>
    ''' <param name="id"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function sqlId(ByVal id As String) As String
        Dim value As Long
        ' NumberStyles.Integer allows surrounding spaces and a leading sign, so " 42 " gives 42
        ' and "-7" gives -7. "4.2", "abc" or a value beyond Long range gives NULL, and "= NULL"
        ' matches no rows, so the table loads empty instead of failing.
        If Long.TryParse(id, NumberStyles.Integer, CultureInfo.InvariantCulture, value) Then
            Return value.ToString(CultureInfo.InvariantCulture)
        End If
        Return "NULL"
    End Function

    ''' <summary>
    ''' fill dataset
    ''' </summary>
    ''' <param name="tbl"></param>
    ''' <remarks></remarks>
    Private Sub fill(ByVal tbl As table)
        Dim selectStr As String = "SELECT * FROM " & tbl.ToString

        ' Setup Select Query 
        'Make sure IDs are populated 
        If Not (_dmid Is Nothing Or _sid Is Nothing) Then
            Select Case tbl
                Case Retrievers.DM.table.tblDM
                    selectStr = selectStr & " where DMID = " & sqlId(_dmid)
                Case Retrievers.DM.table.tblDMValuesLookup
                    selectStr = selectStr & " where DMID = " & sqlId(_dmid)
                Case Retrievers.DM.table.tblDMDefault
                    selectStr = selectStr & " where DefaultDMID = " & sqlId(_dmid)
                Case Retrievers.DM.table.tblDMValuesLookUpDefault
                    selectStr = selectStr & " where DefaultDMID = " & sqlId(_dmid)
                Case Retrievers.DM.table.tblSinkName
                    selectStr = selectStr & " where DMStructureID = " & sqlId(_sid) & " Order by column asc"
                Case Retrievers.DM.table.tblSourceName
                    selectStr = selectStr & " where DMStructureID = " & sqlId(_sid) & " Order by row asc"
                Case Else
                    selectStr = selectStr & " where DMStructureID = " & sqlId(_sid) & " Order by row asc"
            End Select
        End If
        'Connect to appropriate db 
        If Not _dbConnected Then
            Select Case tbl
                Case Retrievers.DM.table.tblDM, Retrievers.DM.table.tblDMValuesLookup, Retrievers.DM.table.tblSinkName, Retrievers.DM.table.tblSourceName
                    connectDatabase(_dbPath)
                Case Retrievers.DM.table.tblDMDefault, Retrievers.DM.table.tblDMValuesLookUpDefault
                    connectDatabase(_aidbPath)
                Case Else
                    connectDatabase(_dbPath)
            End Select
        End If

        Try
            ' fill with table 
            Dim da As OleDbDataAdapter
            Dim cm As OleDbCommand
            cm = New OleDbCommand(selectStr, _dbConnection)
            da = New OleDbDataAdapter(cm)

            'ensure table exist in dataset 
            If _dbDM.Tables(tbl.ToString) Is Nothing Then
                _dbDM.Tables.Add(tbl.ToString)
            End If

            'fill 
            _dbDM.Tables(tbl.ToString).Clear()
            da.Fill(_dbDM, tbl.ToString)
            ' The key is set after Fill, so duplicate values across the first three columns make
            ' it throw; like other errors here, that is written to the console and rethrown.
            If tbl = DM.table.tblDMValuesLookup OrElse tbl = table.tblDMValuesLookUpDefault Then
                'set primary key
                With _dbDM.Tables(tbl.ToString)
                    .PrimaryKey = New DataColumn() {.Columns(0), .Columns(1), .Columns(2)}
                End With
            End If
            _dbConnection.Close()
        Catch ex As Exception
            System.Console.WriteLine(getStringResource("RetrDMSomethingWrong") & CInt(tbl) & vbLf & ex.ToString & vbLf & _
            ex.StackTrace & vbLf & selectStr)
            Throw
        Finally
            _dbConnected = False
        End Try

    End Sub

    ''' <summary>
    ''' connect to db
    ''' </summary>
    ''' <param name="path"></param>
    ''' <remarks></remarks>
    Private Sub connectDatabase(ByVal path As String)
        If File.Exists(path) Then
            _dbConnection = New OleDbConnection(_dbConnetionStr & path)
            If _dbConnection Is Nothing Then
                Log.getInstance.showMessage(getStringResource("RetrDMNoConnection"), _
                getStringResource("RetrDMDBConnection"), _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' get requested table
    ''' </summary>
    ''' <param name="tbl"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Function gettbl(ByVal tbl As table, Optional ByVal clear As Boolean = False) As DataTable
        ' Refills when asked, when the table is missing or when it has no rows, so an empty matrix
        ' is queried on every call, and any refill drops unsaved edits.
        If clear Or _dbDM.Tables(tbl.ToString) Is Nothing OrElse _dbDM.Tables(tbl.ToString).Rows.Count = 0 Then
            fill(tbl)
        End If

        Return _dbDM.Tables(tbl.ToString)

    End Function

    ''' <summary>
    ''' cancel
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub cancel()
        ' Reverts every table to its state after the last Fill or successful update, since both
        ' accept changes by default.
        _dbDM.RejectChanges()
    End Sub

    ''' <summary>
    ''' save dataset to db
    ''' </summary>
    ''' <param name="tbl"></param>
    ''' <remarks></remarks>
    Public Sub update(ByVal tbl As String)
        ' tbl is the name without its prefix, such as "DMValuesLookup" for tblDMValuesLookup. It
        ' must name a table already filled; otherwise mytable is Nothing and Update fails.
        Dim updateStr As String = "SELECT * FROM tbl" & tbl
        'Make sure IDs are poluted 
        If Not (_dmid Is Nothing Or _sid Is Nothing) Then
            'base updateStr on variables dm id and structure id 
            If tbl = "DM" Or tbl = "DMValuesLookup" Then
                updateStr = updateStr & " where DMID = " & sqlId(_dmid)
            ElseIf tbl = "DMDefault" OrElse tbl = "DMValuesLookUpDefault" Then
                updateStr = updateStr & " where DefaultDMID = " & sqlId(_dmid)
            Else
                updateStr = updateStr & " where DMStructureID = " & sqlId(_sid)
            End If
        End If

        'connect to db 
        If Not _dbConnected Then
            If tbl = "DMDefault" OrElse tbl = "DMValuesLookUpDefault" Then
                connectDatabase(_aidbPath)
            Else
                connectDatabase(_dbPath)
            End If
        End If
        'import table from db 
        Try
            Dim da As OleDbDataAdapter
            Dim cm As OleDbCommand
            Dim cb As OleDbCommandBuilder
            cm = New OleDbCommand(updateStr, _dbConnection)
            da = New OleDbDataAdapter(cm)
            ' The builder derives INSERT, UPDATE and DELETE from this SELECT; updates and deletes
            ' need a primary key on the source table.
            cb = New OleDbCommandBuilder(da)
            Dim mytable As DataTable = _dbDM.Tables("tbl" & tbl)

            da.Update(mytable)

            _dbConnection.Close()
        Catch ex As Exception
            ' Errors are only shown to the user, not rethrown, so the caller cannot tell whether
            ' the save succeeded.
            Log.getInstance.showMessage(ex.ToString & vbLf & ex.StackTrace)
        Finally
            _dbConnected = False
        End Try
    End Sub
#End Region

End Class

#End Region
