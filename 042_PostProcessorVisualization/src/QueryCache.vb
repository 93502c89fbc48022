Imports System.Data.OleDb
Imports Microsoft.Data.Odbc
Imports System.Text.RegularExpressions
Imports System.Threading
Imports Welvevik.VB.Comments

''' <summary>Singleton that implements an in-memory record of results for an SQL query.</summary>
Public Class QueryCache

#Region " Private Construtor & Singleton support "

    ''' <summary>Obtain the global QueryCache.</summary>
    ''' <value>A QueryCache</value>
    <VBXC_Summary("Get the <i>only</i> QueryCache that exists.")> _
    Public Shared Function GetInstance() As QueryCache

        SyncLock _instanceLock
            If _instance Is Nothing Then
                _instance = New QueryCache
            End If
        End SyncLock

        Return _instance
    End Function

    ''' <summary>Default constructor.</summary>
    <VBXC_Summary("Default constructor.")> _
    Private Sub New()
        ' The writer lock is held while the table is created; -1 means wait without a timeout.
        _sync = New ReaderWriterLock
        _sync.AcquireWriterLock(-1) ' block writers until we're done (wait forever)
        _cache = New Hashtable
        _sync.ReleaseLock()
    End Sub

    ''' <summary>The <i>only</i> QueryCache.</summary>
    Private Shared _instance As QueryCache

    ''' <summary>Guards creation of the <i>only</i> QueryCache.</summary>
    Private Shared ReadOnly _instanceLock As New Object


#End Region

#Region " Public Properties "

    ''' <summary>Get a SQL query's results.</summary>
    ''' <remarks>This property is set by <see cref="QueryCache.Add"></see>.</remarks>
    ''' <param name="cn">The ODBC connection used to query a particular DB.</param>
    ''' <param name="sqlString">The SQL used in the query a particular DB.</param>
    ''' <value>
    '''   <i>DataTable</i>-</br>
    '''   The associated value of the SQL query on ODBC Connection <i>cn</i>.</br>
    '''   <i>Only meaningful as the DB assciated with <i>cn</i> does NOT change with respect to this Query Cache.</i>
    '''  </value>
    ''' <example>
    '''   A DataTable for the _sqlBuildData for dbFileName:</br>
    '''   <code>
    '''       Dim dt as DataTable = QueryCache[ODBCConnectionToDB, _sqlBuildData]
    '''   </code>
    ''' </example>
    <VBXC_Summary("Gets or sets the DataTable associated with an ODBC connection &amp; SQL statement.")> _
    Public Default ReadOnly Property Item(ByVal cn As OdbcConnection, ByVal sqlString As String) As DataTable
        Get
            ' Reads without taking _sync. Returns Nothing when the key is absent, including when a
            ' Clear runs between Exists and this call.
            Return CType(_cache.Item(GenerateKey(cn, sqlString)), DataTable)
        End Get
    End Property

    ''' <summary>The number of DataTables that the QueryCache contains.</summary>
    <VBXC_Summary("Gets the number of DataTables cached.")> _
    Public ReadOnly Property Count() As Integer
        Get
            Return _cache.Count
        End Get
    End Property

#End Region

#Region " Private Methods "

    ''' <summary>Generates a key used by the QueryCache.</summary>
    ''' <param name="cn">The ODBC connection used to query a particular DB in the past.</param>
    ''' <param name="sqlString">The SQL used in the query a particular DB.</param>
    ''' <returns>A key consising of the ODBC connect string and SQL string, sperated by a pipe.</returns>
    <VBXC_Summary("Generates a key used by the QueryCache.")> _
    <VBXC_Remarks("Used by QueryCache to uniquely identify a DataTable to a particular SQL statement and an ODBCConnection.")> _
    Private Function GenerateKey(ByRef cn As OdbcConnection, ByVal sqlString As String) As String
        ' Entries are shared by any connections whose connection strings are equal. The SQL text
        ' must match exactly, including case and spacing.
        Dim s1 As String = cn.ConnectionString

        ' The open-source OdbcConnection does not retain the password string.  This
        ' causes problems w/ its implementation of hash-table-key comparison between
        ' keys.
        s1 = Regex.Replace(s1, ";UID=;$", ";UID=;PWD=;")

        ' Example: "...;DBQ=C:\a.mdb;UID=;" with "SELECT 1" gives
        ' "...;DBQ=C:\a.mdb;UID=;PWD=;|SELECT 1". The regex is anchored at the end, so a string
        ' that already ends in PWD=; keys the same way.
        Return String.Join("|", New String() {s1, sqlString})
    End Function

