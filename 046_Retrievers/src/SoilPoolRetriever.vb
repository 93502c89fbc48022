' Loads the tblSoilPools and tblSoilDef2 tables from a Jet database file into one in-memory
' DataSet and exposes them as DataViews. The constructor and changeDataBase both pick a file path,
' build a connection, make sure both DataTables exist, and then call getSoilPoolInfo. That method
' refills both tables and rebuilds an id-to-name hashtable from the pool rows. All lookups read
' the cached DataSet, so they reflect only the most recent refill.
Imports System.Data.OleDb
Imports System.Text

#Region " SoilPoolRetriever"
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
'   Workfile:   SoilPoolRetriever.vb
'   Purpose:    This file contains information to retrieve data into a  
'               dataset. The dataset is available for lookup in the 
'               property 'SoilPoolDetails(int SoilDefinitionID)'
'               All returns from the dataset are dataviews that allow
'               dataset traversal. To get the number of Soil pool definitions
'               use the property 'SoilPoolCount' (Integer)
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
#End Region

Public Class SoilPoolRetriever

    ''' <summary>
    ''' Default path taken from the global options, with the folder and file name joined without a
    ''' separator; it is kept when a supplied path does not exist.
    ''' </summary>
    Dim _dbPath As String = [Global].Options.getInstance("", True).InputDbPath & [Global].Options.getInstance("", True).InputDbFileName

    Private _ds As New DataSet
    Private _da As OleDbDataAdapter
    Private _cb As OleDbCommandBuilder
    Private _dr As OleDbDataReader
    Private _cn As OleDbConnection
    Private _cmd As OleDbCommand

    ''' <summary>
    ''' The database path is appended directly to this prefix to form the connection string.
    ''' </summary>
    Private _cs As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
    Private _tn As OleDbTransaction
    Private row As DataRow
    ''' <summary>
    ''' Keyed by the pool row's first column as an Integer, with the second column as the value; it
    ''' is rebuilt on every load.
    ''' </summary>
    Private _htSoilPoolNames As New Hashtable

    Private _qrySoilPools As String = "SELECT * FROM tblSoilPools"
    Private _qrySoilDef2 As String = "SELECT * FROM tblSoilDef2"

#Region " Indexer "

    Public ReadOnly Property SoilPoolNamesAndIDs() As DataView
        Get
            Dim SQL As New StringBuilder
            Dim dv As DataView

            dv = New DataView(_ds.Tables("tblSoilPools"))
            Return dv
        End Get
    End Property

    '*******************************************************************************************************
    ' Indexer for soilPools for SVL. Return the dataview by 
    ' passing in the soil pool id
    '*******************************************************************************************************
    Default Public ReadOnly Property SoilPoolDetails(ByVal SoilPoolID As Integer) As DataView
        Get
            Dim SQL As New StringBuilder
            Dim dv As DataView

            dv = New DataView(_ds.Tables("tblSoilDef2"))

            ' For example, SoilPoolID 3 gives the filter "SoilPoolID = 3". Each call builds a new
            ' view, so filters set by different callers don't affect one another.
            dv.RowFilter = SQL.AppendFormat("SoilPoolID = {0}", SoilPoolID).ToString
            Return dv
        End Get
    End Property

#End Region

#Region " Properties "

    Public ReadOnly Property SoilPoolCount() As Integer
        Get
            ' Is zero when the last fill returned no pool rows.
            Return _ds.Tables("tblSoilPools").Rows.Count
        End Get
    End Property

#End Region

#Region " Constructors "
    Sub New(Optional ByVal path As String = "")
        If path = "" Then path = [Global].Options.getInstance("", True).InputDbPath & [Global].Options.getInstance("", True).InputDbFileName
        ' A path that doesn't exist is ignored without any message, and the default path from the
        ' options is used.
        If IO.File.Exists(path) Then _dbPath = path
        _cn = New OleDbConnection(_cs & _dbPath)
        ' Both tables must exist before getSoilPoolInfo runs, because it clears them by name and a
        ' missing table would cause a null reference.
        _ds.Tables.Add(New DataTable("tblSoilDef2"))
        _ds.Tables.Add(New DataTable("tblSoilPools"))
        getSoilPoolInfo()
    End Sub

    Public Sub changeDataBase(ByVal path As String)

        ' If the file is missing, the previous connection is kept and the reload reads the old
        ' database again.
        If (IO.File.Exists(path)) Then
            _dbPath = path
            _cn = New OleDbConnection(_cs & path)

        End If
        If Not _ds.Tables.Contains("tblSoilDef2") Then _ds.Tables.Add(New DataTable("tblSoilDef2"))
        If Not _ds.Tables.Contains("tblSoilPools") Then _ds.Tables.Add(New DataTable("tblSoilPools"))

        getSoilPoolInfo()


    End Sub
#End Region

#Region " Get Dataset Methods "

    Private Sub getSoilPoolInfo()
        ' Cleared first so rows from an earlier load are not kept alongside the new ones.
        _ds.Tables("tblSoilPools").Clear()
        _cmd = New OleDbCommand(_qrySoilPools, _cn)
        _da = New OleDbDataAdapter(_cmd)
        Dim row As DataRow

        Try
            ' A failed fill leaves the table empty and is passed on to the caller.
            _da.Fill(_ds, "tblSoilPools")
        Catch ex As Exception
            Throw
        End Try

        _htSoilPoolNames.Clear()
        For Each row In _ds.Tables("tblSoilPools").Rows
            ' A duplicate id makes Add throw, and a null id makes CInt throw; either one stops the
            ' load before tblSoilDef2 is refilled.
            _htSoilPoolNames.Add(CInt(row(0)), row(1))
        Next


        ' This table is refilled after the pool names, so a failure here leaves the pools loaded
        ' and the definitions empty.
        _ds.Tables("tblSoilDef2").Clear()
        _cmd = New OleDbCommand(_qrySoilDef2, _cn)
        _da = New OleDbDataAdapter(_cmd)

        Try
            _da.Fill(_ds, "tblSoilDef2")
        Catch ex As Exception
            Throw
        End Try
    End Sub

#End Region

End Class
