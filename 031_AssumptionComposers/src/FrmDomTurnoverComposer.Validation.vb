' Checks the numeric text boxes and the record name on this composer control, shows messages
' through the error provider err, and tracks visibility and disposal. Each numeric handler trims
' the box text and tests it with IsNumeric. On failure it shows the localized "NumericOnly"
' message and cancels the Validating event, so focus stays in the box. On success it clears the
' message. The name check only flags a blank name and never cancels. Visibility toggles
' okToHandleIndexChanges, AllowClose exposes okToClose, and disposal clears _theInstance.
Imports [Global].StringUtilities

Partial Public Class FrmDomTurnoverComposer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The text is trimmed before IsNumeric runs, so " 0.3 " passes while "" or "abc" fails.
    ''' Because an empty box fails, every numeric field must hold a value before focus can leave it.
    ''' </summary>
    Private Sub SoftwoodFoliageFallRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SoftwoodFoliageFallRate.Validating
        Try
            If Not IsNumeric(SoftwoodFoliageFallRate.Text.Trim) Then
                err.SetError(SoftwoodFoliageFallRate, GetStringResource("NumericOnly"))
                ' Setting Cancel is what holds focus in the box; the error icon alone would let
                ' the user tab away.
                e.Cancel = True
            Else
                ' Passing an empty string removes the icon left by an earlier failed check on this
                ' box.
                err.SetError(SoftwoodFoliageFallRate, "")
            End If
        Catch ex As Exception
            ' Any exception is logged at Information level and swallowed, so validation never
            ' throws to the form. e.Cancel keeps whatever value it had when the exception
            ' occurred.
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' This follows the same trim, IsNumeric, then cancel-or-clear pattern as the softwood foliage
    ''' check above.
    ''' </summary>
    Private Sub AnnualCarbonLossRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AnnualCarbonLossRate.Validating
        Try
            If Not IsNumeric(AnnualCarbonLossRate.Text.Trim) Then
                err.SetError(AnnualCarbonLossRate, GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(AnnualCarbonLossRate, "")
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub AnnualCarbonAddition_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles AnnualCarbonAddition.Validating
        Try
            If Not IsNumeric(AnnualCarbonAddition.Text.Trim) Then
                err.SetError(AnnualCarbonAddition, GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(AnnualCarbonAddition, "")
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The q10 box gets the same check, which only tests that the text is numeric. Range and sign
    ''' are not checked here, so "-5" passes.
    ''' </summary>
    Private Sub q10_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles q10.Validating
        Try
            If Not IsNumeric(q10.Text.Trim) Then
                err.SetError(q10, GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(q10, "")
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub PropToAtmosphere_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles PropToAtmosphere.Validating
        Try
            If Not IsNumeric(PropToAtmosphere.Text.Trim) Then
                err.SetError(PropToAtmosphere, GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(PropToAtmosphere, "")
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' A temperature such as "-2.5" passes, since IsNumeric accepts a leading minus sign.
    ''' </summary>
    Private Sub ReferenceTemp_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ReferenceTemp.Validating
        Try
            If Not IsNumeric(ReferenceTemp.Text.Trim) Then
                err.SetError(ReferenceTemp, GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(ReferenceTemp, "")
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The hard and soft maximum rates are checked separately, and nothing here compares one
    ''' against the other.
    ''' </summary>
    Private Sub MaxDecayRate_hard_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MaxDecayRate_hard.Validating
        Try
            If Not IsNumeric(MaxDecayRate_hard.Text.Trim) Then
                err.SetError(MaxDecayRate_hard, GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(MaxDecayRate_hard, "")
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub MaxDecayRate_soft_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MaxDecayRate_soft.Validating
        Try
            If Not IsNumeric(MaxDecayRate_soft.Text.Trim) Then
                err.SetError(MaxDecayRate_soft, GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(MaxDecayRate_soft, "")
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub OrganicMatterDecayRate_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles OrganicMatterDecayRate.Validating
        Try
            If Not IsNumeric(OrganicMatterDecayRate.Text.Trim) Then
                err.SetError(OrganicMatterDecayRate, GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(OrganicMatterDecayRate, "")
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the numeric checks, a blank name only shows the "EnterRecordName" message and leaves
    ''' e.Cancel unset, so focus may still leave the box. Because of Trim, a name made only of
    ''' spaces counts as blank.
    ''' </summary>
    Private Sub txtName_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        Try
            If txtName.Text.Trim = "" Then
                err.SetError(txtName, GetStringResource("EnterRecordName"))
                Exit Sub
            Else
                err.SetError(txtName, "")
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Both delegates take no arguments and return nothing.
    ''' </summary>
    Public Delegate Sub CloseDOMTurnoverAssumptionComoposerEventHandler()
    Public Delegate Sub EventResetSimulationEventHandler()

    ''' <summary>
    ''' This property reads and writes the okToClose field directly, with no other checks or side
    ''' effects.
    ''' </summary>
    Public Property AllowClose() As Boolean
        Get
            Return Me.okToClose
        End Get
        Set(ByVal Value As Boolean)
            Me.okToClose = Value
        End Set
    End Property

    ''' <summary>
    ''' Showing the control brings it in front of its siblings and sets okToHandleIndexChanges to
    ''' True. Hiding it sets the flag to False, so code reading the flag sees True only while the
    ''' control is visible.
    ''' </summary>
    Private Sub FrmDomTurnoverComposer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            Me.okToHandleIndexChanges = True
        Else
            Me.okToHandleIndexChanges = False
        End If
    End Sub

    ''' <summary>
    ''' Clearing _theInstance on disposal drops that field's reference to this disposed control.
    ''' </summary>
    Private Sub FrmDomTurnoverComposer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        _theInstance = Nothing
    End Sub

    Private Sub ContainerControl1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContainerControl1.Click

    End Sub

End Class
