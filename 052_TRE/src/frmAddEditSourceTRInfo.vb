' Provides a dialog for adding or editing a transition rule option, meaning softwood and hardwood
' age ranges plus a description, under one SPU group transition rule scenario. Each constructor
' chains to the parameterless one, which builds the target forest type picker, caps the age
' spinners and sets tool tips. Each constructor then sets the mode flags: add with a chosen forest
' type, add an age range to a fixed forest type, or edit an existing option. btnAdd_Click
' dispatches on those flags to one of three functions. Each function validates the spinner values,
' writes through GeneratedDataset, and returns True only when the form may close.
Imports System.Threading

''' <summary>
''' Ussed to add a new transition rule definition for an existing target forest type
''' </summary>
''' <remarks></remarks>
Public Class frmAddEditSourceTRInfo

#Region "*** Declarations ***"

    ''' <summary>
    ''' Scenario ID passed to every validation helper and every dataset write on this form.
    ''' </summary>
    Private sourceSPUTrAssumptionID As Integer
    ''' <summary>
    ''' Classifier set ID of the fixed forest type in the two age-range modes; it stays 0 in
    ''' forest-type mode, where the ID is resolved from the picker instead.
    ''' </summary>
    Private forestTypeID As Integer
    ''' <summary>
    ''' Option row to load and update in edit mode only.
    ''' </summary>
    Private trOptionID As Short

    ''' <summary>
    ''' Mode flags read by btnAdd_Click; forForestType is tested first, so it wins over the others.
    ''' </summary>
    Private forForestType As Boolean
    Private forAgeRanges As Boolean
    Private forAddingAgeRange As Boolean

    ''' <summary>
    ''' Created in code rather than by the designer, and hosted in
    ''' pnlTransitionalForestTypeClassifiers.
    ''' </summary>
    Private ucTransitionalFT As ucFTC.clucFTC

    ''' <summary>
    ''' Message and titles are loaded once and reused by every failed age check.
    ''' </summary>
    Private errorAge As String
    Private swAgeTitle As String
    Private hwAgeTitle As String

#End Region

#Region "*** Constructors ***"

    Public Sub New()
        ' Set before InitializeComponent so the designer's resource lookups already run under this
        ' UI culture.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        errorAge = GetStringResource("TREConflictAgeRange")
        swAgeTitle = GetStringResource("TRESWAge")
        hwAgeTitle = GetStringResource("TREHWAge")

        BuildTargetForestTypePanel()
        ' Must run before any constructor assigns stored ages, because a NumericUpDown throws if
        ' Value is set above its Maximum.
        SetAgeBound()
        SetToolTips()
    End Sub

    ''' <summary>
    ''' Main construstor to be used on generation when adding a different forest tyep than the result one
    ''' </summary>
    ''' <param name="SourceSpuGrpTRID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal SourceSpuGrpTRID As Integer)
        ' The parameterless constructor leaves all three flags False, so a form built with it
        ' alone falls through to EditTROption with option ID 0.
        Me.New()
        sourceSPUTrAssumptionID = SourceSpuGrpTRID
        forForestType = True
        forAgeRanges = False

        ' True only in this mode; the user may then pick any target forest type.
        ucTransitionalFT.Enabled = forForestType
    End Sub

    '''<summary>
    ''' Construstor to be used when adding a new age range
    ''' </summary>
    ''' <param name="SourceSpuGrpTRID"></param>
    ''' <param name="SourceForestTypeID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal SourceSpuGrpTRID As Integer, ByVal SourceForestTypeID As Integer)
        Me.New()
        sourceSPUTrAssumptionID = SourceSpuGrpTRID
        forestTypeID = SourceForestTypeID
        forAgeRanges = True
        forForestType = False
        forAddingAgeRange = True

        ucTransitionalFT.Enabled = forForestType
        ' An ID of 0 skips the lookup and leaves the picker empty; otherwise the picker shows the
        ' stored set name, locked because it is disabled.
        If forestTypeID <> 0 Then ucTransitionalFT.selFT = _
        GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(forestTypeID).Name
    End Sub

    '''<summary>
    ''' Construstor to be used when editing a forest type age range
    ''' </summary>
    ''' <param name="SourceSpuGrpTRID"></param>
    ''' <param name="SourceForestTypeID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal SourceSpuGrpTRID As Integer, ByVal SourceForestTypeID As Integer, ByVal selTROptionID As Short)
        Me.New()

        sourceSPUTrAssumptionID = SourceSpuGrpTRID
        forestTypeID = SourceForestTypeID
        trOptionID = selTROptionID
        forAgeRanges = True
        forForestType = False
        forAddingAgeRange = False

        ucTransitionalFT.Enabled = forForestType

        If forestTypeID <> 0 Then ucTransitionalFT.selFT = _
        GeneratedDataset.ClassifierSetsForm.Table.FindByClassifierSetID(forestTypeID).Name

        'display editing options
        DisplayTROptionInfos()

    End Sub

