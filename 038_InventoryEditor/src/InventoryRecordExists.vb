''' <summary>
''' Shows three radio options (add an area, replace with a new area, or take no action) and copies
''' which one is checked into the three public flags, which the caller can read after the form
''' closes. OK closes the form only once a choice passes setUserDecision.
''' </summary>
Public Class InventoryRecordExists
    Public blnAddArea As Boolean
    Public blnReplaceWithNewArea As Boolean
    Public blnNoAction As Boolean

    Public Sub New()
        MyBase.New()

        System.Threading.Thread.CurrentThread.CurrentUICulture = _
            Global.Global.StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "User Decision"
    Private Function setUserDecision() As Boolean
        Try
            Me.blnAddArea = Me.RadioAddArea.Checked
            Me.blnReplaceWithNewArea = Me.RadioReplace.Checked
            Me.blnNoAction = Me.RadioNoAction.Checked
            ' All three flags false means nothing is checked, so the user is prompted and the
            ' dialog stays open.
            If blnAddArea = False And blnReplaceWithNewArea = False And blnNoAction = False Then
                MsgBox(Global.Global.StringUtilities.GetStringResource("frmIREmakeSelection"), MsgBoxStyle.Information, Global.Global.StringUtilities.GetStringResource("clasIEinventoryEditor"))
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            ' After logging, the function ends without a Return and yields the default False, so
            ' OK leaves the form open.
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Function

#End Region

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If setUserDecision() Then
            Me.Close()
        End If
    End Sub

End Class
