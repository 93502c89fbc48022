''' <summary>Exception class for RecordReader.</summary>
Public Class DataRecordException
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
        ' Keeps the original error as InnerException so the underlying cause survives being
        ' rethrown as a DataRecordException.
        MyBase.New(message, innerException)
    End Sub
End Class
