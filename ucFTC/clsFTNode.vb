' A node of the forest-type tree: a classifier (top level) or one of its values.
Public Class clsFTNode
    Inherits TreeNode

    Public ClassifierID As Short
    Public ClassifierValueID As Short
    Public ValueName As String

    Public Sub New(ByVal classifierID As Short, ByVal classifierValueID As Short, ByVal valueName As String)
        MyBase.New(valueName)
        Me.ClassifierID = classifierID
        Me.ClassifierValueID = classifierValueID
        Me.ValueName = valueName
    End Sub

    Public ReadOnly Property IsClassifier() As Boolean
        Get
            Return Parent Is Nothing
        End Get
    End Property
End Class