#End Region

#Region "*** Functions ***"

    Private Sub BuildTargetForestTypePanel()
        ucTransitionalFT = New ucFTC.clucFTC
        ' Supplies the grid caption from a string resource.
        ucTransitionalFT.SetGridCaptionText(GetStringResource("lblTargetForestType"))
        ucTransitionalFT.Dock = DockStyle.Fill
        pnlTransitionalForestTypeClassifiers.Controls.Add(ucTransitionalFT)
    End Sub

    Private Sub SetAgeBound()
        Dim imax As Integer
        Dim ageValue As Integer

        ageValue = GeneratedDataset.Utilities.GetColumnMaxValue(GeneratedDataset.AgeClassForm.Table, "EndingAge")
        ' The cap is the larger of the highest EndingAge and 1000. For example, a highest
        ' EndingAge of 1500 gives 1500, and 300 gives 1000.
        imax = IIf(ageValue > 1000, ageValue, 1000)

        ' Only the maximum spinners are capped here.
        numHwMax.Maximum = imax
        numSwMax.Maximum = imax

    End Sub

    Private Sub DisplayTROptionInfos()
        ' For example, trOptionID 7 gives "[OptionID] = 7"; only the first matching row is shown.
        Dim filter As String = "[OptionID] = " & trOptionID
        Dim rows As DataRow() = GeneratedDataset.TransitionRuleOptionsForm.Table.Select(filter)
        If Not IsNothing(rows) And rows.Length > 0 Then
            Dim rowOption As DataRow

            rowOption = rows(0)

            numSwMin.Value = CDec(rowOption("beginSWAge"))
            numSwMax.Value = CDec(rowOption("endSWAge"))

            numHwMin.Value = CDec(rowOption("beginHWAge"))
            numHwMax.Value = CDec(rowOption("endHWAge"))

            ' If no row matches, the spinners and description keep their designer defaults.
            txtDescription.Text = CStr(rowOption("description"))
        End If
    End Sub

    Private Sub SetToolTips()
        ToolTip1.SetToolTip(btnAdd, GetStringResource("TREttAddAC"))
        ToolTip1.SetToolTip(btnCancel, GetStringResource("TREttDeleteAC"))
        ToolTip1.SetToolTip(numSwMax, GetStringResource("TREttSelectEnd"))
        ToolTip1.SetToolTip(numSwMin, GetStringResource("TREttSelectStart"))
        ToolTip1.SetToolTip(numHwMax, GetStringResource("TREttSelectEnd"))
        ToolTip1.SetToolTip(numHwMin, GetStringResource("TREttSelectStart"))
    End Sub

    Private Function AddNewForestTypeTROptionAndTRScenarioLookup() As Boolean

        Dim added As Boolean = False

        Dim HwMin As Integer
        Dim SwMin As Integer
        Dim HwMax As Integer
        Dim SwMax As Integer

        Dim ftText As String
        Dim fTId As Short
        Dim description As String

        ' The chosen forest type is identified by its text name, which is then resolved to a
        ' classifier set ID.
        ftText = ucTransitionalFT.selFT.Trim
        fTId = CShort(GeneratedDataset.ClassifierSetsForm.GetClassiferSetID(ftText))

        SwMin = CInt(numSwMin.Value)
        SwMax = CInt(numSwMax.Value)
        HwMin = CInt(numHwMin.Value)
        HwMax = CInt(numHwMax.Value)

        description = txtDescription.Text

        ' Every range, linked, unlinked or new, first gets the basic minimum and maximum check.
        If Not ValidateBasicAgeSetting(SwMin, SwMax) Then
            ' Selecting min and then max leaves the focus on the max spinner when the message
            ' appears.
            numSwMin.Select()
            numSwMax.Select()
            MessageBox.Show(errorAge, swAgeTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        If Not ValidateBasicAgeSetting(HwMin, HwMax) Then
            numHwMin.Select()
            numHwMax.Select()
            MessageBox.Show(errorAge, hwAgeTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If

        ' A positive ID or -1 is handled as an existing set. Any other value, such as 0, takes the
        ' branch that creates a classifier set from the picker text.
        If fTId > 0 Or fTId = -1 Then

            ' Only a set already linked to this scenario gets the duplicate and conflict checks.
            ' An unlinked set gets only the basic minimum and maximum check.
            If CheckAssociation(sourceSPUTrAssumptionID, fTId) Then
                ' This is an exact match on scenario, set and all four ages, so the same
                ' combination cannot be added twice.
                If Not IsNothing(GeneratedDataset.SPUGroupTRScenarioLookupForm.Table.FindBySPUGroupTRScenarioIDClassifierSetIDBeginSWAgeEndSWAgeBeginHWAgeEndHWAge _
                                   (sourceSPUTrAssumptionID, fTId, SwMin, SwMax, HwMin, HwMax)) Then
                    MessageBox.Show(String.Format(GetStringResource("TREForestTypeApplied"), ftText), _
                        GetStringResource("TREAddForestType"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If

                ' The third argument is True for softwood and False for hardwood.
                If Not ValidateAgeSetting(SwMin, SwMax, True) Then
                    numSwMin.Select()
                    numSwMax.Select()
                    MessageBox.Show(errorAge, swAgeTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If

                If Not ValidateAgeSetting(HwMin, HwMax, False) Then
                    numHwMin.Select()
                    numHwMax.Select()
                    MessageBox.Show(errorAge, hwAgeTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Return False
                End If

                added = AddTROptionAndSPUTrLookup(sourceSPUTrAssumptionID, fTId, SwMin, SwMax, HwMin, HwMax, description)
            Else
                ' An existing set not yet linked to this scenario is added after only the basic
                ' checks above.
                added = AddTROptionAndSPUTrLookup(sourceSPUTrAssumptionID, fTId, SwMin, SwMax, HwMin, HwMax, description)
            End If
        Else
            'classifier set is not used yet
            ' If AddClassifierSet does not return a positive ID, no option is added and the
            ' function returns False.
            fTId = CShort(GeneratedDataset.ClassifierSetsForm.AddClassifierSet(ftText, False))
            ' A new set must get a positive ID before any option is written.
            If fTId > 0 Then
                added = AddTROptionAndSPUTrLookup(sourceSPUTrAssumptionID, fTId, SwMin, SwMax, HwMin, HwMax, description)
            End If
        End If


        Return added
    End Function

    Private Function AddTROptionAndTRScenarioLookup() As Boolean

        Dim SwMin As Integer = CInt(numSwMin.Value)
        Dim SwMax As Integer = CInt(numSwMax.Value)
        Dim HwMin As Integer = CInt(numHwMin.Value)
        Dim HwMax As Integer = CInt(numHwMax.Value)

        Dim description As String = txtDescription.Text

        ' If the fixed forest type is not linked to the scenario, the function returns False with
        ' no message, so the dialog stays open.
        If CheckAssociation(sourceSPUTrAssumptionID, forestTypeID) Then

            If Not ValidateAgeSetting(SwMin, SwMax, True) Then
                numSwMin.Select()
                numSwMax.Select()
                MessageBox.Show(errorAge, swAgeTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If Not ValidateAgeSetting(HwMin, HwMax, False) Then
                numHwMin.Select()
                numHwMax.Select()
                MessageBox.Show(errorAge, hwAgeTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        Else
            Return False
        End If

        ' Reached only after both conflict checks pass.
        Return AddTROptionAndSPUTrLookup(sourceSPUTrAssumptionID, forestTypeID, SwMin, SwMax, HwMin, HwMax, description)

    End Function

    ''' <summary>
    ''' Editing applies only the basic minimum and maximum checks, not the conflict checks used when
    ''' adding.
    ''' </summary>
    Private Function EditTROption() As Boolean

        Dim SwMin As Integer = CInt(numSwMin.Value)
        Dim SwMax As Integer = CInt(numSwMax.Value)
        Dim HwMin As Integer = CInt(numHwMin.Value)
        Dim HwMax As Integer = CInt(numHwMax.Value)

        If CheckAssociation(sourceSPUTrAssumptionID, forestTypeID) Then
            If Not ValidateBasicAgeSetting(SwMin, SwMax) Then
                numSwMin.Select()
                numSwMax.Select()
                MessageBox.Show(errorAge, swAgeTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If Not ValidateBasicAgeSetting(HwMin, HwMax) Then
                numHwMin.Select()
                numHwMax.Select()
                MessageBox.Show(errorAge, hwAgeTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            'get the edited description
            Dim description As String = txtDescription.Text

            ' Because of AndAlso, the scenario lookup row is updated only when the option row
            ' update succeeds. When CheckAssociation is False, the function ends without a Return
            ' and so yields the Boolean default, False.
            Return (GeneratedDataset.TransitionRuleOptionsForm.UpdateRow(trOptionID, description, SwMin, SwMax, HwMin, HwMax) _
            AndAlso GeneratedDataset.SPUGroupTRScenarioLookupForm.UpdateRowSpecial(sourceSPUTrAssumptionID, forestTypeID, trOptionID, _
                                                                            SwMin, SwMax, HwMin, HwMax))
        End If

    End Function

#End Region

#Region "*** Controls Events ***"

    Private Sub btnAdd_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btnAdd.Click

        Dim success As Boolean = False

        ' Mode order: forest type first, then adding an age range, otherwise editing.
        If forForestType Then

            success = AddNewForestTypeTROptionAndTRScenarioLookup()
        ElseIf forAddingAgeRange Then
            success = AddTROptionAndTRScenarioLookup()
        Else
            success = EditTROption()
        End If

        ' On failure the dialog stays open with the user's entries, so they can be corrected.
        If success Then
            Me.Close()
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without writing anything to the dataset.
        Me.Close()
    End Sub

#End Region

End Class
