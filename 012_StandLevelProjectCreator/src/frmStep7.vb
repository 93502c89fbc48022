' Holds the per-instance state, the class-wide step flags, the navigation events and the declared
' controls of a wizard step form with tabs for biomass turnover, dead organic matter parameters
' and turnover, and non-forest data. Dispose releases the designer component container before the
' base form runs its own disposal. The two shared flags belong to the class rather than to any
' instance, so every instance of the form reads and writes the same two values. Back, Next and
' Cancel are exposed as events that subscribers attach to.
Imports ApplicationGlobals

Partial Public Class frmStep7
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' An untyped ArrayList stores its items as Object, so each item must be cast back to its real
    ''' type when read. The field is Nothing until something assigns it.
    ''' </summary>
    Private aryLstSVOForestTypes As ArrayList
    ''' <summary>
    ''' Until assigned, this holds the Integer default of 0.
    ''' </summary>
    Private SVOID As Integer
    ''' <summary>
    ''' Both names in this one declaration take the type Short, so each is limited to -32768 through
    ''' 32767.
    ''' </summary>
    Private EcoID, AdmID As Short
    ''' <summary>
    ''' This is a Short like the ids above, so it carries the same range and defaults to 0.
    ''' </summary>
    Private WoodType As Short

    ''' <summary>
    ''' This stays Nothing until a table is assigned, so touching its rows or columns before that
    ''' raises a NullReferenceException.
    ''' </summary>
    Private DtNonForestInventory As DataTable

    '//For State determination
    Public Shared step7Done As Boolean
    ''' <summary>
    ''' Like step7Done above, this is Shared. There is one value for the whole class, it starts as
    ''' False, and it keeps its value after a form instance is closed or disposed.
    ''' </summary>
    Public Shared stepInBackStatus As Boolean

    ''' <summary>
    ''' Raising an event that has no handlers attached does nothing, so each of these three can be
    ''' raised whether or not a subscriber exists.
    ''' </summary>
    Public Event EventBackClicked As EventBackClickedEventHandler
    Public Event EventNextClicked As EventNextClickedEventHandler
    Public Event EventCancelClicked As EventCancelClickedEventHandler

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' This is True only on an explicit Dispose call. Managed objects such as the component
        ' container are released only on that path.
        If disposing Then
            ' The container can be Nothing when the form has no components that need one, so the
            ' check prevents a NullReferenceException.
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' This sits outside both If blocks, so the base form's disposal runs on every call,
        ' whatever the values of disposing and components.
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring controls WithEvents lets Handles clauses bind to them. Assigning a different
    ''' control to one of these fields moves its handlers to the new control.
    ''' </summary>
    Friend WithEvents tpBiomassTurnoverParams As System.Windows.Forms.TabPage
    Friend WithEvents tpOtherDOMParameters As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents cbSpecies As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents BranchesToBranchSnag As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents HwoodDecayMultiplier As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CoarseRootTurnProp As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents SlopeRootToTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents FineRootTurnPropSlope As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents InterceptRootToTotal As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents FineRootTurnPropIntercept As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents HardwoodBranchSnagToDOM As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents SoftwoodBranchSnagToDOM As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents HardwoodStemSnagToDOM As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents SoftwoodStemSnagToDOM As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents SoftwoodBranchTurnOverRate As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents HardwoodBranchTurnOverRate As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents StemAnnualTurnOverRate As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents AverageDOM As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents DecayMult As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents AverageAge As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    ''' <summary>
    ''' Each update button is paired with an edit button of the same area, such as btnEditDOMTurn
    ''' below.
    ''' </summary>
    Friend WithEvents btnUpdateDomTurn As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox8 As System.Windows.Forms.GroupBox
    Friend WithEvents HardwoodFoliageFallRate As System.Windows.Forms.TextBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents SoftwoodFoliageFallRate As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents btnEditDomPar As System.Windows.Forms.Button
    Friend WithEvents AnnualCarbonLossRate As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents AnnualCarbonAddition As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents q10 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents PropToAtmosphere As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents ReferenceTemp As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents MaxDecayRate_hard As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents MaxDecayRate_soft As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents OrganicMatterDecayRate As System.Windows.Forms.TextBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    ''' <summary>
    ''' This button belongs to the parameter group alongside btnEditDomPar.
    ''' </summary>
    Friend WithEvents btnUpdateDomPar As System.Windows.Forms.Button
    Friend WithEvents cbSoil As System.Windows.Forms.ComboBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents btnEditBioTurnover As System.Windows.Forms.Button
    Friend WithEvents btnUpdateBioTurnover As System.Windows.Forms.Button
    Friend WithEvents btnEditDOMTurn As System.Windows.Forms.Button
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents tpNonForestData As System.Windows.Forms.TabPage
    Friend WithEvents tpDomTurnOver As System.Windows.Forms.TabPage
    Friend WithEvents lblEco As System.Windows.Forms.Label
    Friend WithEvents btnSvoEdit As System.Windows.Forms.Button
    Friend WithEvents btnSvoUpdate As System.Windows.Forms.Button
    ''' <summary>
    ''' A single ToolTip component can supply hover text for many controls on the form.
    ''' </summary>
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents grpPeatCarbon As System.Windows.Forms.GroupBox
    Friend WithEvents btnBackStep7 As System.Windows.Forms.Button
    Friend WithEvents btnNextStep7 As System.Windows.Forms.Button
    ''' <summary>
    ''' This combo box sits next to the non-forest tab, while cbSpecies and cbSoil serve the other
    ''' tabs.
    ''' </summary>
    Friend WithEvents cbNonForestStand As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents TotalBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents BlackCPool As System.Windows.Forms.TextBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents BranchSnagPoolC_HW As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents BranchSnagPoolC_SW As System.Windows.Forms.TextBox
    Friend WithEvents Label53 As System.Windows.Forms.Label
    ''' <summary>
    ''' The TextBox controls in this final group are named for carbon pools. The HW and SW suffixes
    ''' match the Hardwood and Softwood prefixes used on the other tabs.
    ''' </summary>
    Friend WithEvents StemSnagPoolC_SW As System.Windows.Forms.TextBox

End Class
