' Applies one fixed set of tooltip delays to a ToolTip and attaches text to a control, logging any
' failure instead of throwing it.
Imports Logger

Module Utils


    Public Sub setToolTip(ByRef tip As ToolTip, ByRef ctrl As Control, ByVal tipStr As String)
        Try
            tip.Active = True
            tip.AutoPopDelay = 5000
            tip.InitialDelay = 1000
            tip.ReshowDelay = 100
            tip.ShowAlways = True

            tip.SetToolTip(ctrl, tipStr)
        Catch eX As Exception
            Log.WriteLine(eX.ToString, LogIcons.Unknown)
        End Try

    End Sub


End Module
