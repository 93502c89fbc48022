''' <summary>Exception class for DBBase.</summary>
Public Class PostProcessorException
    Inherits Exception

    ''' <summary>Basic exception.</summary>
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>Basic exception with a message.</summary>
    Public Sub New(ByVal message As String)
        MyBase.New(message)
    End Sub
    ''' <summary>Basic exception with a message and an Inner Exception.</summary>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        MyBase.New(message, innerException)
    End Sub

    Public Overrides Function GetBaseException() As System.Exception
        ' Returns the innermost exception along the InnerException chain, exactly as the base
        ' Exception implementation does.
        Return MyBase.GetBaseException()
    End Function


End Class
