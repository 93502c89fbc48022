' Search form of the archive index's default disturbance matrices.
Public Class frmDMDefaultSearch
    Inherits frmDMSearch

    Public Sub New()
        MyBase.New(False)
    End Sub

End Class
