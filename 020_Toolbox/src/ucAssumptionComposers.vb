' Hosts a set of assumption and simulation composer controls in the tabs of TabControl1, creating
' each composer only when its tab is first selected and placing it on that page. Each composer is
' fetched through its type's getInstance call and kept in a field. The handlers below are tied to
' those fields by Handles clauses, so a composer's events only start reaching this control once
' its tab has been opened and the field assigned. Events from the children are raised again
' unchanged as this control's own events, so a parent form subscribes only here. CloseComposers
' walks the same fields to set AllowClose on whichever composers exist.
Imports System.Threading.Thread

Public Class ucAssumptionComposers
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Raised when any of ten composers reports its own close event; the parent cannot tell from it
    ''' which composer asked to close.
    ''' </summary>
    Public Event CloseAssumptionComposers()
    ''' <summary>
    ''' Relays of editor-launch requests from the disturbance, disturbance matrix and climate
    ''' composers, carrying exactly the arguments the composer supplied.
    ''' </summary>
    Public Event launchDeeEvent(ByVal lstofDistGrpScnID As ArrayList, ByVal distTypeName As String)
    Public Event launchTreEvent(ByVal spuGrpTrID As Short)
    Public Event launchDmEditor(ByVal dmId As Short, ByVal dmName As String, ByVal dmStrucId As Short)
    Public Event LaunchCeEvent(ByVal sender As Object, ByVal e As AssumptionComposers.CeEvent)
    ''' <summary>
    ''' Raised once for every reset event from any of the ten composers wired to
    ''' HandleResetSimulationevent.
    ''' </summary>
    Public Event EventResetSimulation()
