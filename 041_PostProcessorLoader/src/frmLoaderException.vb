''' <summary>Exception class for frmLoader.</summary>
Public Class frmLoaderException
    Inherits PostProcessorException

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
        ' Wraps the original exception as InnerException; a catch for PostProcessorException also
        ' catches this type.
        MyBase.New(message, innerException)
    End Sub
End Class
