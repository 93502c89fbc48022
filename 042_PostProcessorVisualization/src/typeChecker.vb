Option Explicit On
Public Class typeChecker
    ''' <summary>
    ''' Only boxed Short, Integer, Long, Double or Decimal values count; Single, Byte, unsigned
    ''' types, numeric strings and Nothing return False.
    ''' </summary>
    Public Shared Function isNumber(ByVal value As Object) As Boolean
        If TypeOf value Is Integer OrElse _
                TypeOf value Is Int16 OrElse _
                TypeOf value Is Int32 OrElse _
                TypeOf value Is Int64 OrElse _
                TypeOf value Is Long OrElse _
                TypeOf value Is Double OrElse _
                TypeOf value Is Decimal Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Nothing and Char values return False.
    ''' </summary>
    Public Shared Function isText(ByVal value As Object) As Boolean
        If TypeOf value Is String Then
            Return True
        End If
        Return False
    End Function
End Class
