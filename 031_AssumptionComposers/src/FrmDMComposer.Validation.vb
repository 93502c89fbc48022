' Validates the record name and handles view events for a composer user control. An empty name
' sets an error message, and changing tabs selects the first list item again so that its selection
' handlers run once more. That reselection happens only while the control is visible, which a
' visibility flag tracks.
Partial Public Class FrmDMComposer
    Inherits System.Windows.Forms.UserControl

#Region "Class Scope Variables"
#End Region

#Region "Custom Events"
    Public Delegate Sub launchDmEditorEventHandler(ByVal dmId As Short, ByVal dmName As String, ByVal dmStrucId As Short)
    Public Delegate Sub EventResetSimulationEventHandler()
    Public Delegate Sub CloseDMAssumptionComposerEventHandler()
#End Region

#Region "Event Handlers"
    Private Sub txtSpuGrpDmName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSpuGrpDmName.Validating
        Try
            ' Names that are only whitespace count as empty. The error stays visible until a real
            ' name is entered, but focus is never cancelled.
            If Len(txtSpuGrpDmName.Text.Trim) = 0 Then
                err.SetError(txtSpuGrpDmName, "Enter record name")
            Else
                err.SetError(txtSpuGrpDmName, "")
            End If
        Catch ex As System.Exception
            ' Exceptions are logged and not rethrown.
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub tbCtrl_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbCtrl.SelectedIndexChanged
        If Me.okToHandleIndexChanges Then
            If Me.lstSpuGrpDm.SelectedIndex = 0 Then
                ' Clearing the selection first makes setting 0 raise SelectedIndexChanged, even
                ' though item 0 was already selected.
                Me.lstSpuGrpDm.SelectedIndex = -1
                Me.lstSpuGrpDm.SelectedIndex = 0
            End If
        End If
    End Sub

#Region "UserControl Event Handers"

    Public Property AllowClose() As Boolean
        Get
            Return okToClose
        End Get
        Set(ByVal incoming As Boolean)
            okToClose = incoming
        End Set
    End Property
#End Region

    Private Sub FrmDMComposer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            okToHandleIndexChanges = True
        Else
            okToHandleIndexChanges = False
        End If
    End Sub

    Private Sub FrmDMComposer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        _theInstance = Nothing
    End Sub

    Private Sub Label5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label5.Click

    End Sub

#End Region

End Class
