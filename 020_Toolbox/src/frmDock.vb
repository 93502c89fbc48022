' The second-part document registry under the name disposeAllOpenForms uses for it.
Public Class frmDock

    Public Shared ReadOnly Property FrmDock2nd() As MainDocksCollection
        Get
            Return MainDocksCollection.GetInstance()
        End Get
    End Property

End Class