#Region "TabControl1_Additions"

    ''' <summary>
    ''' Sets the UI culture before InitializeComponent so that localized resources loaded by the
    ''' designer code resolve in Global.StringUtilities.ci; the setting applies to the whole current
    ''' thread, not just this control.
    ''' </summary>
    Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub
    ''' <summary>
    ''' Marks every composer created so far as allowed to close. A field is still Nothing if its tab
    ''' was never opened, hence each null check. All the steps share one Try, so an exception from
    ''' one setter skips the remaining composers and is only written to the log at Information
    ''' level.
    ''' </summary>
    Private Sub CloseComposers()
        Try
            If Not Me._ucDMAssumptionsComposer Is Nothing Then Me._ucDMAssumptionsComposer.AllowClose = True
            If Not Me._ucVolToBioAssumptionsComposer Is Nothing Then Me._ucVolToBioAssumptionsComposer.AllowClose = True
            If Not Me._ucBiomassTurnoverParameterAssumptionsComposer Is Nothing Then Me._ucBiomassTurnoverParameterAssumptionsComposer.AllowClose = True
            If Not Me._ucDOMTurnoverParameterAssumptionsComposer Is Nothing Then Me._ucDOMTurnoverParameterAssumptionsComposer.AllowClose = True
            If Not Me._ucClimateAssumptionComposer Is Nothing Then Me._ucClimateAssumptionComposer.AllowClose = True
            If Not Me._ucGrowthAndYieldAssumptionComposer Is Nothing Then Me._ucGrowthAndYieldAssumptionComposer.AllowClose = True
            If Not Me._ucHistoricGCComposer Is Nothing Then Me._ucHistoricGCComposer.AllowClose = True
            If Not Me._ucHistoricDistTypeComposer Is Nothing Then Me._ucHistoricDistTypeComposer.AllowClose = True
            If Not Me._ucNonForestComposer Is Nothing Then Me._ucNonForestComposer.AllowClose = True
            If Not Me._ucDisturbanceActivityAssumptionComposer Is Nothing Then Me._ucDisturbanceActivityAssumptionComposer.AllowClose = True
            If Not Me._ucSimulationComposer Is Nothing Then Me._ucSimulationComposer.AllowClose = True
            If Not Me._ucStandInitComposer Is Nothing Then Me._ucStandInitComposer.AllowClose = True
            If Not Me._ucModelRunComposer Is Nothing Then Me._ucModelRunComposer.AllowClose = True
            If Not Me._ucRunGrowthMultipliersAssumptionComposer Is Nothing Then Me._ucRunGrowthMultipliersAssumptionComposer.AllowClose = True
            If Not Me._ucRunDistMultScenarioAssumptionComposer Is Nothing Then Me._ucRunDistMultScenarioAssumptionComposer.AllowClose = True
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the page for the newly selected tab on demand. Each branch takes the same two steps:
    ''' fetch the composer through getInstance if its field is still Nothing, then add it to the
    ''' page only if the page holds no controls. Example: first selecting Climate assigns
    ''' _ucClimateAssumptionComposer and adds it; selecting Climate again finds the field set and
    ''' one control on the page, so nothing changes and the same instance, with its state, is shown.
    ''' </summary>
    Private Sub TabControl1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabControl1.SelectedIndexChanged
        Dim i As Integer = TabControl1.SelectedIndex

        ' Pages are matched by their current position in TabPages, looked up on every selection,
        ' so reordering pages does not break the mapping.
        If (i = TabControl1.TabPages.IndexOf(TabPageDistMult)) Then

            If Me._ucRunDistMultScenarioAssumptionComposer Is Nothing Then
                Me._ucRunDistMultScenarioAssumptionComposer = AssumptionComposers.FrmDistMultComposer.getInstance
            End If

            ' The Count check stops a repeat visit from adding the control again; it also means
            ' the composer is never added if the page already holds some other control.
            If TabPageDistMult.Controls.Count <= 0 Then

                Me.TabPageDistMult.Controls.Add(Me._ucRunDistMultScenarioAssumptionComposer)

            End If


        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageRunGrowthMultiplierScenario) Then

            If Me._ucRunGrowthMultipliersAssumptionComposer Is Nothing Then
                Me._ucRunGrowthMultipliersAssumptionComposer = AssumptionComposers.FrmGrowthMultiplierComposer.getInstance
            End If

            If Me.TabPageRunGrowthMultiplierScenario.Controls.Count <= 0 Then

                Me.TabPageRunGrowthMultiplierScenario.Controls.Add(Me._ucRunGrowthMultipliersAssumptionComposer)

            End If

        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageSimulation) Then

            If Me._ucSimulationComposer Is Nothing Then
                ' The simulation composer's close and reset handlers start receiving events from
                ' this assignment on.
                Me._ucSimulationComposer = SimulationComposer.SimulationComposer.FrmSim.getInstance
            End If
            If Me.TabPageSimulation.Controls.Count <= 0 Then

                Me.TabPageSimulation.Controls.Add(Me._ucSimulationComposer)

            End If

        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageStandInitialization) Then

            If Me._ucStandInitComposer Is Nothing Then
                Me._ucStandInitComposer = SimulationComposer.SimulationComposer.FrmStand.getInstance

                ' HandleUpdateSimulation is attached here only in the branch that first creates
                ' the composer, so this explicit subscription happens once per assignment of the
                ' field.
                AddHandler Me._ucStandInitComposer.EventUpdateSimulation, AddressOf HandleUpdateSimulation

            End If
            If Me.TabPageStandInitialization.Controls.Count <= 0 Then

                Me.TabPageStandInitialization.Controls.Add(Me._ucStandInitComposer)

            End If

        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageCBMRun) Then

            If Me._ucModelRunComposer Is Nothing Then
                ' As with stand initialization, the model-run composer gets its explicit update
                ' subscription only when it is first created.
                Me._ucModelRunComposer = SimulationComposer.SimulationComposer.FrmRun.getInstance

                AddHandler Me._ucModelRunComposer.EventUpdateSimulation, AddressOf HandleUpdateSimulation

            End If
            If Me.TabPageCBMRun.Controls.Count <= 0 Then

                Me.TabPageCBMRun.Controls.Add(Me._ucModelRunComposer)

            End If

        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageDisturbanceAndManagement) Then

            If Me._ucDisturbanceActivityAssumptionComposer Is Nothing Then
                ' Assigning this field is what activates its launch, close and reset handlers
                ' below, so relaying to the host begins at this point.
                Me._ucDisturbanceActivityAssumptionComposer = AssumptionComposers.FrmDistAssumptionComposer.getInstance
            End If
            If Me.TabPageDisturbanceAndManagement.Controls.Count <= 0 Then

                Me.TabPageDisturbanceAndManagement.Controls.Add(Me._ucDisturbanceActivityAssumptionComposer)

            End If

            ' Unlike the other tabs, this one forces the disturbance composer visible on every
            ' selection, so a composer that hid itself reappears when its tab is chosen again.
            If Me._ucDisturbanceActivityAssumptionComposer.Visible = False Then
                Me._ucDisturbanceActivityAssumptionComposer.Visible = True
            End If

        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageDisturbanceMatrices) Then

            If Me._ucDMAssumptionsComposer Is Nothing Then
                Me._ucDMAssumptionsComposer = AssumptionComposers.FrmDMComposer.getInstance
            End If
            If Me.TabPageDisturbanceMatrices.Controls.Count <= 0 Then

                Me.TabPageDisturbanceMatrices.Controls.Add(Me._ucDMAssumptionsComposer)

            End If

        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageGrowthAndYield) Then

            If Me._ucGrowthAndYieldAssumptionComposer Is Nothing Then
                Me._ucGrowthAndYieldAssumptionComposer = AssumptionComposers.FrmGCAssumptionComposer.getInstance
            End If
            If Me.TabPageGrowthAndYield.Controls.Count <= 0 Then

                Me.TabPageGrowthAndYield.Controls.Add(Me._ucGrowthAndYieldAssumptionComposer)

            End If


        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageHistoricGC) Then

            If Me._ucHistoricGCComposer Is Nothing Then
                Me._ucHistoricGCComposer = AssumptionComposers.FrmHistoricGCComposer.getInstance
            End If
            If Me.TabPageHistoricGC.Controls.Count <= 0 Then

                Me.TabPageHistoricGC.Controls.Add(Me._ucHistoricGCComposer)

            End If


        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageHistoricDistTypes) Then

            If Me._ucHistoricDistTypeComposer Is Nothing Then
                Me._ucHistoricDistTypeComposer = AssumptionComposers.FrmHistoricDistTypeComposer.getInstance
            End If
            If Me.TabPageHistoricDistTypes.Controls.Count <= 0 Then

                Me.TabPageHistoricDistTypes.Controls.Add(Me._ucHistoricDistTypeComposer)

            End If


        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageNonForestInitialization) Then

            If Me._ucNonForestComposer Is Nothing Then
                Me._ucNonForestComposer = AssumptionComposers.FrmNonForestComposer.getInstance
            End If
            If Me.TabPageNonForestInitialization.Controls.Count <= 0 Then

                Me.TabPageNonForestInitialization.Controls.Add(Me._ucNonForestComposer)

            End If

        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageClimate) Then

            If Me._ucClimateAssumptionComposer Is Nothing Then
                Me._ucClimateAssumptionComposer = AssumptionComposers.FrmClimateAssumptionComposer.getInstance
            End If
            If Me.TabPageClimate.Controls.Count <= 0 Then

                Me.TabPageClimate.Controls.Add(Me._ucClimateAssumptionComposer)

            End If


        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageDOMTurnover) Then

            If Me._ucDOMTurnoverParameterAssumptionsComposer Is Nothing Then
                Me._ucDOMTurnoverParameterAssumptionsComposer = AssumptionComposers.FrmDomTurnoverComposer.getInstance
            End If
            If Me.TabPageDOMTurnover.Controls.Count <= 0 Then

                Me.TabPageDOMTurnover.Controls.Add(Me._ucDOMTurnoverParameterAssumptionsComposer)

            End If


        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageBiomassTurnover) Then

            If Me._ucBiomassTurnoverParameterAssumptionsComposer Is Nothing Then
                Me._ucBiomassTurnoverParameterAssumptionsComposer = AssumptionComposers.FrmBioTurnoverComposer.getInstance
            End If
            If Me.TabPageBiomassTurnover.Controls.Count <= 0 Then

                Me.TabPageBiomassTurnover.Controls.Add(Me._ucBiomassTurnoverParameterAssumptionsComposer)

            End If


        ElseIf i = Me.TabControl1.TabPages.IndexOf(Me.TabPageVolumeToBiomassConversion) Then

            If Me._ucVolToBioAssumptionsComposer Is Nothing Then
                Me._ucVolToBioAssumptionsComposer = AssumptionComposers.FrmBioConvComposer.getInstance
            End If
            If Me.TabPageVolumeToBiomassConversion.Controls.Count <= 0 Then

                Me.TabPageVolumeToBiomassConversion.Controls.Add(Me._ucVolToBioAssumptionsComposer)

            End If

        End If
    End Sub

