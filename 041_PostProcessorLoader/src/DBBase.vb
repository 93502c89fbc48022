Imports GrandpaTester
Imports PostProcessorVisualization
Imports Exceptions
Imports [Global]
Imports System.Data.Common

''' <summary>Abstract class that serves as a basis for the other database objects in the Loader.</summary>
''' <status>Reviewed 6/5/2005.  Done; problems sometimes occur with improperly closed database connections. </status>
Public MustInherit Class DBBase
    Implements IDisposable
    ''' <summary>Default constructor.</summary>
    ''' <remarks>Creates an empty DBBase instance (no connection string).  Caller is responsible 
    ''' to set the ConnectionString property.<br /><br />This class operates in disconnected mode 
    ''' as in all ADO.NET.  Calling methods should use the ConnectDB method to physically connect 
    ''' to the database before attempting to access data, and use DisconnectDB to disconnect 
    ''' afterwards, unless the API for a method in this or an inheriting class explicitly states 
    ''' that it performs these actions for you.</remarks>
    Protected Sub New()
        Me.New("")
    End Sub

    ''' <summary>
    ''' Creates a DBBase instance with the specified connection string.
    ''' </summary>
    ''' <param name="connectionString">A valid OleDB connection string.</param>
    ''' <remarks>This class operates in disconnected mode as in all ADO.NET.  Calling
    ''' methods should use the ConnectDB method to physically connect to the database
    ''' before attempting to access data, and use DisconnectDB to disconnect 
    ''' afterwards, unless the API for a method in this or an inheriting class
    ''' explicitly states that it performs these actions for you.</remarks>
    Protected Sub New(ByVal connectionString As String)
        'Import the connection information and create the base objects
        'strConn used only to report errors in connecting to the database (e.g. the path may be wrong)
        strConn = connectionString
        ' An empty string is accepted here; the error is raised only when ConnectDB() runs.
        cn = New OleDb.OleDbConnection(strConn)
        adapterTable = New Hashtable
        ds = New DataSet

    End Sub

