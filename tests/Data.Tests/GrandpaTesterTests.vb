Imports System.Collections
Imports System.IO
Imports NUnit.Framework
Imports GrandpaTester

''' <summary>016's connectors on the shipped input DB template and on a new Access file (Jet stand-in underneath).</summary>
<TestFixture, Timeout(60000)>
Public Class GrandpaTesterTests

    ''' <summary>
    ''' These are the per-test temporary folder and the copy of the input template inside it;
    ''' CopyTemplate sets both before each test.
    ''' </summary>
    Private dir As String
    Private templateCopy As String

    <SetUp>
    Public Sub CopyTemplate()
        ' A GUID in N format (32 hex digits, no hyphens) gives each test its own folder, so
        ' File.Copy never finds an existing target.
        dir = Path.Combine(Path.GetTempPath(), "DataVbTests" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        templateCopy = Path.Combine(dir, "Input.mdb")
        ' Tests work on a copy so the shipped template is never changed.
        File.Copy(Path.Combine(TestContext.CurrentContext.TestDirectory, "Admin", "DBs", "InputDB_Template.mdb"), templateCopy)
    End Sub

    <TearDown>
    Public Sub RemoveCopy()
        ' Deletes the folder recursively, including any databases a test created.
        Directory.Delete(dir, True)
    End Sub

    <Test>
    Public Sub CreaterMakesTheMissingAccessFileAndWriterAndReaderUseIt()
        Dim newDb As String = Path.Combine(dir, "Results.mdb")
        ' The file does not exist before this call; the File.Exists check below shows that
        ' createDB creates it while running the DDL.
        Dim creater As New DBCreater(newDb, DBConnector.DatabaseType.MSAccessDatabase)
        creater.createDB(New ArrayList From {
            "CREATE TABLE tblRunLog (ID COUNTER CONSTRAINT PK PRIMARY KEY, RunName TEXT(50), Finished YESNO, RunAt DATETIME, TimeStep SHORT)"})
        Dim writer As New DBWriter(newDb, DBConnector.DatabaseType.MSAccessDatabase)
        ' The second insert joins two literals with the Access & operator, so the value reads back
        ' as "second run"; COUNTER numbers the rows 1 and 2.
        writer.actualDBWriter(New ArrayList From {
            "INSERT INTO tblRunLog (RunName, Finished, RunAt, TimeStep) VALUES ('first', True, #3/4/2005#, 1)",
            "INSERT INTO tblRunLog (RunName, Finished, RunAt, TimeStep) VALUES ('second' & ' run', False, #3/5/2005#, 2)"})

        Dim log As DataTable = New DBReader(newDb, DBConnector.DatabaseType.MSAccessDatabase).getAllDBTables().Tables("tblRunLog")

        Assert.IsTrue(File.Exists(newDb))
        Assert.AreEqual(2, log.Rows.Count)
        Assert.AreEqual(New Integer() {1, 2}, New Integer() {CInt(log.Rows(0)("ID")), CInt(log.Rows(1)("ID"))})
        ' The Access column types map to .NET types as YESNO to Boolean, DATETIME to DateTime and
        ' SHORT to Int16.
        Assert.AreEqual(GetType(Boolean), log.Columns("Finished").DataType)
        Assert.AreEqual(GetType(DateTime), log.Columns("RunAt").DataType)
        Assert.AreEqual(GetType(Short), log.Columns("TimeStep").DataType)
        Assert.AreEqual(New DateTime(2005, 3, 4), log.Rows(0)("RunAt"))
        Assert.AreEqual(False, log.Rows(1)("Finished"))
        Assert.AreEqual("second run", log.Rows(1)("RunName"))
    End Sub

    <Test>
    Public Sub SchemaFetcherListsTheTablesButNotTheSavedQueries()
        Dim fetcher As New SchemaFetcher(templateCopy, DBConnector.DatabaseType.MSAccessDatabase)
        Dim names As String() = fetcher.GetTableNames()
        Dim schema As DataSet = fetcher.GetSchemaForAllTablesInDB()

        CollectionAssert.Contains(names, "tblAgeClass")
        ' A saved query must not be listed as a table, and the schema must hold one empty
        ' DataTable for each listed name.
        CollectionAssert.DoesNotContain(names, "qryGCClassifierName")
        Assert.AreEqual(names.Length, schema.Tables.Count)
        Assert.IsTrue(schema.Tables("tblAgeClass").Columns.Contains("AgeClassSize"))
        Assert.AreEqual(0, schema.Tables("tblAgeClass").Rows.Count)
    End Sub

    <Test>
    Public Sub GetAllTablesReadsEveryTableOverOdbcAsOleDbSeesIt()
        Dim fetcher As New SchemaFetcher(templateCopy, DBConnector.DatabaseType.MSAccessDatabase)
        ' The same copy is read once over ODBC with an explicit driver string and once over OLE
        ' DB, and the row counts must match table by table; the table name is the failure message.
        Dim odbc As DataSet = fetcher.GetAllTables("Driver={Microsoft Access Driver (*.mdb)};readonly=0;DBQ=" & templateCopy)
        Dim oledb As DataSet = New DBReader(templateCopy, DBConnector.DatabaseType.MSAccessDatabase).getAllDBTables()

        Assert.AreEqual(oledb.Tables.Count, odbc.Tables.Count)
        For Each table As DataTable In oledb.Tables
            Assert.AreEqual(table.Rows.Count, odbc.Tables(table.TableName).Rows.Count, table.TableName)
        Next
    End Sub

    <Test>
    Public Sub ConnectorRefusesAnEmptyPath()
        ' Assert.Throws requires the exact type Exception, not a subclass, and the whitespace-only
        ' path must be refused with this message.
        Dim ex As Exception = Assert.Throws(Of Exception)(Sub() Call New DBReader(" ", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=").getAllDBTables())
        Assert.AreEqual("Invalid path to DB", ex.Message)
    End Sub
End Class
