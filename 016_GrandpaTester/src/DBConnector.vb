Imports Microsoft.Data.Odbc
Imports System.Data.OleDb
''' <summary>
''' Base class that opens exactly one connection, OLE DB or ODBC, in every constructor and keeps it
''' for the life of the instance.
''' </summary>
Public Class DBConnector

    ' ================
    ' CONTSTANTS
    ' ================

    Public Enum DatabaseType
        MSAccessDatabase 'Standart MSAccess database
        Jet = MSAccessDatabase
        Excel 'Excel file
        ''' <summary>
        ''' Oracle, MySQL and MSSQLServer get no prefix from getSelfGeneratedConnectionString, so
        ''' their connection string is the bare path.
        ''' </summary>
        Oracle 'Oracle database
        MySQL 'MySQL database
        MSSQLServer 'Microsoft SQL Server database
    End Enum

    Public Enum connectionType
        oledb
        odbc
    End Enum

    ''' <summary>
    ''' Every prefix ends with its path key ("DBQ=" or "Data Source=") because dbConnectionString
    ''' appends the path right after it.
    ''' </summary>
    Private Const consODBCMSAccessConnectionString As String = "Driver={Microsoft Access Driver (*.mdb)};" & _
                                                               "readonly=0;" & _
                                                               "DBQ="

    Private Const consODBCExcellConnectionString As String = "Driver={Microsoft Excel Driver (*.xls)};" & _
                                                             "DBQ="

    Private Const consODBCSQLServerConnectionString As String = ""

    Private Const consODBCOracleConnectionString As String = ""

    Private Const consODBCMySQLConnectionString As String = ""

    Private Const consOLEDBMSAccessConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                                                "Persist Security Info=False;" & _
                                                                "Data Source="

    Private Const consOLEDBExcellConnectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
                                                         "Extended Properties=Excel 8.0;" & _
                                                         "Data Source="

    Private Const consOLEDBSQLServerConnectionString As String = ""

    Private Const consOLEDBCOracleConnectionString As String = ""

    Private Const consOLEDBMySQLConnectionString As String = ""

    ' ================
    ' VARIABLES
    ' ================
    Private _dbPath As String
    Private _dbConnectionInfo As String
    Private _cnODBC As OdbcConnection

    Private _cnOLEDB As OleDbConnection
    ''' <summary>
    ''' Records which connection was opened; executeQuery picks its command type from it. Its
    ''' default, oledb, remains even when opening fails.
    ''' </summary>
    Private _openConnection As connectionType


    Dim _cmdODBC As OdbcCommand
    Dim _cmdOLEDB As OleDbCommand


    Private Const msgInvalidConnectionString As String = "Invalid path to DB"
    Private Const msgConnectionAlreadyOpened As String = "DB connector is already connected"
    Private Const msgConnectionAlreadyClosed As String = "DB connector is already closed"

    ' ================
    ' PROPERTIES
    ' ================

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
            ' Plain concatenation, for example "Provider=Microsoft.Jet.OLEDB.4.0;Persist Security
            ' Info=False;Data Source=" & "data.mdb".
            Return _dbConnectionInfo & _dbPath
        End Get

    End Property


    Public ReadOnly Property getODBCCMD() As OdbcCommand
        Get
            Return _cmdODBC
        End Get

    End Property

    Public ReadOnly Property getOLEDBCMD() As OleDbCommand
        Get
            Return _cmdOLEDB
        End Get

    End Property

    Public ReadOnly Property getODBCConnection() As OdbcConnection
        Get
            Return _cnODBC
        End Get

    End Property

    Public ReadOnly Property getOLEDBConnection() As OleDbConnection
        Get
            Return _cnOLEDB
        End Get

    End Property

    Public ReadOnly Property getOpenConnection() As connectionType
        Get

            Return _openConnection
        End Get

    End Property

    ' ===============
    ' PRIVATE SUBS AND FUNCTIONS
    ' ===============

    Private Function getSelfGeneratedConnectionString(ByVal dbType As DatabaseType, ByVal cnType As connectionType) As String

        ' Any combination not matched below leaves the return value Nothing.
        Select Case dbType

            Case DatabaseType.Excel

                Select Case cnType
                    Case connectionType.odbc

                        getSelfGeneratedConnectionString = consODBCExcellConnectionString
                    Case connectionType.oledb

                        getSelfGeneratedConnectionString = consOLEDBExcellConnectionString

                End Select


            Case DatabaseType.MSAccessDatabase

                Select Case cnType
                    Case connectionType.odbc

                        getSelfGeneratedConnectionString = consODBCMSAccessConnectionString
                    Case connectionType.oledb

                        getSelfGeneratedConnectionString = consOLEDBMSAccessConnectionString

                End Select

            Case DatabaseType.MSSQLServer
        End Select
    End Function

    ''' <summary>
    ''' Creates a new MS Access DB
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Private Sub createNewMSAccessDB()
        Dim catalog As New ADOX.Catalog

        ' Engine Type=5 makes a Jet 4.0 format file. The Jet provider is fixed here, so callers
        ' only use it for a missing path whose connection info is not Excel or empty.
        catalog.Create("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:Engine Type=5;Data Source=" & _dbPath)

        catalog = Nothing
    End Sub

    Private Sub SetUpConnection(ByVal cnType As connectionType)
        Try

            ' The file must exist before opening, since the provider will not create it on open.
            If IO.File.Exists(_dbPath) = False AndAlso Not String.IsNullOrEmpty(_dbConnectionInfo) _
                AndAlso _dbConnectionInfo.IndexOf("Excel", StringComparison.OrdinalIgnoreCase) < 0 Then
                createNewMSAccessDB()
            End If
            Select Case cnType
                Case connectionType.odbc 'ODBC
                    _cnODBC = New OdbcConnection(Me.dbConnectionString)
                    _cnODBC.Open()
                    _openConnection = connectionType.odbc
                Case connectionType.oledb 'oledb
                    _cnOLEDB = New OleDbConnection(Me.dbConnectionString)
                    _cnOLEDB.Open()
                    _openConnection = connectionType.oledb

            End Select

        Catch ex As Exception
            ' Errors are shown and then passed on to the caller, so the constructor does not
            ' return an instance without an open connection.
            MsgBox(ex.StackTrace & vbNewLine & vbNewLine & ex.Message, MsgBoxStyle.Critical)
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' The command is bound to the connection field of the given type; if that connection was never
    ''' opened, its connection is Nothing.
    ''' </summary>
    Private Sub SetUpCommandString(ByVal commandString As String, ByVal cntype As connectionType)

        Select Case cntype
            Case connectionType.odbc
                Me._cmdODBC = New OdbcCommand(commandString, _cnODBC)

            Case connectionType.oledb
                Me._cmdOLEDB = New OleDbCommand(commandString, _cnOLEDB)

        End Select

    End Sub

    ' ===============
    ' OVERLOADED CONSTRUCTORS
    ' ===============

    Public Sub New(ByVal fullPathToDB As String, ByVal connectionInfo As String, ByVal cnType As DBConnector.connectionType)


        'Checks to see whether given parameters are correctly or not
        If fullPathToDB.Trim = "" Or connectionInfo.Trim = "" Then
            ' A Nothing argument throws NullReferenceException from Trim instead of this message.
            Throw New Exception(msgInvalidConnectionString)
        End If


        '_dbPath and dbConnectionString are read only variables; thus these should not be set here.
        'Therefore setting respective private variables.
        _dbPath = fullPathToDB
        _dbConnectionInfo = connectionInfo
        ' Path and info must be set first because the connection string is built from them.
        SetUpConnection(cnType)


    End Sub

    ''' <summary>
    ''' Overloaded constructor; Sets up _dbPath, cretes the DB if necessary and opens the connection (oledb or odbc)
    ''' </summary>
    ''' <remarks>
    ''' First parameter is <paramref name="fullPathToDB"/>; this should be the full path to the desired Db and should not contain any wxtra trailing or leading spaces.
    ''' Second paramter is <paramref name="connectionType"/>; the type of the database, from which the connection string is generated.
    ''' If an empty string is proovided for the full path then an Exception is thrown. 
    ''' </remarks>
    Public Sub New(ByVal fullPathToDB As String, ByVal connectionType As DBConnector.DatabaseType, ByVal cnType As connectionType)


        'Checks to see whether given parameters are correctly or not
        If fullPathToDB.Trim = "" Then
            Throw New Exception(msgInvalidConnectionString)
        End If


        '_dbPath and dbConnectionString are read only variables; thus these should not be set here.
        'Therefore setting respective private variables.
        _dbPath = fullPathToDB
        ' The prefix depends on both the database type and the connection type.
        _dbConnectionInfo = getSelfGeneratedConnectionString(connectionType, cnType)


        SetUpConnection(cnType)


    End Sub

    ''' <summary>
    ''' Overloaded constructor; Sets up _dbPath, cretes the DB if necessary, opens the connection and sets up the command (oledb or odbc)
    ''' </summary>
    ''' <remarks>
    ''' First parameter is <paramref name="fullPathToDB"/>; this should be the full path to the desired Db and should not contain any wxtra trailing or leading spaces.
    ''' Second paramter is <paramref name="connectionInfo"/>; the connection string to which the path is appended.
    ''' If an empty string is proovided for the full path or the connection info then an Exception is thrown. 
    ''' <paramref name="commandText"/> should be the whole command text.
    ''' </remarks>
    Public Sub New(ByVal fullPathToDB As String, ByVal connectionInfo As String, ByVal commandText As String, ByVal cnType As connectionType)


        'Checks to see whether given parameters are correctly or not
        If fullPathToDB.Trim = "" Or connectionInfo.Trim = "" Then
            Throw New Exception(msgInvalidConnectionString)
        End If


        '_dbPath and dbConnectionString are read only variables; thus these should not be set here.
        'Therefore setting respective private variables.
        _dbPath = fullPathToDB
        _dbConnectionInfo = connectionInfo

        SetUpConnection(cnType)
        ' Runs after SetUpConnection because the command takes the connection field as it is at
        ' creation.
        SetUpCommandString(commandText, cnType)

    End Sub

    ''' <summary>
    ''' Overloaded constructor; Sets up _dbPath, cretes the DB if necessary, opens the connection and sets up the command (oledb or odbc)
    ''' </summary>
    ''' <remarks>
    ''' First parameter is <paramref name="fullPathToDB"/>; this should be the full path to the desired Db and should not contain any wxtra trailing or leading spaces.
    ''' Second paramter is <paramref name="connectionType"/>; the type of the database, from which the connection string is generated.
    ''' If an empty string is proovided for the full path then an Exception is thrown. 
    ''' <paramref name="commandText"/> should be the whole command text.
    ''' </remarks>
    Public Sub New(ByVal fullPathToDB As String, ByVal connectionType As DBConnector.DatabaseType, ByVal commandText As String, ByVal cnType As connectionType)


        'Checks to see whether given parameters are correctly or not
        If fullPathToDB.Trim = "" Then
            Throw New Exception(msgInvalidConnectionString)
        End If


        '_dbPath and dbConnectionString are read only variables; thus these should not be set here.
        'Therefore setting respective private variables.
        _dbPath = fullPathToDB
        _dbConnectionInfo = getSelfGeneratedConnectionString(connectionType, cnType)

        'No need to conditionally check for returned strings
        SetUpConnection(cnType)
        SetUpCommandString(commandText, cnType)

    End Sub


    ''' <summary>
    ''' Overloaded constructor; Sets up _dbPath, cretes the DB if necessary, opens the connection and sets up the command (oledb or odbc)
    ''' </summary>
    ''' <remarks>
    ''' First parameter is <paramref name="fullPathToDB"/>; this should be the full path to the desired Db and should not contain any wxtra trailing or leading spaces.
    ''' Third paramter is a valid ODBC command; a command object is created from its text.
    ''' If an empty string is proovided for the full path or the connection info then an Exception is thrown. 
    ''' </remarks>
    Public Sub New(ByVal fullPathToDB As String, ByVal connectionInfo As String, ByVal cmd As OdbcCommand, ByVal cnType As connectionType)


        'Checks to see whether given parameters are correctly or not
        If fullPathToDB.Trim = "" Or connectionInfo.Trim = "" Then
            Throw New Exception(msgInvalidConnectionString)
        End If


        '_dbPath and dbConnectionString are read only variables; thus these should not be set here.
        'Therefore setting respective private variables.
        _dbPath = fullPathToDB
        _dbConnectionInfo = connectionInfo


        SetUpConnection(cnType)
        ' Only the command text is reused; cmd's own connection and parameters are ignored. A
        ' Nothing cmd throws here, after the connection is already open.
        SetUpCommandString(cmd.CommandText, cnType)

    End Sub

    ''' <summary>
    ''' Overloaded constructor; Sets up _dbPath, cretes the DB if necessary, opens the connection and sets up the command (oledb or odbc)
    ''' </summary>
    ''' <remarks>
    ''' First parameter is <paramref name="fullPathToDB"/>; this should be the full path to the desired Db and should not contain any wxtra trailing or leading spaces.
    ''' Third paramter is a valid ODBC command; a command object is created from its text.
    ''' If an empty string is proovided for the full path then an Exception is thrown. 
    ''' </remarks>
    Public Sub New(ByVal fullPathToDB As String, ByVal connectionType As DBConnector.DatabaseType, ByVal cmd As OdbcCommand, ByVal cnType As connectionType)


        'Checks to see whether given parameters are correctly or not
        If fullPathToDB.Trim = "" Then
            Throw New Exception(msgInvalidConnectionString)
        End If


        '_dbPath and dbConnectionString are read only variables; thus these should not be set here.
        'Therefore setting respective private variables.
        _dbPath = fullPathToDB
        _dbConnectionInfo = getSelfGeneratedConnectionString(connectionType, cnType)

        'No need to conditionally check for returned strings
        SetUpConnection(cnType)

        SetUpCommandString(cmd.CommandText, cnType)

    End Sub

    ''' <summary>
    ''' Executes given command.
    ''' </summary>
    ''' <remarks>
    ''' This method ties up on via getOpenConnection read only variable to find out the actually executed command. IMplementing properties on connection type.
    ''' Otherwise it would require many connection properties to be used; But that is neglected here just for the ease of design and 
    ''' avoiding pollution of code with silly code and detailed class design.
    ''' </remarks>
    Protected Sub executeQuery(ByVal listOfCommandClauses As ArrayList)

        ' Each entry is run via ToString in list order, with no transaction. The first failure
        ' propagates, earlier statements stay applied, and an empty list runs nothing.
        Select Case Me.getOpenConnection
            Case DBConnector.connectionType.odbc
                For clauseIndex As Int32 = 0 To listOfCommandClauses.Count - 1
                    Dim odbbcCMD As OdbcCommand = New OdbcCommand(listOfCommandClauses(clauseIndex).ToString, Me.getODBCConnection)
                    odbbcCMD.ExecuteNonQuery()
                Next


            Case DBConnector.connectionType.oledb
                For clauseIndex As Int32 = 0 To listOfCommandClauses.Count - 1
                    Dim oleCMD As OleDbCommand = New OleDbCommand(listOfCommandClauses(clauseIndex).ToString, Me.getOLEDBConnection)
                    oleCMD.ExecuteNonQuery()
                Next

        End Select

    End Sub

End Class
