' Maps 28 integer keys (1 to 18 and 21 to 30) one-to-one onto the values 1 to 28. The
' parameterless constructor leaves the table empty, and the Boolean one fills it.
Option Strict Off
Option Explicit On 
Public Class clsHtENC
    Dim i As Integer
    Public _htENC As New Hashtable

    Sub New()

    End Sub
    Sub New(ByVal bl As Boolean)

        _htENC.Add(1, 1)
        _htENC.Add(2, 2)

        _htENC.Add(3, 9)
        _htENC.Add(4, 10)
        _htENC.Add(5, 11)
        _htENC.Add(6, 12)

        _htENC.Add(7, 13)
        _htENC.Add(8, 14)
        _htENC.Add(9, 15)
        _htENC.Add(10, 16)
        _htENC.Add(11, 17)
        _htENC.Add(12, 18)

        _htENC.Add(13, 21)
        _htENC.Add(14, 22)
        _htENC.Add(15, 23)
        _htENC.Add(16, 24)
        _htENC.Add(17, 25)
        _htENC.Add(18, 26)

        _htENC.Add(21, 3)
        _htENC.Add(22, 4)
        _htENC.Add(23, 19)
        _htENC.Add(24, 20)
        _htENC.Add(25, 5)
        _htENC.Add(26, 6)

        'put in the last 4
        _htENC.Add(27, 7)
        _htENC.Add(28, 8)
        _htENC.Add(29, 27)
        _htENC.Add(30, 28)

    End Sub

    ''' <summary>
    ''' Each call creates a new filled instance typed as Object. Cast it and read _htENC: for
    ''' example, key 21 gives 3, and key 19 gives Nothing.
    ''' </summary>
    Shared ReadOnly Property htENC() As Object
        Get
            Dim t As New clsHtENC(True)
            Return t
        End Get
    End Property

End Class
