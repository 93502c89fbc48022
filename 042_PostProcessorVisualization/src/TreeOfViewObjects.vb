' A TreeView subclass that carries an ArrayList of view nodes, exposed through a replaceable
' property.
Imports System.Windows.Forms

Public Class TreeOfViewObjects
    Inherits System.Windows.Forms.TreeView
#Region "Members"
    Private _viewNodes As New ArrayList

    Public Property viewNodes() As ArrayList
        Get
            Return Me._viewNodes
        End Get
        Set(ByVal Value As ArrayList)
            Me._viewNodes = Value
        End Set
    End Property

#End Region

End Class
