' Typed list of GridColumn objects built on CollectionBase. The indexer casts items out of the
' inner list, and Swap exchanges two positions in place.
Imports System
Imports System.Collections
<Serializable()> Public Class GridColumnCollection
    Inherits CollectionBase

    'Constructor
    Public Sub New()
    End Sub
    'Methods
    Public Default Property Item(ByVal pos As Integer) As GridColumn
        Get
            Item = CType(Me.InnerList.Item(pos), GridColumn)
        End Get
        Set(ByVal Value As GridColumn)
            Me.InnerList.Item(pos) = Value
        End Set
    End Property

    Public Sub Add(ByRef gColumn As GridColumn)
        Me.InnerList.Add(gColumn)
    End Sub

    ''' <summary>
    ''' Both positions must be valid indexes, or the inner list throws before anything changes.
    ''' Equal positions leave the list as it was.
    ''' </summary>
    Public Sub Swap(ByVal pos1 As Integer, ByVal pos2 As Integer)

        Dim tmp As GridColumn = CType(Me.InnerList.Item(pos1), GridColumn)
        Me.InnerList.Item(pos1) = Me.InnerList.Item(pos2)
        Me.InnerList.Item(pos2) = tmp


    End Sub

    Public Sub Dump()
        Dim gc As GridColumn
        For Each gc In Me
            'do nothing
        Next
    End Sub

End Class
