Option Strict On

Imports System.Data
Imports Microsoft.Data.Odbc
Imports NUnit
Imports NUnit.Framework
Imports TestableDatabaseConnector
Imports System.IO
Imports [Global].Logger



''' <summary>
''' To add further tests (you would had to check that there is nothing broken when you add a new method or a new conditional parameter 
''' that affects the achievement of the desired test result
''' 
''' Test 1 - how is the performance by having a UserControl hosted by another ucontrol hosted by a form?
''' Test 2 - is it normal that almost all the time when a form is empty, there is more free resourses?
''' </summary>
<TestFixture()> _
Public Class dbConnector_Tests

    'next for metapath
    Dim _metaDataTableName As String
    Dim _colInMetaTBLContainingTBLNames As String
    Dim _dbAgent As dbConnector
    Dim _PathToTestDB As String

#Region "SetUp Database"
    ''' <summary>
    ''' SetUp runs before every test, so the database is filled again for each one.
    ''' </summary>
    <SetUp()> Public Sub SetUp()
        _metaDataTableName = "tblMetaDB"
        ' The column name contains a space and is pasted into the query text as is, so the
        ' brackets are required.
        _colInMetaTBLContainingTBLNames = "[Table Name]"
        _PathToTestDB = "C:\cvs\dev\Unified_Tests\DB For Test\Test Access DB.mdb"
        ' The connector must exist before populateTestDB, which reads its strCnn connection
        ' string.
        _dbAgent = New dbConnector(_PathToTestDB)
        populateTestDB()
    End Sub

    ''' <summary>
    ''' TearDown runs after each test.
    ''' </summary>
    <TearDown()> Public Sub TearDown()
        clearTestDB()
    End Sub

    Private Function getAllTableNamesInDB() As ArrayList
        Dim cmd As OdbcCommand
        Dim cnn As OdbcConnection
        Dim da As OdbcDataAdapter
        Dim dt As DataTable
        Dim listOfTableNames As ArrayList
        Try
            dt = New DataTable()
            cmd = New OdbcCommand("Select " & _colInMetaTBLContainingTBLNames & " From " & _metaDataTableName)
            cnn = New OdbcConnection(_dbAgent.strCnn)
            ' The adapter builds its own connection from strCnn and takes only the SQL text
            ' from cmd.
            da = New OdbcDataAdapter(cmd.CommandText, _dbAgent.strCnn)
            cnn.Open()
            da.Fill(dt)
            cnn.Close()
            listOfTableNames = New ArrayList
            Dim i As Integer
            For i = 0 To dt.Rows.Count - 1
                ' Only the first column is read, which is the single column the query selects.
                listOfTableNames.Add(dt.Rows(i).Item(0))
            Next
            Return listOfTableNames
        Catch ex As Exception
            ' On any failure the error is shown in a message box and the function returns
            ' Nothing.
            MsgBox(ex.StackTrace & ControlChars.NewLine & ControlChars.NewLine & ex.Message)
        Finally
            If cnn IsNot Nothing Then cnn.Close()
        End Try
    End Function

    ''' <summary>
    ''' this sub routine should be designed to accomodate any type of table: whether it's one that represents a RRDB Filter or a Descriptor's property or
    ''' any other table related to the applicaiton.
    ''' Basically, this sub routine tries to construct random dataset for the sake of testing.
    ''' </summary>
    Private Sub insertDataToMyDataTable(ByRef dt As DataTable, ByVal numOfRowsToBeAdded As Integer)
        ' One buffer, sized to the column count, is reused for every row.
        Dim arr(dt.Columns.Count - 1) As Object
        'insert data into columns
        Dim i As Integer
        Dim j As Integer

        For i = 0 To numOfRowsToBeAdded - 1
            For j = 0 To dt.Columns.Count - 1
                ' DateTime columns stay Nothing. String columns get a cell tag and other types
                ' get the row index plus the column index, so row 2, column 3 gets "str[2, 3]"
                ' or 5.
                If dt.Columns(j).DataType.ToString.ToUpper <> "system.DateTime".ToUpper Then
                    If dt.Columns(j).DataType.ToString.ToUpper = "system.string".ToUpper Then
                        arr.SetValue("str[" & i & ", " & j & "]", j)
                    Else
                        arr.SetValue(i + j, j)
                    End If
                End If
            Next
            ' A table with no columns gets no rows.
            If arr.Length > 0 Then
                dt.Rows.Add(arr)
            End If
            Array.Clear(arr, 0, arr.Length)
        Next

    End Sub

    ''' <summary>
    ''' this sub routine should populate the test db with data that is expected to be in checked in RRDB.mdb file.
    ''' </summary>
    Private Sub populateTestDB()
        Dim mda As accessWriter.MSAcessWriter = New accessWriter.MSAcessWriter(_PathToTestDB)
        Dim data As ArrayList = New ArrayList
        ' One insert clause is built for each table named in the metadata table, in the order
        ' the rows are returned.
        Dim listOfTableNames As ArrayList = getAllTableNamesInDB()
        Dim listOfSelectSTatetments As ArrayList = New ArrayList()
        Dim sSelect As String
        Dim sCondition As String
        Dim a_Cnn As OdbcConnection = New OdbcConnection(_dbAgent.strCnn)


        a_Cnn.Open()
        Try
        For i As Integer = 0 To listOfTableNames.Count - 1
            data.Add(mda.createInsertClause(listOfTableNames(i).ToString, sSelect, sCondition, ", "))
        Next

        ' All insert clauses are written together in one call after the loop.
        mda.writeToAccess(data)
        Finally
            a_Cnn.Close()
        End Try

    End Sub

    Private Sub clearTestDB()

    End Sub
#End Region

#Region "Test Connections"
    <Test()> Public Sub TestConnectionWtblName()

    End Sub

    <Test()> Public Sub TestConnectionWtblNameNConnectionString()

    End Sub

    <Test()> Public Sub TestConnectionWConditions()

    End Sub

    <Test()> Public Sub TestConnectionWConditionNConnectionString()

    End Sub

#End Region

End Class
