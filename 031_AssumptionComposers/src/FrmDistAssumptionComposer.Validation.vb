' Checks the two record-name text boxes when they lose focus. A blank name is flagged through the
' shared error provider. A filled name clears the flag and, while an add is in progress, enables
' the matching save button. Visibility changes switch okToHandleIndexChanges, and disposal clears
' the _theInstance reference. The file also declares the delegate signatures and two EventArgs
' classes that each carry one integer id.
Option Strict Off
Option Explicit On

Imports Logger


Partial Public Class FrmDistAssumptionComposer
    Inherits System.Windows.Forms.UserControl

#Region "TextBox Validations"


    Private Sub txtDgsName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDgsName.Validating
        Try
            ' Trim makes a name of only spaces count as blank. e.Cancel is never set, so focus
            ' still moves on and the error icon is the only signal.
            If txtDgsName.Text.Trim = "" Then
                Me.errPro.SetError(txtDgsName, [Global].StringUtilities.GetStringResource("EnterRecordName"))
            Else
                Me.errPro.SetError(txtDgsName, "")
                ' The save button is enabled here only during an add; a filled name outside an add
                ' leaves the button unchanged.
                If addNewInProgress Then
                    btnSaveDgs.Enabled = True
                End If
            End If
        Catch ex As Exception
            ' Any exception is logged and swallowed, so the error provider keeps whatever state it
            ' had before.
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Failed) ' write out to stream.
        End Try
    End Sub

    Private Sub txtTrName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTrName.Validating
        Try
            If txtTrName.Text.Trim = "" Then
                Me.errPro.SetError(txtTrName, [Global].StringUtilities.GetStringResource("EnterRecordName"))
            Else
                Me.errPro.SetError(txtTrName, "")
                If addNewInProgress Then
                    btnSaveTr.Enabled = True
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Failed) ' write out to stream.
        End Try
    End Sub
    Public Property AllowClose() As Boolean
        Get
            Return okToClose
        End Get

        Set(Value As Boolean)
            okToClose = Value
        End Set
    End Property


#End Region

#Region "Event Handlers"

    Private Sub FrmDistAssumptionComposer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            ' The flag is set true on show and false on hide, which ties it to the control's
            ' visibility.
            okToHandleIndexChanges = True
        Else
            okToHandleIndexChanges = False
        End If
    End Sub

    Private Sub FrmDistAssumptionComposer_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Drops the reference so that _theInstance does not keep pointing at a disposed control.
        _theInstance = Nothing
    End Sub

    Public Delegate Sub CloseDistAssumptionComposerEventHandler()
    Public Delegate Sub EventResetSimulationEventHandler()
    Public Delegate Sub launchDeeEventEventHandler(ByVal lstofDistGrpScnID As ArrayList, ByVal distTypeName As String)
    Public Delegate Sub launchTreEventEventHandler(ByVal spuGrpTrID As Int16)


    Private Sub txtTssDgs_TextChanged(sender As Object, e As EventArgs) Handles txtTssDgs.TextChanged

    End Sub

    Private Sub Label18_Click(sender As Object, e As EventArgs) Handles Label18.Click

    End Sub

#End Region

End Class    

    ''' <summary>
    ''' Provides data for the TreEvent event.
    ''' </summary>
    Public Class TreEvent : Inherits EventArgs

        Dim _trId As Integer

        Public Sub New(ByVal trId As Integer)
            _trId = trId
        End Sub

        Public ReadOnly Property trId() As Integer
            Get
                Return _trId
            End Get
        End Property

    End Class

    Public Class DeeEvent : Inherits EventArgs

        Dim _dgsId As Integer

        Public Sub New(ByVal dgsId As Integer)
            _dgsId = dgsId
        End Sub

        Public ReadOnly Property dgsId() As Integer
            Get
                Return _dgsId
            End Get
        End Property

    End Class