#Region " Objects "
    'Had to convert these to protected so derived classes could access as ancestor inheritance is not allowed with private variables.

    ''' <summary>The connection string.</summary>
    Protected strConn As String

    ''' <summary>The connection object.  Re-used until the inheriting class is Disposed.</summary>
    Protected cn As OleDb.OleDbConnection
    ''' <summary>A Hashtable of OleDB DataAdapters associated with this Database.</summary>
    ''' <remarks>This collection keeps one OleDBDataAdapter for each DataTable filled in the dataset, 
    ''' with a TableMapping assigned to each; later, in SaveDataset, each DataTable that has changes 
    ''' gets them written to the data source.</remarks>
    Protected adapterTable As Hashtable

    ''' <summary>Dataset associated with the database this class is encapsulating.</summary>
    Protected ds As DataSet

#End Region

#Region " Destructor and Dispose "

    ''' <summary>Flag whether this class has been disposed so it only gets disposed once.</summary>
    Private _disposed As Boolean

    ''' <summary>The deconstructor.</summary>
    Public Overridable Overloads Sub Dispose() Implements IDisposable.Dispose

        'Call custom dispose method.
        Dispose(True)

        'The call to GC.SuppressFinalize() below is necessary so that the Dispose method isn't
        'called twice, which can cause errors.  Normally you would want the Dispose method to be
        'called when you want the memory allocated to an object freed up right away.  If you don't
        'the memory will eventually be freed up by the Garbage Collector (if this class doesn't
        'implement Overrides Protected Sub Finalize as some doc examples show.)  However, if you
        'want to be absolutely certain your memory is freed up rightaway, call Dispose first and
        'the Finalize method will not be called, as it will fail because the object is already
        'disposed when Finalize is called.  The call to SupressFinalize() below ensures Finalize
        'is not called after Dispose is called.  If you continue to call Dispose on an object after
        'the first call, no errors will occur because this class's methods do not throw an 
        'ObjectDisposedException, and Dispose doesn't do anything after the first call to it 
        'anyway (because all objects in it have been disposed, which is guaranteed by the previous
        'line.  

        GC.SuppressFinalize(Me)
    End Sub


    ''' <summary>The deconstructor for the garbage collector's use only.</summary>
    ''' <remarks>Do not call this method from your code.  Use Dispose() instead.</remarks>
    Public Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        'If not yet disposed, proceed.
        If Not Me._disposed Then

            'If disposing equals true, dispose managed resources.
            If disposing Then
                ' Closes the connection while cn still refers to it; the next line drops the
                ' reference.
                DisConnectDB()
                cn = Nothing

                'Dispose Adapter(s) in hash table.
                If Not adapterTable Is Nothing Then
                    Dim adapter As Object
                    For Each adapter In adapterTable.Values
                        Try
                            ' A value that is not an adapter is logged and skipped, so the
                            ' remaining adapters are still disposed.
                            Dim oledbadapter As OleDb.OleDbDataAdapter = CType(adapter, OleDb.OleDbDataAdapter)
                            oledbadapter.Dispose()
                        Catch invalidcast As InvalidCastException
                            Logger.Log.WriteLine(invalidcast.Message, Logger.EnumModule.LogIcons.okey)
                        End Try
                    Next
                End If
                adapterTable = Nothing
                ds.Dispose()
            End If

            'Release any unmanaged resources you're using here.

        End If
        ' Set outside the disposing branch, so a call with False also marks the object disposed,
        ' and any later Dispose does nothing.
        Me._disposed = True
    End Sub
#End Region

#Region " Properties "

    ''' <summary>Gets or sets the connection string.</summary>
    ''' <value>Read/write.</value>
    Public Property ConnectionString() As String
        Get
            Return strConn
        End Get
        Set(ByVal Value As String)
            ' The field and cn both take the new string; an open connection is closed first, and
            ' the next ConnectDB() opens cn against the new string.
            strConn = Value
            If Not cn Is Nothing Then
                If cn.State <> ConnectionState.Closed Then
                    cn.Close()
                End If
                cn.ConnectionString = Value
            End If
        End Set
    End Property

    ''' <summary>Gets the total number of tables that will need to be updated 
    ''' if calling SaveDataSet without the tableName parameter.</summary>
    ''' <remarks>Read only.</remarks>
    Public ReadOnly Property NumberOfTablesToUpdate() As Integer
        Get
            ' Counts adapters, including those whose tables are empty and will be skipped. Fails
            ' after Dispose, since adapterTable is then Nothing.
            Return adapterTable.Count
        End Get
    End Property

    ''' <summary>Gets current connection</summary>
    Public ReadOnly Property getConnection() As OleDb.OleDbConnection
        Get
            Return cn
        End Get
    End Property

    ''' <summary>Set to indicate the user has requested to abort the current run
    ''' or process.</summary>
    ''' <remarks>StopRequested used only for long saves (destination db), and only by
    ''' the SaveDataSet method with not paramters.</remarks>
    Public Property StopRequested() As Boolean
        Get
            Return _stopRequested
        End Get
        Set(ByVal Value As Boolean)
            _stopRequested = Value
        End Set
    End Property
    ''' <summary>Flag whether the called thread was cancelled prematurely so 
    ''' that the calling thread can act accordingly.</summary>
    ''' <remarks>Used only with the global SaveDataSet method, not the one with the 
    ''' tableName parameter.</remarks>
    Private _stopRequested As Boolean

#End Region

#Region " Database Connection Methods "
    ''' <summary>Connect to the datbase.</summary>
    Public Overridable Sub ConnectDB()
        'Connects to the database.  Must use in code that manipulates the database to 
        'avoid dealing with initializing, etc. using disconnected data.  Always call
        'the Disconnect method when finished via a Finally block in a Try Catch.

        If strConn Is Nothing OrElse strConn = "" Then
            ' The parameterless constructor leaves the string as "", so connecting without first
            ' setting it is treated as a programming error rather than a database one.
            ExceptionState.State = ExceptionState.ExceptionStateValues.Programming
            Throw New DBBaseException(String.Format(StringUtilities.GetStringResource("PostLoaderError17"), TypeName(Me)))
        End If
        Try
            ' Open is called only when the connection is not already open, so calling ConnectDB
            ' repeatedly is harmless.
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If
        Catch ex As Exception
            ' Strips the shared prefix so only the remainder, such as the path, appears in the
            ' message. Mid is 1-based: with a 40-character prefix, text starts at character 41,
            ' and a shorter string gives "".
            Dim dsn As String = Mid(Me.strConn, Len(PostOptions.ConnectionStringWithoutPath) + 1)
            ExceptionState.State = ExceptionState.ExceptionStateValues.External_Database
            Throw New DBBaseException(String.Format(StringUtilities.GetStringResource("PostLoaderError18"), dsn), ex)
        End Try
    End Sub

    ''' <summary>Connect to the database with the specified connection string.</summary>
    ''' <param name="strConn">The Connection string.</param>
    ''' <remarks>If the database has already been connected, no exception is thrown, 
    ''' and the object is connected to the database represented by the new string.</remarks>
    Public Overridable Sub ConnectDB(ByVal strConn As String)
        'Connects to the database.  Must use in code that manipulates the database to 
        'Avoid dealing with initializing, etc. using disconnected data.  Always call
        'the Disconnect method when finished via a Finally block in a Try Catch.

        Try
            ' After Dispose cn is Nothing, and only this overload recreates it.
            If cn Is Nothing Then
                cn = New OleDb.OleDbConnection
            End If
            ' An unchanged string skips this block, so an already open connection is reused.
            If cn.ConnectionString <> strConn Then
                Me.strConn = strConn
                If cn.State <> ConnectionState.Closed Then
                    cn.Close()
                End If
                cn.ConnectionString = strConn
            End If
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If
        Catch ex As Exception
            ' Uses the parameter, not the field, so the message shows the string that failed.
            Dim dsn As String = Mid(strConn, Len(PostOptions.ConnectionStringWithoutPath) + 1)
            ExceptionState.State = ExceptionState.ExceptionStateValues.External_Database
            Throw New DBBaseException(String.Format(StringUtilities.GetStringResource("PostLoaderError19"), dsn), ex)
        End Try
    End Sub

    ''' <summary>Disconnect from the database.</summary>
    ''' <remarks>If the database has already been disconnected, no exception is thrown.</remarks>
    Public Overridable Sub DisConnectDB()
        'The database that we connect to is the same for all Connections,
        'so makes sense to have only one DBBase hold this property.  
        'Thus, as part of its dispose method, DBBase disconnects from the DB.
        If Not cn Is Nothing AndAlso cn.State <> ConnectionState.Closed Then
            cn.Close()
        End If
    End Sub

