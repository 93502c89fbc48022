' Exposes a DataRow through the Record interface, passing index and name reads and writes straight
' to the row.
Option Strict On
Option Explicit On

Imports System
Imports System.Data

Public Class DataRecord
    Implements Record

    Private _row As DataRow

    Public Sub New(ByRef dr As DataRow)
        _row = dr
    End Sub

    Public Property Item(ByVal intIndex As Integer) As Object Implements Record.Item
        Get
            Return _row.Item(intIndex)
        End Get
        Set(ByVal Value As Object)
            _row.Item(intIndex) = Value
        End Set
    End Property

    Public Property Item(ByVal strIndex As String) As Object Implements Record.Item
        Get
            Return _row.Item(strIndex)
        End Get
        Set(ByVal Value As Object)
            _row.Item(strIndex) = Value
        End Set
    End Property

    ''' <summary>
    ''' Adding succeeds only for a row created by that table's NewRow and not yet added; a second
    ''' Commit throws.
    ''' </summary>
    Public Sub Commit() Implements Record.Commit
        _row.Table.Rows.Add(_row)
    End Sub
End Class
