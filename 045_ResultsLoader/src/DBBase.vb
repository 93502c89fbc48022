Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Common
Imports System.Data.Odbc


''' <summary>
''' Holds one ODBC connection, one data adapter per table keyed by table name, and a DataSet.
''' Derived classes fill the adapters and tables.
''' </summary>
Public MustInherit Class DBBase
    ' Inheritable functionality for non-standard databases
    Implements IDisposable

    ' Data Stores
    Protected strConn As String                  ' Connection String
    Protected cn As OdbcConnection          ' Connection Object
    Protected adapterTable As Hashtable     ' for each table maintain an adapter keyed by the table name
    Protected ds As DataSet      ' The result set retrieved from the database

    ' For determining whether an object is already disposed
    Private _disposed As Boolean
    Private _stopRequested As Boolean

    ' Progress Event Process
    Public Delegate Sub DataSetRowUpdatedHandler()
    Public Delegate Sub DataSetTableUpdatingHandler(ByVal NextTable As String, ByVal NextTableNumRows As Integer)

    Public Event DataSetTableUpdating As DataSetTableUpdatingHandler
    Public Event DataSetRowUpdated As DataSetRowUpdatedHandler

#Region " Construction/Destruction "
    Protected Sub New()
        ' Accessible by inherited classes
        MyClass.New("")
    End Sub

    ''' <summary>
    ''' The connection is created here but not opened. Callers open it through ConnectDB. The
    ''' parameterless constructor passes an empty string.
    ''' </summary>
    Protected Sub New(ByVal connectionString As String)
        ' Accessible by inherited classes
        strConn = connectionString

        ' Initialize the DBMS connection object
        ' Do not open the connection yet
        cn = New OdbcConnection(strConn)

        ' The Hashtable for Storing MsDataAdapters
        adapterTable = New Hashtable()

        ds = New DataSet()
    End Sub

    Overridable Sub Dispose() Implements IDisposable.Dispose
        ' Overridable by inherited classes
        ' Do not re-create Dispose clean-up code here.
        ' Calling Dispose(true) is necessary.
        Dispose(True)
        ' Take yourself off the Finalization queue 
        ' to prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Managed resources are released only when disposing is True. _disposed is set either way,
    ''' so any later call does nothing.
    ''' </summary>
    Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Overridable by inherited classes
        ' If this function is being called the user wishes to
        ' clean up native and managed resources.
        ' Native Objects and shared components are released here
        ' If the object is already disposed then immediately return
        If Not (_disposed) Then
            ' IF Disposing equals true, dispose all managed 
            ' and unmanaged resources.
            If disposing Then
                ' Release managed resources.
                DisConnectDB()

                cn = Nothing

                ' Release shared references found in this object to other
                ' IDisposable objects, if necessary
                If Not (adapterTable Is Nothing) Then
                    ' An entry that is not an OdbcDataAdapter is reported and skipped, so the
                    ' remaining adapters are still disposed.
                    For Each adapterBod As Object In adapterTable.Values
                        Try
                            Dim dataAdapter As OdbcDataAdapter = CType(adapterBod, OdbcDataAdapter)
                            dataAdapter.Dispose()
                        Catch exception As InvalidCastException
                            Console.WriteLine("Error caught in DBBase.vb, Dispose Method: " & vbCrLf & exception.Message)
                        End Try
                    Next
                End If
                adapterTable = Nothing

                ds.Dispose()
            End If
        End If
        _disposed = True

        ' Do not re-create Finalized code here
    End Sub
#End Region

