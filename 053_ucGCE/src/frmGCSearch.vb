' Searches growth curves by filtering a DataView over GCForm.Table with any mix of SPU group, SPU
' group growth scenario and the forest type picked in an embedded ucFTC.clucFTC control, and lists
' the matches in lbGCNames. The constructor builds the forest type control and binds the combos
' and list, then sets InitDone so that selection handlers fired during binding do nothing.
' DelegateSearchMethod picks one search from the checkboxes. Edit and add raise GCDetail_Launch
' with a GCID and hide the form, and delete removes the selected rows from the view before calling
' GCForm.GetInstance.UpdateDataSet.
Option Explicit On

Imports StringUtilities
Imports GeneratedDataset
Imports GeneratedDataset.Utilities


Public Class frmGCSearch

    ''' <summary>
    ''' Carries the chosen GCID; each handler that raises it hides this form right afterwards.
    ''' </summary>
    Public Event GCDetail_Launch(ByVal intGCID As Integer)

    Private userCtrolForestType As ucFTC.clucFTC
    ''' <summary>
    ''' View over SPUGroupGrowthScenarioForm.Table; its RowFilter narrows the scenario combo to the
    ''' selected SPU group.
    ''' </summary>
    Private spuGrpGrothAssumptionView As DataView
    ''' <summary>
    ''' Starts as GCForm.Table.DefaultView; ListAllGrowthCurves swaps in a new unfiltered view, and
    ''' later filters and deletes then act on that view.
    ''' </summary>
    Private growthCurveView As DataView

    ''' <summary>
    ''' Set only by the search button and never cleared, so after the first search, combo changes
    ''' re-run the search on their own.
    ''' </summary>
    Dim DoSearch As Boolean
    ''' <summary>
    ''' Stays False while InitializeComponent and InitBindControls assign data sources, so the
    ''' selection-changed events they fire are ignored.
    ''' </summary>
    Dim InitDone As Boolean

    Public Sub New()

        ' Set before InitializeComponent so the localized resources it loads follow this culture.
        Threading.Thread.CurrentThread.CurrentUICulture = ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The forest type control must exist before any search reads selFT, and InitDone is set
        ' last so that binding does not trigger searches.
        LoadCtrlForestType()
        InitBindControls()
        InitDone = True
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Try

            ' A Nothing DataSource means the list holds only the no-match message, so there is no
            ' GCID to open.
            If lbGCNames.DataSource Is Nothing OrElse lbGCNames.SelectedIndex < 0 Then Exit Sub
            ' Works because ValueMember is GCID on every binding of lbGCNames.
            Dim intGCID As Integer = CType(lbGCNames.SelectedValue, Integer)

            RaiseEvent GCDetail_Launch(intGCID)
            'Launch GC.     
            Me.Hide()

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Finds or creates a classifier set for the typed forest type, then reuses its existing curve
    ''' or adds a new one, refreshes the list and opens the curve in the detail view.
    ''' </summary>
    Private Sub lnkAddGC_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkAddGC.LinkClicked
        Try
            Dim newClassifierSetID As Short
            Dim intGCID As Integer
            Dim forestType As String = userCtrolForestType.selFT.Trim
            'Try to find a classifier set.
            newClassifierSetID = ClassifierSetsForm.GetClassiferSetID(forestType)
            ' The new curve takes the SPU group of the chosen growth scenario.
            Dim spuGroupGrowthScenarioID As Short = CType(cbSpuGrpGrowthAssumption.SelectedValue, Short)
            Dim spuGroupID As Short = SPUGroupGrowthScenarioForm.Table.FindBySPUGroupGrowthScenarioID(spuGroupGrowthScenarioID).SPUGroupID
            intGCID = 0

            ' A positive ID or -1 counts as an existing classifier set; 0 and other negatives send
            ' the code to create one.
            If newClassifierSetID > 0 Or newClassifierSetID = -1 Then
                Dim rs() As DataRow = GCAssociationForm.Table.Select("ClassifierSetID = " & newClassifierSetID)
                ' Only the first association row for the set is used.
                If Not IsNothing(rs) And rs.Length > 0 Then

                    intGCID = CInt(rs(0).Item("GCID"))
                    ' The selection is cleared first so that setting SelectedValue then picks the
                    ' row with this GCID.
                    Me.lbGCNames.SelectedIndex = -1
                    Me.lbGCNames.SelectedValue = intGCID
                    MessageBox.Show(String.Format(GetStringResource("ucGCForestDefined"), forestType), _
                       GetStringResource("ucGCAddGrowthCurve"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Else
                    'If the association exists...prompt the user.....
                    'Otherwise create a new GCID
                    intGCID = GCForm.AddGCWithoutSpecies(CInt(newClassifierSetID), spuGroupID)

                    MessageBox.Show(String.Format(GetStringResource("ucGCGrowthCurveID"), forestType, intGCID), _
                        GetStringResource("ucGCAddGrowthCurve"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                'Add a classifier set first.
                newClassifierSetID = ClassifierSetsForm.AddClassifierSet(forestType, True)
                ' If no classifier set is added, intGCID stays 0 and no detail form is
                ' launched; a positive ID or the -1 curve is opened.
                If newClassifierSetID > 0 Then
                    intGCID = GCForm.AddGCWithoutSpecies(CInt(newClassifierSetID), spuGroupID)
                    MessageBox.Show(String.Format(GetStringResource("ucGCGrowthCurveID"), forestType, intGCID), _
                    GetStringResource("ucGCAddGrowthCurve"), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
            'Search again to display it.
            SearchByClassiferSetOnly()

            ' The list above is refiltered by forest type alone, whatever the checkboxes say. The
            ' detail view opens for a new or found curve and for -1, but not when intGCID is still
            ' 0.
            If intGCID > 0 Or intGCID = -1 Then
                RaiseEvent GCDetail_Launch(intGCID)
                Me.Hide()
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub chkDefaultSPUGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSPUGroup.CheckedChanged
        ' The scenario combo is refiltered at once so its choices match the checkbox state.
        Me.cbSPUGroup.Enabled = chkSPUGroup.Checked
        UpdateSPUGrpGrowthAssumptionView()
    End Sub

    Private Sub chkSPUGroupGrowthAssumption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSPUGroupGrowthAssumption.CheckedChanged
        Me.cbSpuGrpGrowthAssumption.Enabled = Me.chkSPUGroupGrowthAssumption.Checked
    End Sub

    Private Sub cbDefaultSPUGroup_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSPUGroup.SelectedIndexChanged
        If InitDone Then
            ' Scenarios are refiltered before any search so that searches read the new scenario
            ' list.
            UpdateSPUGrpGrowthAssumptionView()

            If DoSearch Then
                DelegateSearchMethod()
            End If
        End If
    End Sub

    Private Sub cbSpuGrpGrowthYield_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSpuGrpGrowthAssumption.SelectedIndexChanged
        If InitDone And DoSearch Then
            DelegateSearchMethod()
        End If

    End Sub

    Private Sub btnSearchForGCs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearchForGCs.Click
        ' Turns on automatic searching for later combo changes.
        DoSearch = True
        DelegateSearchMethod()
    End Sub

    Private Sub LoadCtrlForestType()
        userCtrolForestType = New ucFTC.clucFTC()

        userCtrolForestType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlFilterFT.Controls.Add(userCtrolForestType)

    End Sub

    Private Sub InitBindControls()

        'DefaultSpuGroup
        Me.cbSPUGroup.DataSource = SPUGroupForm.Table
        ' These SPU groups drive the scenario filter and the SPUGroup searches.
        Me.cbSPUGroup.DisplayMember = "Description"
        Me.cbSPUGroup.ValueMember = "SPUGroupID"

        'Normal combo box.
        'Initialize the data view object....

        'Init dataView
        spuGrpGrothAssumptionView = New DataView(SPUGroupGrowthScenarioForm.Table)
        Me.cbSpuGrpGrowthAssumption.DataSource = spuGrpGrothAssumptionView
        Me.cbSpuGrpGrowthAssumption.DisplayMember = "Name"
        Me.cbSpuGrpGrowthAssumption.ValueMember = "SPUGroupGrowthScenarioID"

        'lb Combo
        growthCurveView = GCForm.Table.DefaultView
        Me.lbGCNames.DataSource = growthCurveView
        Me.lbGCNames.DisplayMember = "Name"
        ' The filter set below shows only rows whose GCID equals Utilities.UN_DEFINED.
        Me.lbGCNames.ValueMember = "GCID"

        'Set the filter to be none
        UpdateGCViewFilter("GCID", Utilities.UN_DEFINED)

    End Sub

    'Filter by Gcid, group assumption, forest type
    Private Sub UpdateGCViewFilter(ByVal ColumnName As String, ByVal FieldValue As Integer)
        ' For ColumnName GCID and FieldValue 5 the filter is "[GCID] = 5".
        growthCurveView.RowFilter = "[" & ColumnName & "] = " & FieldValue
    End Sub

    'Upon select filter the view of the groupowth assumption
    Private Sub UpdateSPUGrpGrowthAssumptionView()
        ' Skipped during construction, because the checkbox and combo events fire before binding
        ' is complete.
        If Not InitDone Then
            Exit Sub
        End If

        Try

            ' When checked, the combo is bound to the view filtered by group, for example
            ' "[SPUGroupID] = 3". When unchecked, it is bound to the bare table, so all scenarios
            ' show and the view's filter is kept but not used.
            If chkSPUGroup.Checked Then
                'Set the view based on the view
                Dim spuGroupId As Short = CType(Me.cbSPUGroup.SelectedValue, Short)
                Me.cbSpuGrpGrowthAssumption.DataSource = Me.spuGrpGrothAssumptionView
                spuGrpGrothAssumptionView.RowFilter = "[SPUGroupID] = " & CInt(spuGroupId)

            Else
                'Set to be none
                Me.cbSpuGrpGrowthAssumption.DataSource = Me.spuGrpGrothAssumptionView.Table
            End If

        Catch ex As Exception
        End Try

    End Sub


    ''' <summary>
    ''' For species entries 1 and 2, adds a GCSpecies row and a default age volume. The age class is
    ''' the table's highest AgeClassID minus 2, so a maximum of 10 with class size 10 gives class 8,
    ''' and 8 * 10 = 80 is passed with size 10.
    ''' </summary>
    Private Sub AddDefaultSoftWoodHardWoodForNewGCID(ByVal GCID As Integer)

        'Add default age classes and Species...for
        'Hardwood 
        'Softwood 
        'This part is done here.....
        Dim GCSPUID As Integer = 0 'Neg means update index for the GCSPUKey.

        For i As Short = 1 To 2  ' I = 1 hard wood I = 2 soft wood
            GCSpeciesForm.AddRow(GCSPUID, GCID, i, 1, CShort(-9), -1)

            Dim ageClassID As Integer = GetColumnMaxValue(AgeClassForm.Table, "AgeClassID") - 2
            Dim ageClassSize As Short = CShort(AgeClassForm.Table.FindByAgeClassID(CShort(ageClassID)).AgeClassSize)
            YieldLookupForm.AddDefaultAgeVolume(GCSPUID, ageClassID * ageClassSize, ageClassSize)
        Next

    End Sub

    Private Sub DelegateSearchMethod()

        ' Resetting first means a search that adds no filter of its own still drops earlier
        ' matches.
        UpdateGCViewFilter("GCID", Utilities.UN_DEFINED)

        ' The scenario checkbox wins over the SPU group checkbox, and forest type only narrows
        ' either one. With no boxes checked, every curve is listed.
        If chkSPUGroupGrowthAssumption.Checked Then 'Search by SPUGroupGrowthAssumption
            If chkForestType.Checked Then
                SearchBySpuGroupGrowthAssumpAndForestType()
            Else
                SearchBySPUGroupGrowthAssumptionOnly()
            End If
        ElseIf chkSPUGroup.Checked Then 'Search by SPUGroup
            If chkForestType.Checked Then
                SearchBySPUGroupAndForestType()
            Else
                SearchBySPUGroupOnly()
            End If
        ElseIf chkForestType.Checked Then
            SearchByClassiferSetOnly()
        Else
            ListAllGrowthCurves()

        End If

    End Sub

    ''' <summary>
    ''' The field is replaced instead of clearing its filter, so the old view and the filter it
    ''' carried are dropped.
    ''' </summary>
    Private Sub ListAllGrowthCurves()
        'Bind to the Growth curve view.
        growthCurveView = New DataView(GCForm.Table)

        Me.lbGCNames.DataSource = growthCurveView
        Me.lbGCNames.DisplayMember = "Name"
        Me.lbGCNames.ValueMember = "GCID"
    End Sub


    'Now, search for growth curve based on SPUGroup ID
    Private Sub SearchBySPUGroupOnly()

        'Get the spuGroupID
        Dim spuGroupID As Short = CType(cbSPUGroup.SelectedValue, Short)

        ' Matches curves on their DefaultSPUGroup column.
        UpdateGrowthCurveViewByFilterStr("[DefaultSPUGroup] = " & CInt(spuGroupID))

    End Sub

    'And search by SPUGroup ID and Classifier set id.
    Private Sub SearchBySPUGroupAndForestType()
        'From the classifier set...search for Classifier set id
        'Get the list of gc ids based on spugroup id and forest type

        Dim classifierSetIDs As ArrayList = GetClassiferSetIDs()
        Dim spuGroupID As Short = CType(cbSPUGroup.SelectedValue, Short)

        'Get the list of GCIDS.
        If classifierSetIDs.Count > 0 Then
            ' With no classifier sets, the list is left as DelegateSearchMethod reset it, with no
            ' message.
            Dim gcids As ArrayList = GCForm.GetGCIDsBySpuGroupAndForestTypes(spuGroupID, classifierSetIDs)
            UpdateGrowthCurveView(gcids)
        End If

    End Sub

    Private Sub SearchBySPUGroupGrowthAssumptionOnly()
        Dim gcids As ArrayList
        'Get the spugroupgrothassumptionid.
        Dim spuGroupGrowthScenarioID As Short = CType(cbSpuGrpGrowthAssumption.SelectedValue, Short)

        'Get the GCIDs based on SPUGroupGrothAssumptionID
        gcids = GCAssociationForm.GetGCIDsBySPUGroupGrothAssumption(spuGroupGrowthScenarioID)

        ' An empty ID list shows the no-match message.
        UpdateGrowthCurveView(gcids)

    End Sub

    'Search by SPUGroupGrowthAssumption ID and classifier set id
    Private Sub SearchBySpuGroupGrowthAssumpAndForestType()

        'From the classifier set...search for Classifier set id
        Dim classifierSetIDs As ArrayList = GetClassiferSetIDs()

        'Get the list of GCIDS.
        Dim spuGroupGrowthScenarioID As Short = CType(cbSpuGrpGrowthAssumption.SelectedValue, Short)

        If classifierSetIDs.Count > 0 Then
            'Get the list of GCIDS.
            Dim gcids As ArrayList = GCAssociationForm.GetGCIDsBySPUGroupGrothAssumptionAndForestTypes(spuGroupGrowthScenarioID, classifierSetIDs)
            UpdateGrowthCurveView(gcids)
        Else
            ' Without classifier sets, the no-match message is shown instead.
            UpdateGrowthCurveView(New ArrayList)
        End If

    End Sub

    'Forest Type Only, No SPU Group and growth assumption.
    Private Sub SearchByClassiferSetOnly()
        Dim classifierSetIDs As ArrayList
        Dim forestType As String = userCtrolForestType.selFT.Trim

        ' The overload with True returns a list of IDs, which is turned into a row filter on
        ' ClassifierSetID.
        classifierSetIDs = ClassifierSetsForm.GetClassiferSetID(forestType, True)
        UpdateGrowthCurveViewByFilterStr(SetDataviewRowFilterStr("ClassifierSetID", classifierSetIDs))
    End Sub

    'Get all of the classifier ids for search
    Private Function GetClassiferSetIDs() As ArrayList
        Dim spuGroupGrowthScenarioID As Short = CType(cbSpuGrpGrowthAssumption.SelectedValue, Short)
        Dim forestType As String = userCtrolForestType.selFT.Trim

        ' Only the forest type decides the result.
        Return ClassifierSetsForm.GetClassiferSetID(forestType, True)

    End Function

    Private Sub UpdateGrowthCurveView(ByVal GCIDs As ArrayList)


        ' Items cannot be cleared while the list is bound, so the DataSource is detached first.
        lbGCNames.DataSource = Nothing
        lbGCNames.Items.Clear()

        'Now condition to display
        If GCIDs.Count > 0 Then
            ' Only called with a non-empty list, so SetGCInFilterString returns a real filter.
            growthCurveView.RowFilter = SetGCInFilterString(GCIDs)
            lbGCNames.DataSource = growthCurveView
            lbGCNames.DisplayMember = "Name"
            lbGCNames.ValueMember = "GCID"
        Else
            lbGCNames.Items.Add(StringUtilities.GetStringResource("ucGCNoMatchingGrowthCurveFound"))
        End If

    End Sub

    ''' <summary>
    ''' Unlike UpdateGrowthCurveView, the filter is applied first and the filtered view's Count
    ''' decides whether to show rows or the no-match message.
    ''' </summary>
    Private Sub UpdateGrowthCurveViewByFilterStr(ByVal filterStr As String)


        lbGCNames.DataSource = Nothing
        lbGCNames.Items.Clear()


        growthCurveView.RowFilter = filterStr

        If growthCurveView.Count > 0 Then
            lbGCNames.DataSource = growthCurveView
            lbGCNames.DisplayMember = "Name"
            lbGCNames.ValueMember = "GCID"
        Else
            lbGCNames.Items.Add(StringUtilities.GetStringResource("ucGCNoMatchingGrowthCurveFound"))
        End If

    End Sub

    ''' <summary>
    ''' For IDs 4 and 7 the builder holds "(4,7," and the last comma becomes ")", giving "[GCID] in
    ''' (4,7)". For an empty list, "(" turns into ")", the length stays 1 and Nothing is returned.
    ''' </summary>
    Private Function SetGCInFilterString(ByVal gcIdList As ArrayList) As String
        Dim sb As New System.Text.StringBuilder("(")
        Dim id As Short
        Dim strFilter As String = Nothing

        For Each id In gcIdList
            sb.Append(id)
            sb.Append(",")
        Next

        sb.Chars(sb.Length - 1) = CChar(")")

        If sb.Length > 1 Then
            strFilter = "[GCID] in " & sb.ToString
        End If
        Return strFilter
    End Function

    Private Sub btnDeleteGC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteGC.Click

        Dim lbindexCollection As ListBox.SelectedIndexCollection = lbGCNames.SelectedIndices
        ' Skips the no-match message, which is an unbound item.
        If lbindexCollection.Count > 0 AndAlso lbGCNames.DataSource IsNot Nothing Then
            Dim selectedPositions(lbindexCollection.Count - 1) As Short
            Dim i As Integer

            ' Positions are copied before any deletion, since deleting rows changes the selection.
            For i = 0 To lbindexCollection.Count - 1
                selectedPositions(i) = CShort(lbindexCollection(i))
            Next

            If MessageBox.Show(GetStringResource("ucConfirmDeleteGrowthCurve"), GetStringResource("ucDeleteGrowthCurveTitle"), _
                            MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then

                Dim position As Integer = 0
                Dim deletedSoFar As Integer = 0

                Dim j As Integer

                For j = 0 To selectedPositions.Length - 1
                    ' Positions are taken as ascending, and each deletion shifts later rows up by
                    ' one. With selections 2 and 5, row 2 is deleted, then row 5 - 1 = 4.
                    position = selectedPositions(j) - deletedSoFar
                    growthCurveView.Delete(position)
                    deletedSoFar = deletedSoFar + 1
                Next

                ' Called once after all deletions rather than once per row.
                GCForm.GetInstance.UpdateDataSet()

            End If

        End If

    End Sub


End Class
