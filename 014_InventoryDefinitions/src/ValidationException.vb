''' <summary>
''' Exception that carries only a message, which its constructor passes unchanged to the base
''' System.Exception constructor.
''' </summary>
Public Class ValidationException
    Inherits System.Exception

    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
End Class