#End Region

    ''' <summary>
    ''' The relays pass child events on with the same arguments, so the host needs no reference to
    ''' the individual composers.
    ''' </summary>
    Private Sub _ucDisturbanceActivityAssumptionComposer_launchDeeEvent(ByVal lstofDistGrpScnID As System.Collections.ArrayList, ByVal distTypeName As String) Handles _ucDisturbanceActivityAssumptionComposer.launchDeeEvent
        RaiseEvent launchDeeEvent(lstofDistGrpScnID, distTypeName)
    End Sub
    Private Sub _ucDisturbanceActivityAssumptionComposer_launchTreEvent(ByVal spuGrpTrID As Short) Handles _ucDisturbanceActivityAssumptionComposer.launchTreEvent
        RaiseEvent launchTreEvent(spuGrpTrID)
    End Sub
    Private Sub _ucDMAssumptionsComposer_launchDmEditor(ByVal dmId As Short, ByVal dmName As String, ByVal dmStrucId As Short) Handles _ucDMAssumptionsComposer.launchDmEditor
        RaiseEvent launchDmEditor(dmId, dmName, dmStrucId)
    End Sub
    ''' <summary>
    ''' The sender from the climate composer is passed through unchanged, so listeners see the
    ''' composer, not this control, as the sender.
    ''' </summary>
    Private Sub _ucClimateAssumptionComposer_launchCeEvent(ByVal sender As Object, ByVal e As AssumptionComposers.CeEvent) Handles _ucClimateAssumptionComposer.launchCeEvent
        RaiseEvent LaunchCeEvent(sender, e)

    End Sub

    ''' <summary>
    ''' Ten different close events, one per handler from here down, all collapse into
    ''' CloseAssumptionComposers; the historic, non-forest and multiplier composers have no close
    ''' relay in this class.
    ''' </summary>
    Private Sub _ucBiomassTurnoverParameterAssumptionsComposer_CloseBioTurnoverAssumptionComposer() Handles _ucBiomassTurnoverParameterAssumptionsComposer.CloseBioTurnoverAssumptionComposer
        RaiseEvent CloseAssumptionComposers()
    End Sub

    Private Sub _ucClimateAssumptionComposer_CloseClimateAssumptionComposer() Handles _ucClimateAssumptionComposer.CloseClimateAssumptionComposer
        RaiseEvent CloseAssumptionComposers()
    End Sub

    Private Sub _ucDMAssumptionsComposer_CloseDMAssumptionComposer() Handles _ucDMAssumptionsComposer.CloseDMAssumptionComposer

        RaiseEvent CloseAssumptionComposers()

    End Sub

    Private Sub _ucDOMTurnoverParameterAssumptionsComposer_CloseDOMTurnoverAssumptionComoposer() Handles _ucDOMTurnoverParameterAssumptionsComposer.CloseDOMTurnoverAssumptionComoposer

        RaiseEvent CloseAssumptionComposers()

    End Sub

    Private Sub _ucGrowthAndYieldAssumptionComposer_CloseGCAssumptionComposer() Handles _ucGrowthAndYieldAssumptionComposer.CloseGCAssumptionComposer

        RaiseEvent CloseAssumptionComposers()

    End Sub

    Private Sub _ucDisturbanceActivityAssumptionComposer_CloseDistAssumptionComposer() Handles _ucDisturbanceActivityAssumptionComposer.CloseDistAssumptionComposer

        RaiseEvent CloseAssumptionComposers()

    End Sub
    Private Sub _ucModelRunComposer_CloseRunAssumptionComposer() Handles _ucModelRunComposer.CloseRunAssumptionComposer

        RaiseEvent CloseAssumptionComposers()

    End Sub

    Private Sub _ucSimulationComposer_CloseSimAssumptionComposer() Handles _ucSimulationComposer.CloseSimAssumptionComposer

        RaiseEvent CloseAssumptionComposers()

    End Sub

    Private Sub _ucStandInitComposer_CloseStandInitAssumptionComposer() Handles _ucStandInitComposer.CloseStandInitAssumptionComposer

        RaiseEvent CloseAssumptionComposers()

    End Sub
    Private Sub _ucVolToBioAssumptionsComposer_CloseVolToBioComposer() Handles _ucVolToBioAssumptionsComposer.CloseVolToBioComposer
        RaiseEvent CloseAssumptionComposers()
    End Sub


    Private Sub HandleUpdateSimulation() Handles _ucModelRunComposer.EventUpdateSimulation, _ucStandInitComposer.EventUpdateSimulation
    End Sub
    ''' <summary>
    ''' One handler covers the reset event of the same ten composers; each child reset raises
    ''' EventResetSimulation once, with no indication of which composer triggered it.
    ''' </summary>
    Private Sub HandleResetSimulationevent() Handles _ucVolToBioAssumptionsComposer.EventResetSimulation, _ucBiomassTurnoverParameterAssumptionsComposer.EventResetSimulation, _ucClimateAssumptionComposer.EventResetSimulation, _ucDisturbanceActivityAssumptionComposer.EventResetSimulation, _ucDMAssumptionsComposer.EventResetSimulation, _ucDOMTurnoverParameterAssumptionsComposer.EventResetSimulation, _ucGrowthAndYieldAssumptionComposer.EventResetSimulation, _ucModelRunComposer.EventResetSimulation, _ucSimulationComposer.EventResetSimulation, _ucStandInitComposer.EventResetSimulation
        RaiseEvent EventResetSimulation()
    End Sub
End Class
