Public Class GrowthCurveEditor
    Inherits ToolboxControls.Base
    Private Sub LaunchingGCEDetail(ByVal gcdID As Integer, ByVal cSet As String)

    End Sub

    ''' <summary>
    ''' Private so that instances come only through GetInstance.
    ''' </summary>
    Private Sub New()
    End Sub

    Private Shared _instance As GrowthCurveEditor
    Public Shared Function GetInstance() As ucGCE.GrowthCurveEditor
        If IsNothing(_instance) Then
            _instance = New GrowthCurveEditor
        End If

        Return _instance
    End Function

    ''' <summary>
    ''' Later GetInstance calls build a fresh editor, while existing references keep the old one.
    ''' </summary>
    Public Sub Referesh()
        _instance = Nothing
    End Sub
End Class
