' Names a plug-in class: display name, version and the manifest resource name of its icon.
<AttributeUsage(AttributeTargets.Class)> Public Class DBCAttribute
    Inherits Attribute

    Public ReadOnly Name As String
    Public ReadOnly Version As String
    Public ReadOnly Icon As String

    Public Sub New(ByVal name As String, ByVal version As String, ByVal icon As String)
        Me.Name = name
        Me.Version = version
        Me.Icon = icon
    End Sub
End Class