#Region " Properties "
    Public Property ConnectionString() As String
        Get
            Return strConn
        End Get
        Set(ByVal Value As String)
            strConn = Value
            If Not (cn Is Nothing) AndAlso cn.ConnectionString <> Value Then
                If cn.State <> ConnectionState.Closed Then cn.Close()
                cn.ConnectionString = Value
            End If
        End Set
    End Property

    Public ReadOnly Property NumberOfTablesToUpdate() As Integer
        Get
            Return adapterTable.Count
        End Get
    End Property

    ''' <summary>
    ''' Every caller shares this connection, so closing it affects all users of this object.
    ''' </summary>
    Public ReadOnly Property getConnection() As OdbcConnection
        Get
            Return cn
        End Get
    End Property

    Public Property StopRequested() As Boolean
        Get
            Return _stopRequested
        End Get
        Set(ByVal Value As Boolean)
            _stopRequested = Value
        End Set
    End Property
#End Region

#Region " Shared Connection and DataBase Methods "
    ''' <summary>
    ''' An empty connection string is only reported. Open failures are caught and printed, so
    ''' callers see them only when they use the connection.
    ''' </summary>
    Overridable Sub ConnectDB()

        If strConn Is Nothing OrElse strConn = "" Then
            Console.WriteLine("Error caught in DBBase.vb, ConnectDB Method: COnnection string is Null or empty " + vbCrLf)
        End If

        ' Overridable by inherited classes
        Try
            ' Open the default Connection
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If
        Catch exception As System.Exception
            Console.WriteLine("Error caught in DBBase.vb, ConnectDB Method: " & vbCrLf & exception.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A different string replaces the stored one before opening. The same string reuses a
    ''' connection that is already open.
    ''' </summary>
    Overridable Sub ConnectDB(ByVal strConn As String)
        ' Overridable by inherited classes
        Try
            ' Open the Connection with the given String
            If (cn Is Nothing) Then cn = New OdbcConnection
            If (cn.ConnectionString <> strConn) Then
                Me.strConn = strConn
                If (cn.State <> ConnectionState.Closed) Then cn.Close()
                cn.ConnectionString = strConn
            End If
            If (cn.State <> ConnectionState.Open) Then cn.Open()
        Catch exception As System.Exception
            Console.WriteLine("Error caught in DBBase.vb, ConnectDB Method: " + vbCrLf + exception.Message)
        End Try
    End Sub

    Overridable Sub DisConnectDB()
        ' Overridable by inherited classes
        ' Closed the Current Connection

        If (Not (cn) Is Nothing) AndAlso (cn.State <> ConnectionState.Closed) Then
            cn.Close() ' Just Drop it
        End If
    End Sub

#End Region

#Region " DataSet Made from XSD Methods "
    ''' <summary>
    ''' Saves only when the table has rows. The command builder derives insert, update and
    ''' delete commands from the adapter's select command.
    ''' </summary>
    Overridable Overloads Sub SaveDataSet(ByVal tableName As String)
        ' Overridable by inherited classes
        ' Update auto-fill mappings for just one table.
        Dim adapter As OdbcDataAdapter = New OdbcDataAdapter()
        Try
            ConnectDB()

            adapter = CType(adapterTable(tableName), OdbcDataAdapter)
            ' The adapter must have at least one table mapping. Otherwise the exception is
            ' caught and logged.
            Dim mapping As DataTableMapping = adapter.TableMappings(0)

            If (ds.Tables(tableName).Rows.Count > 0) Then
                Dim commandBld As OdbcCommandBuilder = New OdbcCommandBuilder(adapter)

                RaiseEvent DataSetTableUpdating(tableName, ds.Tables(tableName).Rows.Count)

                adapter.Update(ds, tableName)
            End If
            mapping = Nothing

        Catch exception As System.Exception
            Console.WriteLine("Error caught in DBBase.vb, SaveDataSet Method: " & vbCrLf & exception.Message)
            Throw
        Finally
            ' The connection is closed even on success. When this runs from the loop in
            ' SaveDataSet(), each table opens the connection again through ConnectDB.
            Disconnectdb()
        End Try

    End Sub

    Overridable Overloads Sub SaveDataSet()
        ' Overridable by inherited classes
        Dim adapter As OdbcDataAdapter = New OdbcDataAdapter()

        Dim adapterIterator As IEnumerator = adapterTable.Values.GetEnumerator

        Try
            ConnectDB()

            ' The loop stops early once StopRequested is set, so tables later in the
            ' enumeration stay unsaved.
            While adapterIterator.MoveNext And Not _stopRequested
                adapter = CType(adapterIterator.Current, OdbcDataAdapter)
                Dim mapping As DataTableMapping = adapter.TableMappings(0)

                SaveDataSet(mapping.SourceTable)
                mapping = Nothing
            End While

        Catch exception As System.Exception
            Console.WriteLine("Error caught in DBBase.vb, SaveDataSet Method: " & vbCrLf & exception.Message)
            Throw
        Finally
            Disconnectdb()
        End Try
    End Sub

#End Region

#Region "If DataBase in queried not by back de XSD but just commit string"
    ''' <summary>
    ''' Returns the table already held in the DataSet without querying the database. The result
    ''' is Nothing if an exception is caught.
    ''' </summary>
    Public Function GetTable(ByVal tableName As String) As DataTable
        Try
            ConnectDB()

            Dim adapter As OdbcDataAdapter = New OdbcDataAdapter()

            adapter = CType(adapterTable(tableName), OdbcDataAdapter)

            GetTable = ds.Tables(tableName)

        Catch exception As System.Exception
            Console.WriteLine("Error caught in DBBase.vb, GetTable Method: " & vbCrLf & exception.Message)
        Finally
            Disconnectdb()
        End Try
    End Function

#End Region

End Class
