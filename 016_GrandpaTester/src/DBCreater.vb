''' <summary>
''' Opens an OLE DB connection through the DBConnector constructors, which can create a missing
''' Access file. createDB then runs each listed SQL statement in order as a non-query.
''' </summary>
Public Class DBCreater
    Inherits DBConnector

    ' ==============
    ' OVERLOADED CONSTRUCTOR(S)
    ' ===============
    Public Sub New(ByVal dbPath As String, ByVal dbType As DBConnector.DatabaseType)
        MyBase.New(dbPath, dbType, connectionType.oledb)
    End Sub

    Public Sub New(ByVal dbPath As String, ByVal dbInfo As String)
        MyBase.New(dbPath, dbInfo, connectionType.oledb)
    End Sub

    Public Sub createDB(ByVal arryListOfSQLCreateClauses As ArrayList)
        executeQuery(arryListOfSQLCreateClauses)
    End Sub

End Class
