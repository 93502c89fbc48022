''' <summary>
''' Keeps DataTables in a Hashtable keyed by a string id: RunTable pairs a DataTable with its id,
''' and RunTableCollection stores each RunTable under that id. Lookups by Guid and DBDesc first
''' build the key through TitleGenerator.Generate, so they find a table only if it was added with an
''' id equal to that generated string. Add uses Hashtable.Add, which throws on a duplicate id, while
''' removing an absent id does nothing. GetRunsInAsc returns the ids as a sorted array.
''' </summary>
Public Class RunTable

    Public tableInfo As String 'true id for this table
    Public DataTable As DataTable 'information

    Public Sub New(ByVal sourceTableInfo As String, ByVal theDT As DataTable)
        tableInfo = sourceTableInfo
        DataTable = theDT
    End Sub
End Class

Public Class RunTableCollection
    Private _ht As New Hashtable
#Region " Collection Implementation "

    Public ReadOnly Property Count() As Integer
        Get
            Return _ht.Count
        End Get
    End Property

    Public ReadOnly Property IsSynchronized() As Boolean
        Get
            Return _ht.IsSynchronized
        End Get
    End Property

    Public ReadOnly Property IsFixedSize() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property IsReadOnly() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property SyncRoot() As Object
        Get
            Return _ht.SyncRoot()
        End Get
    End Property

#End Region

#Region " Accessors "

    ''' <summary>
    ''' Returns Nothing when no table is stored under the generated key, because the Hashtable
    ''' indexer returns Nothing for a missing key.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal ivu As Guid, ByVal dbInfo As DBDesc) As RunTable
        Get
            Return _ht(Me.Generatekey(ivu, dbInfo))
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal sourceDTInfo As String) As RunTable
        Get
            Return _ht(sourceDTInfo)
        End Get
    End Property


    ''' <summary>
    ''' Hands out the live Hashtable, so changes made through it change this collection directly and
    ''' skip Add.
    ''' </summary>
    Public ReadOnly Property GetAllTables() As Hashtable
        Get
            Return _ht
        End Get
    End Property

#End Region

#Region " Methods "

    Public Sub Add(ByVal rt As RunTable)
        _ht.Add(rt.tableInfo, rt)
    End Sub

    Public Function Contains(ByVal ivu As Guid, ByVal dbInfo As DBDesc) As Boolean
        Return Contains(Generatekey(ivu, dbInfo))
    End Function

    Private Function Contains(ByVal tableInfo As String) As Boolean
        Return _ht.ContainsKey(tableInfo)
    End Function

    Public Sub Remove(ByVal rt As RunTable)
        Remove(rt.tableInfo)
    End Sub

    Public Sub Remove(ByVal tableInfo As String)
        _ht.Remove(tableInfo)
    End Sub

    Public Function GetRunsInAsc() As String()
        ' An upper bound of Count - 1 gives one slot per key; with no keys the bound is -1 and an
        ' empty array comes back.
        Dim runs(_ht.Keys.Count - 1) As String
        Dim i As Integer = 0
        Dim e As IEnumerator = _ht.Keys.GetEnumerator
        While e.MoveNext
            runs(i) = e.Current
            i += 1
        End While
        ' Compares character by character, so for example "Run10" sorts before "Run2".
        Array.Sort(runs)
        Return runs
    End Function

    Public Function Generatekey(ByVal ivu As Guid, ByVal dbinfo As DBDesc) As String
        Return TitleGenerator.Generate(ivu, dbinfo)
    End Function
#End Region

End Class
