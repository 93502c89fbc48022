Option Strict On

''' <summary>
''' Opens one ODBC or OLE DB connection in the constructor and keeps it for the object's life. The
''' connection string is the driver prefix followed directly by the database path.
''' </summary>
Public Class DBConnector

    ''' <summary>
    ''' The types of db connectors. 
    ''' </summary>
    ''' <remarks>Currently we support 5 databases.</remarks>
    Public Enum DatabaseType
        MSAccessDatabase
        Excel
        Oracle
        MySQL
        MSSQLServer
    End Enum
    Public Enum connectionType
        oledb
        odbc
    End Enum

    Private Const consODBCMSAccessConnectionString As String = "Driver={Microsoft Access Driver (*.mdb)};" _
            & "readonly=0;DBQ="
    Private Const consODBCExcellConnectionString As String = "Driver={Microsoft Excel Driver (*.xls)};DBQ="
    Private Const consODBCSQLServerConnectionString As String = ""
    Private Const consODBCOracleConnectionString As String = ""
    Private Const consODBCMySQLConnectionString As String = ""

    Private Const consOLEDBMSAccessConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;" _
            & "Persist Security Info=False;Data Source="
    Private Const consOLEDBExcellConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;" _
            & "Extended Properties=Excel 8.0;Data Source="
    Private Const consOLEDBSQLServerConnectionString As String = ""
    Private Const consOLEDBCOracleConnectionString As String = ""
    Private Const consOLEDBMySQLConnectionString As String = ""

    Private _dbPath As String
    Private _dbConnectionInfo As String
    Private _cnODBC As Microsoft.Data.Odbc.OdbcConnection
    Private _cnOLEDB As OleDb.OleDbConnection
    Private _openConnection As connectionType


    Private _cmdODBC As Microsoft.Data.Odbc.OdbcCommand
    Private _cmdOLEDB As OleDb.OleDbCommand

    Private Const msgInvalidConnectionString As String = "Invalid path to DB"
    Private Const msgConnectionAlreadyOpened As String = "DB connector is already connected"
    Private Const msgConnectionAlreadyClosed As String = "DB connector is already closed"

    Friend ReadOnly Property dbPath() As String
        Get
            Return _dbPath
        End Get
    End Property
    Friend ReadOnly Property dbConnectionInfo() As String
        Get
            Return _dbConnectionInfo
        End Get
    End Property
    Public ReadOnly Property dbConnectionString() As String
        Get
            ' The prefix ends in "DBQ=" or "Data Source=", so the path is appended with no
            ' separator. For example, the Jet prefix plus "results.mdb" gives a complete OLE DB
            ' connection string.
            Return _dbConnectionInfo & _dbPath
        End Get
    End Property

    Public ReadOnly Property getODBCCMD() As Microsoft.Data.Odbc.OdbcCommand
        Get
            Return _cmdODBC
        End Get
    End Property
    Public ReadOnly Property getOLEDBCMD() As OleDb.OleDbCommand
        Get
            Return _cmdOLEDB
        End Get
    End Property

    Public ReadOnly Property getODBCConnection() As Microsoft.Data.Odbc.OdbcConnection
        Get
            Return _cnODBC
        End Get
    End Property
    Public ReadOnly Property getOLEDBConnection() As OleDb.OleDbConnection
        Get
            Return _cnOLEDB
        End Get
    End Property
    Public ReadOnly Property getOpenConnection() As connectionType
        Get
            Return _openConnection
        End Get
    End Property
    Private Function getSelfGeneratedConnectionString(ByVal dbType As DatabaseType, _
                        ByVal cnType As connectionType) As String
        ' Only Excel and MSAccessDatabase map to a prefix. Any other DatabaseType falls through
        ' and returns Nothing, so the connection string becomes the bare path.
        Select Case dbType
            Case DatabaseType.Excel
                Select Case cnType
                    Case connectionType.odbc
                        Return consODBCExcellConnectionString
                    Case connectionType.oledb
                        Return consOLEDBExcellConnectionString
                End Select
            Case DatabaseType.MSAccessDatabase
                Select Case cnType
                    Case connectionType.odbc
                        Return consODBCMSAccessConnectionString
                    Case connectionType.oledb
                        Return consOLEDBMSAccessConnectionString
                End Select
        End Select
    End Function

    ''' <summary>
    ''' Only the connection object matching cnType is created and the other stays Nothing, so
    ''' callers should use the getter that matches getOpenConnection.
    ''' </summary>
    Private Sub SetUpConnection(ByVal cnType As connectionType)
        Try
            Select Case cnType
                Case connectionType.odbc
                    _cnODBC = New Microsoft.Data.Odbc.OdbcConnection(dbConnectionString)
                    _cnODBC.Open()
                    _openConnection = connectionType.odbc
                Case connectionType.oledb
                    _cnOLEDB = New OleDb.OleDbConnection(dbConnectionString)
                    _cnOLEDB.Open()
                    _openConnection = connectionType.oledb
            End Select
        Catch ex As Exception
            ' An open failure is written to the console and then rethrown, so the constructor
            ' fails. _openConnection then keeps its earlier value, which for a new object
            ' is oledb, the enum's zero value.
            Console.WriteLine(ex.StackTrace & vbNewLine & vbNewLine & ex.Message, _
                    MsgBoxStyle.Critical)
            Throw
        End Try
    End Sub


    Private Sub SetUpCommandString(ByVal commandString As String, _
                                    ByVal cntype As connectionType)
        Select Case cntype
            Case connectionType.odbc
                ' The command is bound to the connection made by SetUpConnection, so this must run
                ' after it.
                _cmdODBC = New Microsoft.Data.Odbc.OdbcCommand(commandString, _cnODBC)
            Case connectionType.oledb
                _cmdOLEDB = New OleDb.OleDbCommand(commandString, _cnOLEDB)
        End Select
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="fullPathToDB">The full path to the database</param>
    ''' <param name="connectionInfo">Required for Oracle and MySQL DB (directly from the control panel).
    ''' Can leave as blank for MS Access and Excel. Use <see cref="DatabaseType"></see> to get the connectionInfo</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal fullPathToDB As String, ByVal connectionInfo As String, _
                    ByVal cnType As connectionType)
        ' A blank or whitespace-only path or connection info throws before any connection is
        ' attempted. Because Or evaluates both sides, a Nothing in either argument throws
        ' NullReferenceException from Trim instead.
        If fullPathToDB.Trim = "" Or connectionInfo.Trim = "" Then _
            Throw New Exception(msgInvalidConnectionString)
        _dbPath = fullPathToDB
        _dbConnectionInfo = connectionInfo
        SetUpConnection(cnType)
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="fullPathToDB">The full path to the database</param>
    ''' <param name="connectionType">Only use this constructor if you are connecting to a MS Access or Excel
    ''' database</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal fullPathToDB As String, ByVal connectionType As DatabaseType, _
                  ByVal cnType As connectionType)
        ' Only the path is checked here; the prefix comes from getSelfGeneratedConnectionString.
        If fullPathToDB.Trim = "" Then _
            Throw New Exception(msgInvalidConnectionString)
        _dbPath = fullPathToDB
        _dbConnectionInfo = getSelfGeneratedConnectionString(connectionType, cnType)
        SetUpConnection(cnType)
    End Sub

    ''' <summary>
    ''' Constructor. Auto-creates a database connection command
    ''' </summary>
    ''' <param name="fullPathToDB">The full path to the database</param>
    ''' <param name="connectionInfo">Required for Oracle and MySQL DB (directly from the control panel).
    ''' Can leave as blank for MS Access and Excel. Use <see cref="DatabaseType"></see> to get the connectionInfo</param>
    ''' <param name="commandText">The SQL command associated with the DB connection</param>
    ''' <remarks>Auto-creates a database connection command</remarks>
    Public Sub New(ByVal fullPathToDB As String, ByVal connectionInfo As String, _
                  ByVal commandText As String, _
                  ByVal cnType As connectionType)
        If fullPathToDB.Trim = "" Or connectionInfo.Trim = "" Then _
            Throw New Exception(msgInvalidConnectionString)
        _dbPath = fullPathToDB
        _dbConnectionInfo = connectionInfo
        SetUpConnection(cnType)
        SetUpCommandString(commandText, cnType)
    End Sub

    ''' <summary>
    ''' Constructor. Auto-creates a database connection command
    ''' </summary>
    ''' <param name="fullPathToDB">The full path to the database</param>
    ''' <param name="connectionType">Only use this constructor if you are connecting to a MS Access or Excel
    ''' database</param>
    ''' <param name="commandText">The SQL command associated with the DB connection</param>
    ''' <remarks>Auto-creates a database connection command</remarks>
    Public Sub New(ByVal fullPathToDB As String, ByVal connectionType As DatabaseType, _
                  ByVal commandText As String, _
                  ByVal cnType As connectionType)
        If fullPathToDB.Trim = "" Then _
            Throw New Exception(msgInvalidConnectionString)
        _dbPath = fullPathToDB
        _dbConnectionInfo = getSelfGeneratedConnectionString(connectionType, cnType)
        SetUpConnection(cnType)
        SetUpCommandString(commandText, cnType)
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="fullPathToDB">The full path to the database</param>
    ''' <param name="connectionInfo">Required for Oracle and MySQL DB (directly from the control panel).
    ''' Can leave as blank for MS Access and Excel. Use <see cref="DatabaseType"></see> to get the connectionInfo</param>
    ''' <param name="cmd">The OdbcCommand to associate with the DB connection</param>
    ''' <remarks>.</remarks>
    Public Sub New(ByVal fullPathToDB As String, ByVal connectionInfo As String, _
                  ByVal cmd As Microsoft.Data.Odbc.OdbcCommand, _
                  ByVal cnType As connectionType)
        If fullPathToDB.Trim = "" Or connectionInfo.Trim = "" Then _
            Throw New Exception(msgInvalidConnectionString)
        _dbPath = fullPathToDB
        _dbConnectionInfo = connectionInfo
        SetUpConnection(cnType)
        ' Only the command text is taken from cmd. Its parameters and connection are not carried
        ' over, and the new command uses this connector's connection. cmd must not be Nothing.
        SetUpCommandString(cmd.CommandText, cnType)
    End Sub

    ''' <summary>
    ''' Constructor.
    ''' </summary>
    ''' <param name="fullPathToDB">The full path to the database</param>
    ''' <param name="connectionType">Only use this constructor if you are connecting to a MS Access or Excel
    ''' database</param>
    ''' <param name="cmd">The OdbcCommand to associate with the DB connection</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal fullPathToDB As String, _
                ByVal connectionType As DatabaseType, _
                ByVal cmd As Microsoft.Data.Odbc.OdbcCommand, _
                ByVal cnType As connectionType)
        If fullPathToDB.Trim = "" Then _
            Throw New Exception(msgInvalidConnectionString)
        _dbPath = fullPathToDB
        _dbConnectionInfo = getSelfGeneratedConnectionString(connectionType, cnType)
        SetUpConnection(cnType)
        SetUpCommandString(cmd.CommandText, cnType)
    End Sub

    ''' <summary>
    ''' Queries an MS Access Database. Queries can include a list of 
    ''' SELECT, INSERT, DELETE and UPDATE commands.
    ''' </summary>
    ''' <param name="listOfCommandClauses">An arraylist object</param>
    ''' <remarks></remarks>
    Protected Sub executeQuery(ByVal listOfCommandClauses As ArrayList)
        ' Dispatches on the connection type recorded when the connection opened. That connection
        ' must still be open.
        Select Case getOpenConnection
            Case connectionType.odbc
                Dim intIndex As Integer
                Dim oCmd As Microsoft.Data.Odbc.OdbcCommand
                ' Commands run one at a time in list order with no enclosing transaction. If one
                ' throws, the exception propagates, earlier commands stay applied and later ones
                ' do not run. An empty list does nothing, and each item is sent as its ToString
                ' text.
                For intIndex = 0 To listOfCommandClauses.Count - 1
                    oCmd = New Microsoft.Data.Odbc.OdbcCommand(listOfCommandClauses.Item(intIndex).ToString, getODBCConnection)
                    oCmd.ExecuteNonQuery()
                Next
            Case connectionType.oledb
                Dim intIndex As Integer
                Dim oCmd As OleDb.OleDbCommand
                For intIndex = 0 To listOfCommandClauses.Count - 1
                    oCmd = New OleDb.OleDbCommand(listOfCommandClauses.Item(intIndex).ToString, getOLEDBConnection)
                    oCmd.ExecuteNonQuery()
                Next
        End Select
    End Sub

End Class
