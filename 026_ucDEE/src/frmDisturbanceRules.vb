' Declares the state and controls of a Windows Forms dialog for disturbance rules, together with
' its disposal. Private fields hold identifiers for an option, event, criteria, classifier set,
' group scenario and disturbance type. Other fields hold amounts, time steps, age bounds, a group
' of original values and transition-rule option collections. Controls are declared Friend
' WithEvents so handlers can attach to them through Handles clauses. Dispose releases the
' components container before handing off to the base Form.
Partial Public Class frmDisturbanceRules

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' The identifier fields start at 0 until assigned, as Integer fields do by default.
    ''' </summary>
    Private optionID As Integer
    Private eventID As Integer
    Private criteriaID As Integer
    Private targetClassifierSetID As Integer
    Private disturbanceGroupScenarioID As Integer
    Private disturbanceTypeID As Integer
    ''' <summary>
    ''' Amount and efficiency are 32-bit Single values, so a decimal input such as 0.1 is held only
    ''' approximately.
    ''' </summary>
    Private disturbanceAmount As Single
    Private efficiency As Single
    Private timeStepStart As Integer
    Private distInterval As Integer
    ''' <summary>
    ''' distIterations is Int16, which limits it to -32768..32767, a narrower range than the Integer
    ''' interval field beside it.
    ''' </summary>
    Private distIterations As Int16
    Private disturbanceSortingCondition As Short
    Private disturbanceTargetFormat As Short
    Private minSWAge As Integer
    Private maxSWAge As Integer
    Private minHWAge As Integer
    Private maxHWAge As Integer
    Private strDGSName As String
    ''' <summary>
    ''' The original fields pair a start and finish time step with min/max bounds for total biomass
    ''' and merch SW and HW carbon; the time steps are Short while the bounds are Single.
    ''' </summary>
    Private originalTimeStepStart As Short
    Private originalTimeStepFinish As Short
    Private originalMinTotalBiomass As Single
    Private originalMaxTotalBiomass As Single
    Private originalMinMerchSWCarbon As Single
    Private originalMaxMerchSWCarbon As Single
    Private originalMinMerchHWCarbon As Single
    Private originalMaxMerchHWCarbon As Single
    ''' <summary>
    ''' These reference fields stay Nothing until assigned, so any code that reads them needs them
    ''' created first.
    ''' </summary>
    Private dtTransitionRuleOptions As DataTable
    Private tempTROptions As TROption()
    Private htTROptionLookup As Hashtable
    Private _htAC As Hashtable
    ''' <summary>
    ''' Two separate clucFTC instances are kept, one under the target name and one under the
    ''' transitional name.
    ''' </summary>
    Private ucTargetFT As ucFTC.clucFTC
    Private ucTransitionalFT As ucFTC.clucFTC
    Private Const MANAGEMENT_TYPE As Short = 1
    ''' <summary>
    ''' Unlike MANAGEMENT_TYPE these labels are not constants, so each string is Nothing until it is
    ''' assigned at run time.
    ''' </summary>
    Private SORTING_CONDITION_NONE As String
    Private SORTING_CONDITION_MERCH_VOLUME As String
    Private SORTING_CONDITION_OLDEST_AGE As String
    Private SORTING_CONDITION_TIME_SINCE_DISTURBANCE As String
    Private SORTING_CONDITION_RANDOM As String
    Private TARGET_TYPE_AREA As String
    Private TARGET_TYPE_MERCH_CARBON As String
    Private TARGET_TYPE_PROPORTION_OF_ELIGIBLE_SVOS As String

    'Criteria Type codes
    Private Const CRITERIA_TYPE_MIN_TOTAL_BIOMASS As Integer = 1
    ''' <summary>
    ''' Criteria codes come in min/max pairs where each max code is its min code plus one, for
    ''' example 17 and 18 for the SW age class ID bounds.
    ''' </summary>
    Private Const CRITERIA_TYPE_MAX_TOTAL_BIOMASS As Integer = 2
    Private Const CRITERIA_TYPE_MIN_SW_MERCH_VOL As Integer = 3
    Private Const CRITERIA_TYPE_MAX_SW_MERCH_VOL As Integer = 4
    Private Const CRITERIA_TYPE_MIN_HW_MERCH_VOL As Integer = 5
    Private Const CRITERIA_TYPE_MAX_HW_MERCH_VOL As Integer = 6
    ''' <summary>
    ''' The age class ID codes jump to 17 and 29 rather than following on from 6, so they cannot be
    ''' derived from the volume codes by a fixed offset.
    ''' </summary>
    Private Const CRITERIA_TYPE_MIN_SW_AGECLASSID As Integer = 17
    Private Const CRITERIA_TYPE_MAX_SW_AGECLASSID As Integer = 18
    Private Const CRITERIA_TYPE_MIN_HW_AGECLASSID As Integer = 29
    Private Const CRITERIA_TYPE_MAX_HW_AGECLASSID As Integer = 30
    'End Criteria Type codes

    Private previopusItems As Object()
    ''' <summary>
    ''' setAmountRange starts False, as every Boolean field does.
    ''' </summary>
    Private setAmountRange As Boolean

    ''' <summary>
    ''' components is the container that Dispose releases; it can remain Nothing, which is why
    ''' Dispose checks it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls, and assigning a new instance to a
    ''' field moves those handlers to the new control.
    ''' </summary>
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents gbDisturbanceDetails As System.Windows.Forms.GroupBox
    Friend WithEvents gbTransitions As System.Windows.Forms.GroupBox
    Friend WithEvents pnlTargetForestTypeClassifiers As System.Windows.Forms.Panel
    Friend WithEvents pnlTransitionalForestTypeClassifiers As System.Windows.Forms.Panel
    Friend WithEvents btnGenerate As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblTRDescription As System.Windows.Forms.Label
    Friend WithEvents lblProportion As System.Windows.Forms.Label
    Friend WithEvents lblRegenDelay As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtProportion As System.Windows.Forms.TextBox
    Friend WithEvents txtRegenDelay As System.Windows.Forms.TextBox
    Friend WithEvents txtResetAge As System.Windows.Forms.TextBox
    Friend WithEvents btnAddTROption As System.Windows.Forms.Button
    Friend WithEvents lblTROptions As System.Windows.Forms.Label
    Friend WithEvents lstTROptions As System.Windows.Forms.ListBox
    Friend WithEvents chkOverrideStaticTR As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl2 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents lblTotalArea As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txtEfficiency As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents txtInterval As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtIterations As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cbSortingCondition As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents txtDisturbanceAmount As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxMerchHWCarbon As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxMerchSWCarbon As System.Windows.Forms.TextBox
    Friend WithEvents txtMinMerchHWCarbon As System.Windows.Forms.TextBox
    Friend WithEvents txtMinMerchSWCarbon As System.Windows.Forms.TextBox
    Friend WithEvents txtMinTotalBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents txtMaxTotalBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents txtTimeStepStart As System.Windows.Forms.TextBox
    Friend WithEvents cbDistTarget As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numMaxSWAge As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMinSWAge As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMaxHWAge As System.Windows.Forms.NumericUpDown
    Friend WithEvents numMinHWAge As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents errProvider As System.Windows.Forms.ErrorProvider

    ''' <summary>
    ''' disposing is True when the call comes through Dispose() and False when it comes from the
    ''' finalizer; managed components are released only in the True case, because during
    ''' finalization they may already have been collected.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Calling Dispose on a components field that is Nothing would throw a
            ' NullReferenceException, so the check guards forms whose container was never created.
            If Not (Me.components Is Nothing) Then
                Me.components.Dispose()
            End If
        End If
        ' Base disposal runs in both cases and after the components, so the Form's own cleanup
        ' happens whether or not managed resources were released.
        MyBase.Dispose(disposing)
    End Sub

End Class
