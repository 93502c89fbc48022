Imports System.Windows.Forms
Public Class DataGridWithDeletingRowOption
    Inherits DataGrid
    Private myHitTest As HitTestInfo
    Private Const WM_KEYDOWN As Integer = &H100
    Private myAllowDelete As Boolean = False
    Property AllowDelete() As Boolean
        Get
            Return myAllowDelete
        End Get
        Set(ByVal Value As Boolean)
            myAllowDelete = Value
        End Set
    End Property
    ''' <summary>
    ''' Mono's DataGrid paints itself without raising Paint, so the grid raises it once it has
    ''' painted, for the handlers that draw over it (the matrix editor's source pool names).
    ''' </summary>
    Public Shadows Event Paint As PaintEventHandler
    Protected Overrides Sub OnPaint(ByVal pe As PaintEventArgs)
        MyBase.OnPaint(pe)
        RaiseEvent Paint(Me, pe)
    End Sub
    Overrides Function PreProcessMessage(ByRef msg As System.Windows.Forms.Message) As Boolean
        Try
            ' The low 16 bits of WParam hold the virtual-key code.
            Dim keyPressed As Keys = CType((msg.WParam.ToInt32() And &HFFFF), Keys)
            ' Returning True marks the key as handled, so the base grid never gets Delete and
            ' keeps the row while AllowDelete is False.
            If keyPressed = Keys.Delete And msg.Msg = WM_KEYDOWN AndAlso Not myAllowDelete Then Return True
            Return MyBase.PreProcessMessage(msg)
        Catch ex As Exception
        End Try

    End Function
End Class