#End Region

#Region " Save Changes to Database "

    ''' <overloads>Save the dataTable to the datasource.</overloads>
    ''' <summary>Save the table with the specified tableName to the physical data source.</summary>
    ''' <param name="tableName">The name of the DataTable to be flushed to the database.</param>
    ''' <remarks>For consistency with the other SaveDataSet method, this method raises
    ''' the event DataSetTableUpdating to notify listeners of the table name and number
    ''' of rows to be updated.  Used in updating progress bars and related labels.</remarks>
    Public Overridable Overloads Sub SaveDataSet(ByVal tableName As String)

        'ds collection can contain multiple DataAdapters and tables - key names are adapterName
        'save a temporary dataAdapter pointer for assignment below:
        Dim da As New OleDb.OleDbDataAdapter
        'Maintaining this reference below.
        Try
            'Connects to the database
            ConnectDB()
            ' A name with no adapter yields Nothing, and the next line then throws. The general
            ' handler below reports that as a database fault. Hashtable keys are matched
            ' case-sensitively.
            da = CType(adapterTable.Item(tableName), OleDb.OleDbDataAdapter)
            Dim dt As DataTableMapping = da.TableMappings(0)
            ' getting only those tables which have data 
            If ds.Tables(tableName).Rows.Count > 0 Then
                ' Only reached when the table holds rows, so an empty table raises no event and
                ' writes nothing. The builder supplies the insert, update and delete commands that
                ' Update needs, derived from the adapter's select command, so it must exist before
                ' da.Update runs.
                Dim cb As New OleDb.OleDbCommandBuilder(da) 'apparenlty .Net automatically handles wildcard characters.

                'Raise event to indicate next table to be updated and number of rows in same:
                RaiseEvent DataSetTableUpdating(tableName, ds.Tables(tableName).Rows.Count)
                ' The event above reports every row held, not just changed ones, while RowUpdated
                ' fires only for rows Update actually writes. For example, 100 rows with 3 changed
                ' report 100 but produce 3 row events.
                AddHandler da.RowUpdated, AddressOf OnRowUpdated

                ' Names are compared case-insensitively. Rows of these three tables are echoed to
                ' the console before being written.
                If tableName.ToString.Trim.ToUpper = "tblSVOData".Trim.ToUpper _
                  OrElse tableName.ToString.Trim.ToUpper = "tblSVOs".Trim.ToUpper _
                  OrElse tableName.ToUpper.Trim.ToUpper = "TBLSIMULATION" Then
                    Dim mycount As Integer = 0
                    For Each r As DataRow In ds.Tables(tableName).Rows
                        For mycount = 0 To ds.Tables(tableName).Columns.Count - 1
                            Console.Write(r.Item(mycount).ToString & " | ")
                        Next
                        Console.WriteLine()
                    Next
                End If
                'Write the table to the database.
                Try
                    da.Update(ds, tableName)
                Finally
                    ' Detached so that a later save through the same adapter does not raise
                    ' DataSetRowUpdated twice per row.
                    RemoveHandler da.RowUpdated, AddressOf OnRowUpdated
                End Try
            End If
            dt = Nothing
        Catch ex As PostProcessorException
            ' The message and innermost cause are kept, and ExceptionState is left as the thrower
            ' set it.
            Throw New DBBaseException(ex.Message, ex.GetBaseException)
        Catch ex As Exception
            ' Any other failure is marked as a database fault, and the full text, including the
            ' stack trace, goes into the message.
            ExceptionState.State = ExceptionState.ExceptionStateValues.External_Database
            Throw New DBBaseException(ex.ToString, ex.InnerException)
        Finally
            ' Runs on success and failure alike, so every call leaves the connection closed.
            DisConnectDB()
        End Try
    End Sub

    ''' <summary>Save the encapsulated dataset into the database.</summary>
    ''' <remarks>This method raises event DataSetTableUpdating just before it begins writing
    ''' to that table, to permit the updating of progress bars and associated labels.</remarks>
    Public Overridable Overloads Sub SaveDataSet()
        Dim adapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter
        'save a temporary dataAdapter pointer for assignment below:
        Dim adapters As IEnumerator = adapterTable.Values.GetEnumerator 'Use to cycle through all collection members in foreach statement.
        Try
            'After this sub, we call disconnectDB() to release resources.
            'Connects to the database
            ConnectDB()
            ' The stop flag is checked only between tables, so a table already being written
            ' always finishes first. With And rather than AndAlso, MoveNext runs even once a stop
            ' is set. Nothing here clears the flag, so it stays set for later saves until a caller
            ' resets StopRequested.
            While adapters.MoveNext() And Not _stopRequested
                ' A value that is not an OleDbDataAdapter throws here and ends the whole save
                ' through the general handler.
                adapter = CType(adapters.Current, OleDb.OleDbDataAdapter)
                ' Each adapter needs at least one mapping. Its SourceTable must equal both the
                ' adapter's key in adapterTable and the DataTable name in ds, because the
                ' single-table overload looks up both by that name.
                Dim dt As DataTableMapping = adapter.TableMappings(0)
                ' The single-table overload opens and closes the connection itself, so the
                ' connection is closed after every table and reopened for the next. The ConnectDB
                ' call above only fails early on a bad connection string or database.
                SaveDataSet(dt.SourceTable)
                dt = Nothing
            End While
        Catch ex As PostProcessorException
            Throw New DBBaseException(ex.Message, ex.GetBaseException)
        Catch ex As Exception
            ExceptionState.State = ExceptionState.ExceptionStateValues.External_Database
            Throw New DBBaseException(ex.ToString, ex.InnerException)
        Finally
            DisConnectDB()
        End Try
    End Sub
    ''' <summary>
    ''' Base version of GetTable to insure that this method in all
    ''' classes performs the same function.
    ''' </summary>
    Public Function GetTable(ByVal tableName As String) As DataTable
        Try
            ' Requires a usable connection string even though nothing is read from the database
            ' here.
            ConnectDB()
            Dim da As New OleDb.OleDbDataAdapter
            da = CType(adapterTable.Item(tableName), OleDb.OleDbDataAdapter)
            ' Returns the table already held in ds, or Nothing when no table has this name.
            Return ds.Tables(tableName)
        Catch ex As PostProcessorException
            Throw New DBBaseException(ex.Message, ex.GetBaseException)
        Catch ex As Exception
            ExceptionState.State = ExceptionState.ExceptionStateValues.External_Database
            Throw New DBBaseException(ex.ToString, ex.InnerException)
        Finally
            DisConnectDB()
        End Try
    End Function
#End Region

#Region " Raise Events "
    ''' <summary>Handler for the RowUpdated event used when updating the physical data source via a DataAdapter object.</summary>
    ''' <remarks>Declared protected instead of private in case a class overrides DBBase's SaveDataSet methods and needs to 
    ''' add a handler for a specific DataAdapter object's RowUpdated event.</remarks>
    Protected Sub OnRowUpdated(ByVal sender As Object, ByVal args As System.Data.OleDb.OleDbRowUpdatedEventArgs)
        ' Raised once for each row the adapter writes.
        RaiseEvent DataSetRowUpdated()
    End Sub

    ''' <summary>Specifies the signature for handlers of the DataSetRowUpdated event.</summary>
    Public Delegate Sub DataSetRowUpdatedHandler()

    ''' <summary>Specifies the signature for handlers of the DataSetTableUpdating event.</summary>
    Public Delegate Sub DataSetTableUpdatingHandler(ByVal NextTable As String, ByVal NextTableNumRows As Integer)

    ''' <summary>Fired by either SaveDataSet method when a table is about to be updated 
    ''' to the database.</summary>
    ''' <remarks>This event need only be caught for the purpose of updating progress 
    ''' bars and associated labels.  SaveDataSet works just fine without catching these events.</remarks>
    Public Event DataSetTableUpdating As DataSetTableUpdatingHandler

    ''' <summary>Fired by OnRowUpdated, which handles OleDBDataAdapter's RowUpdated event.</summary>
    ''' <remarks>Raising this event allows DBBase to communicate row progress to listeners
    ''' outside DBBase (as only DBBase has access to its private OleDBDataAdapters 
    ''' and their events.</remarks>
    Public Event DataSetRowUpdated As DataSetRowUpdatedHandler
#End Region

End Class