#End Region

#Region " Public Methods "

    ''' <summary>Add a DataTable to the cache.</summary>
    ''' <param name="cn">The connection to the database.</param>
    ''' <param name="dt">The results.</param>
    ''' <param name="sqlString">The SQL query used to obtain results.</param>
    <VBXC_Summary("Add a DataTable to the cache.")> _
    <VBXC_Param("cn", "the connection to the database")> _
    <VBXC_Param("dt", "the results")> _
    <VBXC_Param("sqlString", "the SQL query used to obtain results")> _
    Public Sub Add(ByRef cn As OdbcConnection, ByVal sqlString As String, ByRef dt As DataTable)
        ' An existing entry with the same key is replaced rather than raising a duplicate-key
        ' error.
        Me.Add(GenerateKey(cn, sqlString), dt)
    End Sub

    ''' <summary>Add a DataTable to the cache.</summary>
    ''' <param name="keyName">the key in pipped</param>
    <VBXC_Summary("Add a DataTable to the cache.")> _
    <VBXC_Param("keyName", "the key in pipped")> _
    Private Sub Add(ByVal keyName As String, ByRef dt As DataTable)

        ' Acquire the file lock.  Try to make it an infinite wait since we don't want odd errors
        ' in the GUI when one thread can't connect.  Instead, it should just block.
        _sync.AcquireWriterLock(-1)
        ' The reference is stored, so later changes the caller makes to dt are seen by every
        ' reader of the cache.
        _cache.Item(keyName) = dt
        _sync.ReleaseLock()
    End Sub

    ''' <summary>Remove all DataTables from the cache.</summary>
    <VBXC_Summary("Remove all DataTables from the cache.")> _
    Public Sub Clear()
        _sync.AcquireWriterLock(-1)
        _cache.Clear()
        _sync.ReleaseLock()
    End Sub

    ''' <summary>Check if a DataTable exists in the cache.</summary>
    ''' <param name="keyName">The key of the cached results.</param>
    ''' <returns>
    '''   <i>Boolean</i>-</br>
    '''   <i>True</i> - the DataTable already exists,</br>
    '''   <i>False</i> - either the DataTable does not exist or some other error occured while adding it
    ''' </returns>
    <VBXC_Summary("Check if a DataTable exists in the cache.")> _
    Private Function Exists(ByVal keyName As String) As Boolean

        Try
            ' The caller must hold _sync; the public overload takes the reader lock for this.
            Return _cache.ContainsKey(keyName)
        Catch e As NullReferenceException
            Return False
        End Try
    End Function

    ''' <summary>Check if a DataTable exists in the cache.</summary>
    ''' <param name="cn">The connection to the database.</param>
    ''' <param name="sqlString">The SQL query used to obtain results.</param>
    ''' <returns>
    '''   <i>Boolean</i>-</br>
    '''   <i>True</i> - the DataTable already exists,</br>
    '''   <i>False</i> - either the DataTable does not exist or some other error occured while adding it
    ''' </returns>
    <VBXC_Summary("Check if a DataTable exists in the cache.")> _
    Public Function Exists(ByRef cn As OdbcConnection, ByVal sqlString As String) As Boolean

        ' Reader locks let several Exists calls run together; Add and Clear wait until they are
        ' released.
        _sync.AcquireReaderLock(-1)

        ' Resolves to the String overload and assigns the function's return value.
        Exists = Exists(GenerateKey(cn, sqlString))

        _sync.ReleaseLock()
    End Function

    ''' <summary>Get an IEnumerator that iterates through the collection.</summary>
    <VBXC_Summary("Get an IEnumerator that iterates through the collection.")> _
    Public Function GetEnumerator() As IEnumerator
        ' Enumeration does not take _sync. An Add or Clear during iteration makes the enumerator
        ' throw InvalidOperationException.
        Return _cache.Values.GetEnumerator
    End Function

#End Region

#Region " Private Members "

    ''' <summary>The internal collection used to hold the DataTables.</summary>
    Private _cache As Hashtable

    ''' <summary>Lock guarding access to the cache.</summary>
    Dim _sync As ReaderWriterLock

#End Region

End Class
