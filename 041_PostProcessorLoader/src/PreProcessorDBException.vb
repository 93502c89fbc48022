''' <summary>Exception class for frmLoader.</summary>
Public Class PreProcessorDBException
    Inherits Exception

    ''' <summary>Basic exception.</summary>
    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>Basic exception with a message.</summary>
    Public Sub New(ByVal str As String)
        MyBase.New(str)
    End Sub

    ''' <summary>Basic exception with a message and an Inner Exception.</summary>
    Public Sub New(ByVal message As String, ByVal innerException As Exception)
        ' Inherits Exception directly, so a catch for PostProcessorException does not catch this
        ' type.
        MyBase.New(message, innerException)
    End Sub

End Class
