Imports [Global].StringUtilities
Imports Microsoft.Data.Odbc
Imports System
Imports System.Collections
Imports System.data

Public Class dbConnector

    Public ReadOnly Property strCnn() As String
        Get
            Return _strCnn
        End Get
    End Property

    Public ReadOnly Property dbPath() As String
        Get
            Return _dbPath
        End Get
    End Property

    Private _strCnn As String = "Driver={Microsoft Access Driver (*.mdb)};readonly=0;DBQ="
    Private _dbPath As String

    Public Sub New(ByVal fullPathToDB As String)
        _dbPath = fullPathToDB
        _strCnn = _strCnn & _dbPath
    End Sub

    Public Sub New(ByVal connectionString As String, ByVal fullPathToDB As String)
        _strCnn = connectionString
        _dbPath = fullPathToDB
        _strCnn = _strCnn & _dbPath
    End Sub

    Private Function getWhereClause(ByVal conditionsToBeApplied As ArrayList, ByVal colName As String) As String
        Dim whereClause As String = ""
        Dim count As Integer = 0
        If colName.IndexOf("[") < 0 Then
            colName = "[" & colName & "]"
        End If
        While count < conditionsToBeApplied.Count
            whereClause = whereClause & colName & " = " & conditionsToBeApplied(count).ToString()
            count += 1
            If count < conditionsToBeApplied.Count Then
                whereClause = whereClause & " or "
            End If
        End While
        Return whereClause
    End Function

    '   /// <summary>
    '   /// Connects to a professionally set up Access Database and returns the entire table specified by "tblName"
    '   /// </summary>
    '   /// <param name="tblName">Name of the table to be fetched</param>
    '   /// <returns>Entire table specified by "tblName"</returns>
    Public Function connectToDB(ByVal tblName As String) As DataTable
        Dim oCon As New OdbcConnection(_strCnn)
        Dim oCmd As OdbcCommand
        Dim oDa As OdbcDataAdapter
        Dim oDs As DataSet
        Dim returnTable As DataTable

        oCmd = New OdbcCommand()
        oDa = New OdbcDataAdapter()
        oDs = New DataSet()

        Try
            If tblName.IndexOf("[") < 0 Then
                tblName = "[" & tblName & "]"
            End If
            Dim sqlStatement As String = "select * From " + tblName

            oCmd.CommandText = sqlStatement
            oCmd.Connection = oCon

            oDa = New OdbcDataAdapter(oCmd)
            oCon.Open()
            oDa.Fill(oDs)
            oCon.Close()

            returnTable = oDs.Tables(0)
        Catch e As Exception
            Throw New Exception(e.Message + ControlChars.NewLine + GetStringResource("dbConnector(string)"))
        Finally
            oCon.Close()
        End Try
        Return returnTable

    End Function


    '   /// <summary>
    '   /// Connects to a professionally set up Access Database and returns the entire tables specified by "tblNames"
    '   /// </summary>
    '   /// <param name="tblNames">ArrayList containing names of tables to be fetched</param>
    '   /// <returns>Entire tables specified by "tblNames"</returns>
    Public Function connectToDB(ByVal tblNames As ArrayList) As DataSet
        Dim oCon As New OdbcConnection(_strCnn)
        Dim oCmd As OdbcCommand
        Dim oDa As OdbcDataAdapter
        Dim oDs As DataSet
        Dim returnTable As DataTable

        oCmd = New OdbcCommand()
        oDa = New OdbcDataAdapter()
        oDs = New DataSet()


        Try
            Dim count As Integer = 0
            Dim sqlStatement As String
            Dim tblName As String
            While count < tblNames.Count
                If oCon.State <> ConnectionState.Open Then
                    oCon.Open()
                End If

                tblName = tblNames(count).ToString()
                If tblName.IndexOf("[") < 0 Then
                    tblName = "[" & tblName & "]"
                End If
                sqlStatement = "select * From " + tblName

                oCmd.CommandText = sqlStatement
                oCmd.Connection = oCon

                oDa = New OdbcDataAdapter(oCmd)
                returnTable = New DataTable()
                oDa.Fill(returnTable)
                returnTable.TableName = tblNames(count).ToString()
                oDs.Tables.Add(returnTable)
                count += 1
            End While
            If oCon.State <> ConnectionState.Closed Then
                oCon.Close()
            End If


        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Critical, GetStringResource("dbConnector(ArrayList)"))
            Return Nothing
        Finally
            oCon.Close()
        End Try


        Return oDs

    End Function

    '   /// <summary>
    '   /// Connects to a professionally set up Access Database and returns the tables specified by "tblNames"
    '   /// </summary>
    '   /// <param name="tblNames">Table names delimited by delim</param>
    '   /// <returns>Entire tables specified by "tblNames"</returns>
    Public Function connectToDB(ByVal tblNames As String, ByVal delim As String) As DataSet
        Dim tableNames() As String = Microsoft.VisualBasic.Strings.Split(tblNames, delim)
        Dim tbls As New ArrayList
        Dim count As Integer

        For count = 0 To tableNames.Length - 1
            tbls.Add(tableNames(count))
        Next count

        Return connectToDB(tbls)
    End Function

    '''' <summary>
    '''' Connects to a professionally set up Access Database and returns the specified rows from the specified table
    '''' </summary>
    '''' <param name="conditionsToBeApplied">Array list containing set of values to be selected from the specified column</param>
    '''' <param name="tblName">Name of the table from which rows need to be fetched</param>
    '''' <param name="colName">Name of the column from which the values need to be searched in "conditionsToBeApplied"</param>
    '''' <returns>Rows from "tblName" whose "colName" column corresponds to any of the values in "conditionsToBeApplied"</returns>
    Public Function connectToDB(ByVal conditionsToBeApplied As ArrayList, ByVal tblName As String, ByVal colName As String) As DataTable
        Dim oCon As New OdbcConnection(_strCnn)
        Dim oCmd As New OdbcCommand()
        Dim oDa As New OdbcDataAdapter()
        Dim oDs As New DataSet()
        Dim returnTable As DataTable


        Try
            Dim whereClause As String = getWhereClause(conditionsToBeApplied, colName).ToString()
            If whereClause <> "" Then
                whereClause = " where " + getWhereClause(conditionsToBeApplied, colName)
            Else
                whereClause = ""
            End If

            Dim fromClause As String
            If tblName.IndexOf("[") < 0 Then
                fromClause = " from [" + tblName + "] "
            Else
                fromClause = " from " + tblName + " "
            End If
            Dim sqlStatement As String = "select *" + fromClause + whereClause

            oCmd.CommandText = sqlStatement
            oCmd.Connection = oCon

            oDa = New OdbcDataAdapter(oCmd)

            oCon.Open()
            oDa.Fill(oDs)
            oCon.Close()

            returnTable = oDs.Tables(0)
        Catch e As Exception
            Throw New Exception(e.Message + ControlChars.NewLine + GetStringResource("dbConnector(arrylist,string,string)"), e)
        Finally
            oCon.Close()
        End Try

        Return returnTable

    End Function

    '''' <summary>
    '''' Connects to a professionally set up Access Database and Executes a sql Query
    '''' </summary>
    '''' <param name="sql">sql statement to be executed on the Database</param>
    '''' <returns>Datatable containing the result of the query</returns>
    Public Function ExecuteQuery(ByVal sql As String) As DataTable
        Dim oCon As New OdbcConnection(_strCnn)
        Dim oCmd As New OdbcCommand()
        Dim oDa As New OdbcDataAdapter()
        Dim oDs As New DataSet()
        Dim returnTable As DataTable

        Try
            oCmd.CommandText = sql
            oCmd.Connection = oCon

            oDa = New OdbcDataAdapter(oCmd)

            oCon.Open()
            oDa.Fill(oDs)
            oCon.Close()

            returnTable = oDs.Tables(0)
        Catch e As Exception
            Throw New Exception(e.Message + ControlChars.NewLine + GetStringResource("dbConnector(arrylist,string,string)"), e)
        Finally
            oCon.Close()
        End Try

        Return returnTable

    End Function


    Public Function connectToDB(ByVal whichRows As ArrayList, ByVal tblName As String, ByVal colName As String, ByVal strCnn As String) As DataTable
        Dim oCon As New OdbcConnection(strCnn)
        Dim oCmd As New OdbcCommand()
        Dim oDa As New OdbcDataAdapter()
        Dim oDs As New DataSet()

        Try
            Dim whereClause As String = getWhereClause(whichRows, colName).ToString()
            If whereClause <> "" Then
                whereClause = " where " + getWhereClause(whichRows, colName)
            Else
                whereClause = ""
            End If

            Dim sqlStatement As String = "select * from " + tblName + whereClause

            oCmd.CommandText = sqlStatement
            oCmd.Connection = oCon
            oDa = New OdbcDataAdapter(oCmd)
            oCon.Open()
            oDa.Fill(oDs)
            oCon.Close()
            Return oDs.Tables(0)

        Catch e As Exception
            Throw New Exception(e.Message + ControlChars.NewLine + GetStringResource("dbConnector(arraylist,string,string,string)"), e)
        Finally
            oCon.Close()
        End Try

        Return Nothing

    End Function

End Class
