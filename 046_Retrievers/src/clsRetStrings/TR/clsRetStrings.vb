' Declares the tblNames and tblQueryStrings classes for TR, both empty.
Namespace clsRetStrings.TR
    Public Class tblNames

    End Class

    Public Class tblQueryStrings

    End Class
End Namespace
