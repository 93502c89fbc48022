Imports System.data
Imports System.data.OleDb

''' <summary>
''' Declares only signatures: a read-write DataSet property and table operations taking names and
''' query text, with behavior left to implementers.
''' </summary>
Public Interface IDBRetriever

#Region " Properties "

    Property ds() As DataSet

#End Region

#Region " MethodSignatures "

    Sub getTable(ByVal TableName As String)

    ''' <summary>
    ''' TableID is -999 when the caller passes none.
    ''' </summary>
    Sub getTable(ByVal TargetTableName As String, ByVal SelQuery As String, Optional ByVal TableID As Integer = -999)

    ''' <summary>
    ''' Takes the query first and the table name second, the reverse of the two-string getTable
    ''' overload.
    ''' </summary>
    Sub commitTbl(ByVal _qrySel As String, ByVal tblSel As String)

#End Region


End Interface
