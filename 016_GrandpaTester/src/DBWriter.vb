Imports System.Data.OleDb
''' <summary>
''' Writes data over an OLE DB connection; statements reach the database through actualDBWriter.
''' </summary>
Public Class DBWriter
    Inherits DBConnector

    ''************************************Start::USE***********************************
    ''Schema fetcher is useful when we would like to create our own tables. 
    ''One can simply fetch the schema of the table from XML file and respective DB.
    ''It would be efficient to do it at the database end so that this class can really help the user
    ''if the schema is well defined from the beginning.

    'DB writer is mainly used to update more than one columns at a time. Its already built in a class.
    'TO inset data in just one column, there are small nuances of DBReader class used in normal programming with ODBC ado calls.
    'The thing t orember in such case is that the column is not null nor it has predefined value and Step data type matches.
    '************************************END::USE***********************************

    ' ==============
    ' OVERLOADED CONSTRUCTOR(S)
    ' ===============
    Public Sub New(ByVal fullPathToDB As String, ByVal dbType As DBConnector.DatabaseType)
        ' Both constructors always open OLE DB, whatever the database type.
        MyBase.New(fullPathToDB, dbType, connectionType.oledb)

    End Sub


    Public Sub New(ByVal fullPathToDB As String, ByVal connectionInfo As String)
        MyBase.New(fullPathToDB, connectionInfo, connectionType.oledb)

    End Sub

    Public Sub Writer(ByVal insertClause As String)

    End Sub

    Public Sub Write(ByVal listOfInsertClauses As ArrayList)

    End Sub

    Public Sub Write(ByVal insertClauses As String())

    End Sub

    Public Sub Write(ByVal insertClauses As String, ByVal delim As String)

    End Sub

    Public Sub Write(ByVal insertClauses As String, ByVal delim As Char)

    End Sub

    Public Sub Write(ByVal dt As DataTable)

    End Sub


    Public Sub Write(ByVal tblName As String, ByVal colNames As ArrayList, ByVal vals As ArrayList)


    End Sub

    Public Sub Write(ByVal tblName As String, ByVal colNames As String(), ByVal vals As String())


    End Sub

    Public Sub Write(ByVal tblName As String, ByVal colNames As String, ByVal vals As String, ByVal delim As String)

    End Sub

    Public Sub Write(ByVal tblName As String, ByVal colNames As String, ByVal vals As String, ByVal delim As Char)

    End Sub

    Public Sub Write(ByVal tblName As String, ByVal colName As String, ByVal val As String)

    End Sub

    Public Sub Write(ByVal tblName As String, ByVal colNames As String(), ByVal vals As ArrayList)

    End Sub


    Public Sub Write(ByVal tblName As String, ByVal colNames As String, ByVal vals As ArrayList, ByVal delim As String)

    End Sub


    ''' <summary>
    ''' Each entry is executed via ToString in order. The first failing statement throws and stops
    ''' the rest, rows already written stay, and an empty list writes nothing.
    ''' </summary>
    Public Sub actualDBWriter(ByVal listOfInsertClauses As ArrayList)
        Me.executeQuery(listOfInsertClauses)

    End Sub

End Class
