' Holds four public option values, which the constructor and Reset both set to the same starting
' values.
Option Strict Off
Option Explicit On 
Public Class TROption
    Public classifierSetID As Integer
    Public proportion As Single
    Public RegenDelay As Integer
    Public ResetAgeClass As Short

    Public Sub New()
        classifierSetID = -9
        proportion = 0
        RegenDelay = 0
        ResetAgeClass = 0
    End Sub

    ''' <summary>
    ''' Returns an instance to its constructor state so it can be reused; change defaults here and
    ''' in New together.
    ''' </summary>
    Public Sub Reset()
        classifierSetID = -9
        proportion = 0
        RegenDelay = 0
        ResetAgeClass = 0
    End Sub
End Class
