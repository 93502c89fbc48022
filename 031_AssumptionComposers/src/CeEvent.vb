' Event arguments carrying one Int16 identifier, set once by the constructor and exposed read-only
' afterward.
Option Strict Off
Option Explicit On


Public Class CeEvent
    Inherits System.EventArgs
    Public ReadOnly Property sgsClimId() As Int16
        Get
            Return _sgsClimId
        End Get
    End Property
    Private _sgsClimId As Int16

    Sub New(ByVal sgsClmId As Int16)
        _sgsClimId = sgsClmId
    End Sub
End Class
