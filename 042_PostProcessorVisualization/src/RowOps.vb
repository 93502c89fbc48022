''' <summary>
''' Helpers that read a typed value from a DataRow field, falling back to a default on failure.
''' </summary>
Public Class RowOps

    ''' <summary>
    ''' Each helper reads the named field and converts it with the matching VB conversion operator.
    ''' Any exception, such as an unknown column name or a DBNull value, is caught and the type's
    ''' fallback is returned instead.
    ''' </summary>
    Public Shared Function ToInt(ByVal row As DataRow, ByVal fieldName As String) As Integer
        Dim value As Integer
        Try
            ' CInt rounds half to even, so a stored 2.5 gives 2 and 3.5 gives 4.
            value = CInt(row(fieldName))
        Catch ex As Exception
            value = 0
        End Try
        Return value
    End Function

    Public Shared Function ToDouble(ByVal row As DataRow, ByVal fieldName As String) As Double
        Dim value As Double
        Try
            value = CDbl(row(fieldName))
        Catch ex As Exception
            value = 0.0
        End Try
        Return value
    End Function

    Public Shared Function ToBool(ByVal row As DataRow, ByVal fieldName As String) As Boolean
        Dim value As Boolean
        Try
            value = CBool(row(fieldName))
        Catch ex As Exception
            value = False
        End Try
        Return value
    End Function

    Public Shared Function ToDate(ByVal row As DataRow, ByVal fieldName As String) As DateTime
        Dim value As DateTime
        Try
            value = CDate(row(fieldName))
        Catch ex As Exception
            ' DateTime.MinValue is the "no date" result for callers to test against.
            value = DateTime.MinValue
        End Try
        Return value
    End Function

    ''' <summary>
    ''' Taking two parameters, this overloads rather than replaces Object.ToString.
    ''' </summary>
    Public Overloads Shared Function ToString(ByVal row As DataRow, ByVal fieldName As String) As String
        Dim value As String
        Try
            value = CStr(row(fieldName))
        Catch ex As Exception
            value = ""
        End Try
        Return value
    End Function

End Class
