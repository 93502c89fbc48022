' Collects attributes for each stand of a stand-level project and then writes them as inventory
' records. Stands live as rows in an in-memory table, one per stand in
' ProjectRecords.standNumbers, mirrored by a list box whose indices match the row indices. Picking
' a stand loads its row into the forest type control and the age and area boxes. The set button
' copies the chosen classifier set and the typed values back into every selected row. Next is
' enabled only once no row keeps its placeholder forest type; clicking it purges earlier records
' after a back-step, commits all rows and raises the next event.
Imports ucFTC
Imports InventoryDefinitionDataset
Imports System.Text
Imports System.Data.SqlClient
Imports ArchiveIndexDataset
Imports System.Threading
Imports GeneratedDatasetUtilities
Imports GeneratedDataSetWrapper
Imports System.Windows.Forms
Imports System.Collections

Public Class frmStep3
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' One row per stand; row n matches list entry n and the stand labelled n + 1, which every
    ''' handler relies on when it indexes Rows by SelectedIndex.
    ''' </summary>
    Dim dtFromStand As DataTable
    Dim ucForestType As clucFTC
    ''' <summary>
    ''' False until the first successful set, so selection changes made while the form is built, or
    ''' while the set button runs, do not reload the editors from the table.
    ''' </summary>
    Dim settingDone As Boolean
    ''' <summary>
    ''' Holds 1-based stand numbers, each added once, in the order they were first set; it feeds the
    ''' progress label.
    ''' </summary>
    Dim standsWithAttributeSet As ArrayList
    ''' <summary>
    ''' Set True only by a completed Next and False by Back.
    ''' </summary>
    Public Shared step3done As Boolean
    ''' <summary>
    ''' When True, the next Next click first deletes the records this step wrote earlier; it is
    ''' cleared right after that purge.
    ''' </summary>
    Public Shared stepInBackStatus As Boolean
    Public Sub New()
        MyBase.New()

        ' Set before any control or resource string is created here, so lookups during
        ' construction use this culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        standsWithAttributeSet = New ArrayList()
        ' Order matters: rows need the columns built here, and BindControls selects the first
        ' stand, which reads row 0.
        BuildInternalStandInfoTableSchema()
        InitStandData(ProjectRecords.standNumbers)
        BindControls()
        SetToolTips()

    End Sub

    ''' <summary>
    ''' Rebuilds the table from scratch, so attributes already set are discarded. settingDone is
    ''' left as is, so after an earlier set, selecting the first stand shows a blank row: no forest
    ''' type, age 0, area Util.DEFAULT_KEY.
    ''' </summary>
    Public Sub RefreshDataBindings()
        standsWithAttributeSet = New ArrayList()
        BuildInternalStandInfoTableSchema()
        InitStandData(ProjectRecords.standNumbers)
        BindControls()
        SetToolTips()
    End Sub


    Private Sub BuildInternalStandInfoTableSchema()

        ' Classifier columns come first, in ProjectRecords.ClassifierNames order;
        ' btnSetStand_Click fills them by position from the comma-separated forest type, so that
        ' order must match the control's token order.
        dtFromStand = New DataTable("dtFromStand")
        Dim cname As String = StringUtilities.GetStringResource("SLPCStandClassifierName")


        Dim col As String
        For Each col In ProjectRecords.ClassifierNames
            dtFromStand.Columns.Add(col, Type.GetType("System.String"))
            dtFromStand.Columns(col).DefaultValue = ""
        Next

        ' Int16 and Single match the Short and Single conversions in btnSetStand_Click and
        ' CommitDatabase.
        dtFromStand.Columns.Add("Age", Type.GetType("System.Int16"))
        dtFromStand.Columns.Add("Area", Type.GetType("System.Single"))
        dtFromStand.Columns.Add("forestTypeName", Type.GetType("System.String"))
        dtFromStand.Columns.Add("ClassifierValueIds", Type.GetType("System.String"))

        dtFromStand.Columns("Age").DefaultValue = 0
        dtFromStand.Columns("Area").DefaultValue = Util.DEFAULT_KEY
        ' The literal string "Nothing" marks a stand whose forest type is not yet set; the
        ' selection handler, IsAllStandAttibuteSet and CommitDatabase all test for it.
        dtFromStand.Columns("forestTypeName").DefaultValue = "Nothing"
        dtFromStand.Columns("classifierValueIds").DefaultValue = ""

        ' Hidden keeps these bookkeeping columns out of the grid; they hold the full forest type
        ' string and its matching classifier value IDs.
        dtFromStand.Columns("forestTypeName").ColumnMapping = MappingType.Hidden
        dtFromStand.Columns("ClassifierValueIds").ColumnMapping = MappingType.Hidden

        dgStandAttributes.DataSource = dtFromStand


        dgStandAttributes.TableStyles.Clear()

        Dim tsFromStand As New DataGridTableStyle
        dgStandAttributes.TableStyles.Add(tsFromStand)
        tsFromStand.MappingName = dtFromStand.TableName

        tsFromStand.GridColumnStyles("Age").HeaderText = _
        StringUtilities.GetStringResource("SLPCAgeColumnHeader")


        tsFromStand.GridColumnStyles("Area").HeaderText = _
        StringUtilities.GetStringResource("SLPCAreaColumnHeader")


    End Sub

    ''' <summary>
    ''' Each row's stand classifier column gets the stand value resource plus the 1-based number, so
    ''' i = 0 gives "&lt;stand value&gt; 1"; BindControls and btnSetStand_Click build the same
    ''' label.
    ''' </summary>
    Private Sub InitStandData(ByVal StandNumbers As Integer)
        Dim datarow As DataRow
        Dim i As Integer
        For i = 0 To StandNumbers - 1
            datarow = dtFromStand.NewRow()
            datarow(StringUtilities.GetStringResource("SLPCStandClassifierName")) = _
            StringUtilities.GetStringResource("SLPCStandClassifierValue") & " " & (i + 1)
            dtFromStand.Rows.Add(datarow)
        Next
        ' Bound again once it holds its rows: Mono's DataGrid, bound on its hidden Review tab, does
        ' not take rows added after it was bound, and the tab showed none.
        dgStandAttributes.SetDataBinding(Nothing, "")
        dgStandAttributes.SetDataBinding(dtFromStand, "")

    End Sub

    Private Sub BindControls()

        lstStands.Items.Clear()

        Dim i As Integer

        ' Entries run from 1 to standNumbers, so entry index i pairs with dtFromStand row i.
        For i = 1 To ProjectRecords.standNumbers
            lstStands.Items.Add(StringUtilities.GetStringResource("SLPCStandClassifierValue") & " " & i)
        Next

        ' A new forest type control, and the first stand selected.
        UpdateUCFTC()

    End Sub
    ''' <summary>
    ''' The control is replaced rather than reset, and the old one is removed and disposed.
    ''' Selecting index 0 afterwards raises SelectedIndexChanged, which fills the editors only if
    ''' settingDone is True.
    ''' </summary>
    Public Sub UpdateUCFTC()
        If ucForestType IsNot Nothing Then
            pnlFTC.Controls.Remove(ucForestType)
            ucForestType.Dispose()
        End If
        ucForestType = New clucFTC()
        Me.ucForestType.SetGridCaptionText(StringUtilities.GetStringResource("StandForestType"))
        pnlFTC.Controls.Add(ucForestType)
        ucForestType.Dock = DockStyle.Fill

        If lstStands.Items.Count > 0 Then
            lstStands.SelectedIndex = 0
        End If
    End Sub
    ''' <summary>
    ''' Writes one inventory record set per stand, in list order. It returns False only when a
    ''' forest type still holds "?". Every stand is checked before any record is written.
    ''' </summary>
    Private Function CommitDatabase() As Boolean
        Dim forestTypeId As Short
        Dim forestTypeName As String = Nothing

        forestTypeId = 0
        Dim invFormKey As Short = 0
        Dim standAge As Short = 0
        Dim datarow As DataRow
        Dim success As Boolean = True
        Dim isForested As Boolean = False

        For i As Integer = 0 To lstStands.Items.Count - 1
            If Not ValidateClassifierSets(CType(dtFromStand.Rows(i)("forestTypeName"), String)) Then
                ' The cursor is reset here because btnDone_Click returns on False without
                ' resetting the wait cursor it set.
                Me.Cursor = Cursors.Default
                Return False
            End If
        Next

        For i As Integer = 0 To lstStands.Items.Count - 1
            datarow = dtFromStand.Rows(i)

            forestTypeName = _
            CType(datarow("forestTypeName"), String)
            If Not ValidateClassifierSets(forestTypeName) Then
                Me.Cursor = Cursors.Default
                Return False
            End If

            standAge = CType(datarow("age"), Short)
            ' A real forest type is registered through ProjectRecords, and its id goes into
            ' AryLstForesTypeIDsAddedInStep3, the list btnDone_Click clears after a back-step
            ' purge.
            If Not (forestTypeName = "Nothing") Then
                success = ProjectRecords.AddNewForestTypeNameRelated(forestTypeName, forestTypeId)
                If success Then ProjectRecords.AryLstForesTypeIDsAddedInStep3.Add(forestTypeId)
            End If

            ' True when the forest type string contains Util.NON_FOREST anywhere. It makes the
            ' last InventoryForm.AddRow argument 1S instead of 0S and decides whether the
            ' non-forest initial state below is written.
            isForested = (forestTypeName.IndexOf(Util.NON_FOREST) <> -1)

            If isForested Then
                success = InventoryForm.AddRow( _
                invFormKey, _
                ProjectRecords.newSPUID, _
                CType(forestTypeId, Integer), _
                CType(datarow("Age"), Short), _
                CType(datarow("Area"), Single), _
                -1, _
                0S, _
                1S)

            Else
                success = InventoryForm.AddRow( _
                invFormKey, _
                ProjectRecords.newSPUID, _
                CType(forestTypeId, Integer), _
                CType(datarow("Age"), Short), _
                CType(datarow("Area"), Single), _
                -1, _
                0S, _
                0S)

            End If

            ' The group name is the stand value resource plus the name of the classifier set with
            ' forestTypeId. The same invFormKey value is passed to every AddRow call for a stand.
            success = InventoryGroupForm.AddRow(invFormKey, _
            StringUtilities.GetStringResource("SLPCStandClassifierValue") & " " & _
            ClassifierSetsForm.Table.FindByClassifierSetID(forestTypeId).Name)

            success = InventoryGroupLookupForm.AddRow(invFormKey, invFormKey)

            'Must get classifier id offset 2 for initSingleState.aml to evaluate inventory record
            'An assumption is made that the Land Class classifier name is always the last one
            'if it's defined at all in inventoryGroup.xml 
            If isForested Then
                ' The land class token sits at index Util.CLASSIFIER_ID_OFFSET + 2. Subtracting
                ' Util.CLASSIFIER_VALUE_OFFSET yields the id, and a negative result means the
                ' token was stored unshifted and is used as is. For example, with an offset of
                ' 1000, "1004" gives 4, while "4" gives -996, so 4 is used.
                Dim classifierSet As String = CType(datarow("classifierValueIds"), String)
                Dim strtokens As String() = classifierSet.Split(","c)
                Dim landClassId As Short = CType(strtokens(Util.CLASSIFIER_ID_OFFSET + 3 - 1), Short) - Util.CLASSIFIER_VALUE_OFFSET
                If landClassId < 0 Then landClassId = CType(strtokens(Util.CLASSIFIER_ID_OFFSET + 3 - 1), Short)
                ' The land class id selects a pre-type. Its default id, together with the
                ' project's default admin and eco boundary ids, keys the afforestation SVL
                ' defaults.
                Dim preTypeID As Short = CType(AfforestationPreTypeForm.Table.FindByPreTypeID(landClassId).DefaultPreTypeID, Short)

                Dim adminBoundaryID As Short = AdminBoundaryForm.Table.FindByAdminBoundaryID(ProjectRecords.newAdminBoundaryId).DefaultAdminBoundaryID
                Dim ecoBoundaryID As Short = EcoBoundaryForm.Table.FindByEcoBoundaryID(ProjectRecords.newEcoBoundaryId).DefaultEcoBoundaryID

                Dim sVLAttr As SVLAttributesDefaultAfforestationData.tblSVLAttributesDefaultAfforestationRow = SVLAttributesDefaultAfforestationForm.Table.FindByAdminBoundaryIDEcoBoundaryIDPreTypeID(adminBoundaryID, ecoBoundaryID, preTypeID)
                ' When defaults exist, a non-forest initial state row is written from them, with
                ' standAge passed for both age arguments.
                If Not IsNothing(sVLAttr) Then
                    'Default values from the afforestation SVL attributes are applied to initSingleState.aml as recArray during project creation
                    success = StandInitNonForestLookupForm.AddRow( _
                    Util.DEFAULT_KEY, _
                    invFormKey, _
                    True, _
                    0, _
                    -1, _
                    sVLAttr.VFSoilPoolC_AG, _
                    sVLAttr.VFSoilPoolC_BG, _
                    sVLAttr.FSoilPoolC_AG, _
                    sVLAttr.FSoilPoolC_BG, _
                    sVLAttr.MSoilPoolC, _
                    sVLAttr.SSoilPoolC_AG, _
                    sVLAttr.SSoilPoolC_BG, _
                    sVLAttr.StemSnagPoolC_SW, _
                    sVLAttr.BranchSnagPoolC_SW, _
                    sVLAttr.StemSnagPoolC_HW, _
                    sVLAttr.BranchSnagPoolC_HW, _
                    sVLAttr.BlackCPool, _
                    sVLAttr.PSoilPoolC, _
                    0S, _
                    False, _
                    1990, _
                    False, _
                    0, _
                    0, _
                    0S, _
                    standAge, _
                    standAge, _
                    sVLAttr.HW_CoarseRootBiomassCarbon, _
                    sVLAttr.HW_FineRootBiomassCarbon, _
                    sVLAttr.HW_FoliageBiomassCarbon, _
                    sVLAttr.HW_MerchantableBiomassCarbon, _
                    sVLAttr.HW_OtherBiomassCarbon, _
                    sVLAttr.HW_SubMerchantableBiomassCarbon, _
                    sVLAttr.SW_CoarseRootBiomassCarbon, _
                    sVLAttr.SW_FineRootBiomassCarbon, _
                    sVLAttr.SW_FoliageBiomassCarbon, _
                    sVLAttr.SW_MerchantableBiomassCarbon, _
                    sVLAttr.SW_OtherBiomassCarbon, _
                    sVLAttr.SW_SubMerchantableBiomassCarbon _
                    )

                Else
                    ' Missing defaults only warn: this stand's inventory rows are already written,
                    ' and the loop goes on to the next stand.
                    Dim msg As String = String.Format(StringUtilities.GetStringResource("NoDefaultSVLAttributes"), adminBoundaryID, ecoBoundaryID, preTypeID)
                    MessageBox.Show(msg, StringUtilities.GetStringResource("CopySVLAttribute"), _
                        MessageBoxButtons.OK, _
                        MessageBoxIcon.Asterisk)
                End If
            End If
        Next
        Return True
    End Function


    Private Sub SetToolTips()
        Util.SetToolTip(tips, btnSetStand, StringUtilities.GetStringResource("tipSetStandAttributes"))
        Util.SetToolTip(tips, lstStands, StringUtilities.GetStringResource("tipViewOrSetStand"))
        Util.SetToolTip(tips, btnNextStep3, StringUtilities.GetStringResource("tipNextStep"))
        Util.SetToolTip(tips, btnCancel, StringUtilities.GetStringResource("tipCancelStep"))
    End Sub

    Private Sub lstStands_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstStands.SelectedIndexChanged
        ' Ignored before the first set and while a set is running; SelectedIndex is -1 when the
        ' selection is cleared.
        If settingDone AndAlso Me.lstStands.SelectedIndex <> -1 Then
            Dim datarow As DataRow
            Dim forestTypeName As String
            datarow = dtFromStand.Rows(Me.lstStands.SelectedIndex)
            forestTypeName = CType(datarow("forestTypeName"), String)

            ' The "Nothing" placeholder maps to no selection in the forest type control.
            If forestTypeName = "Nothing" Then
                ucForestType.selFT = Nothing
            Else
                ucForestType.selFT = forestTypeName
            End If

            ' Age and area are shown as text, so an unset row shows 0 and Util.DEFAULT_KEY.
            txtStandAge.Text = CType(datarow("Age"), String)
            txtStandArea.Text = CType(datarow("Area"), String)
        End If
    End Sub

    Private Sub btnSetStand_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetStand.Click
        ' settingDone is cleared for the whole handler so selection events it causes do not reload
        ' the editors, and restored on both early returns.
        Dim wasSettingDone As Boolean = settingDone
        settingDone = False

        If lstStands.SelectedIndex = -1 Then
            MessageBox.Show( _
            StringUtilities.GetStringResource("SelectStandToSetAttributes"), _
            StringUtilities.GetStringResource("SetStandAttribute"), _
            MessageBoxButtons.OK, _
            MessageBoxIcon.Asterisk, _
            MessageBoxDefaultButton.Button1)

            settingDone = wasSettingDone
            Return
        Else
            ' IsForestTypeValid reports conflicting classifier pairs in lbForestTypeCheck, and no
            ' row is changed.
            If Not IsForestTypeValid(ucForestType.selFT) Then
                settingDone = wasSettingDone
                Return
            End If
        End If

        lbForestTypeCheck.Text = ""

        Dim selIndex As Integer
        Dim datarow As DataRow
        Dim selectedIndices As ArrayList = New ArrayList()

        Dim tokens As String()
        Dim tokensClassifierValueID As String()
        ' settingDone is always False at this point, so the current selection is always gathered,
        ' copied into a fixed list for the loop below.
        If Not settingDone Then
            'if the user selects multiple rows
            Dim selected As ListBox.SelectedIndexCollection = lstStands.SelectedIndices
            For Each selIndex In selected
                selectedIndices.Add(selIndex)
            Next
        End If


        For Each selIndex In selectedIndices
            datarow = dtFromStand.Rows(selIndex)

            ' Every selected stand gets the same classifier set, but token 0 becomes that stand's
            ' own label, and classifier column i receives token i. For example, selIndex 2 gets
            ' "<stand value> 3" in its name and Util.CLASSIFIER_VALUE_OFFSET + 3 as its first
            ' value ID.
            tokens = ucForestType.selFT.Split(",".ToCharArray())
            tokens(0) = StringUtilities.GetStringResource("SLPCStandClassifierValue") & " " & selIndex + 1
            Dim i As Integer = 0
            For Each s As String In ProjectRecords.ClassifierNames
                datarow(s) = tokens(i)
                i += 1
            Next
            datarow("forestTypeName") = String.Join(",", tokens)
            tokensClassifierValueID = ucForestType.selFTClassifierValueIDs.Split(",".ToCharArray())
            tokensClassifierValueID(0) = CStr(Util.CLASSIFIER_VALUE_OFFSET + selIndex + 1)
            datarow("classifierValueIds") = String.Join(",", tokensClassifierValueID)
            ' CType converts the text boxes, so their text must parse as a Short and a Single.
            datarow("Age") = CType(txtStandAge.Text, Short)
            datarow("Area") = CType(txtStandArea.Text, Single)

            If Not Me.standsWithAttributeSet.Contains(selIndex + 1) Then
                Me.standsWithAttributeSet.Add(selIndex + 1)
            End If
        Next

        ' Next is enabled only once no row holds the "Nothing" placeholder.
        btnNextStep3.Enabled = IsAllStandAttibuteSet()

        ' Show the stand(s) with attributes set
        Dim sbAttributeChecking As StringBuilder = New StringBuilder(StringUtilities.GetStringResource("AttributesSetFor"))
        sbAttributeChecking.Append(" ")

        ' Stand numbers appear in the order first set: setting stands 3 then 1 gives "... 3, 1, ".
        ' The trailing ", " is trimmed only when all stands are set.
        For Each selIndex In Me.standsWithAttributeSet
            sbAttributeChecking.Append(selIndex)
            sbAttributeChecking.Append(", ")
        Next

        If btnNextStep3.Enabled Then
            Me.lbForestTypeCheck.Text = sbAttributeChecking.ToString().TrimEnd(" "c).TrimEnd(","c)
        Else
            Me.lbForestTypeCheck.Text = sbAttributeChecking.ToString()
        End If

        settingDone = True

    End Sub


    ''' <summary>
    ''' The last token is read as the non-treed type and the one before it as the tree type, so the
    ''' name needs at least two tokens. A wildcard tree type is accepted with anything. Non-forest
    ''' is accepted with anything except forest-only. A specific tree type is accepted only with
    ''' forest-only or a wildcard.
    ''' </summary>
    Private Function IsForestTypeValid(ByVal forestTypeName As String) As Boolean
        If forestTypeName Is Nothing Then Return False
        Dim tokens As String() = forestTypeName.Split(","c)
        Dim nonTreedType As String = tokens(tokens.Length - 1)
        Dim treeType As String = tokens(tokens.Length - 2)
        Dim ok As Boolean = True

        If treeType = Util.NON_FOREST AndAlso nonTreedType = Util.FOREST_ONLY Then
            Me.lbForestTypeCheck.Text = String.Format(StringUtilities.GetStringResource("ConfilictClassifier"), Util.NON_FOREST, Util.FOREST_ONLY)
            Me.lbForestTypeCheck.BackColor = Color.Red
            ok = False

        ElseIf treeType <> Util.NON_FOREST AndAlso treeType <> Util.WILDCARD AndAlso nonTreedType <> Util.FOREST_ONLY AndAlso nonTreedType <> Util.WILDCARD Then
            Me.lbForestTypeCheck.Text = String.Format(StringUtilities.GetStringResource("ConfilictClassifier"), treeType, nonTreedType)
            Me.lbForestTypeCheck.BackColor = Color.Red
            ok = False
        Else
            ' On success the label text is left alone; btnSetStand_Click clears it afterwards.
            Me.lbForestTypeCheck.BackColor = SystemColors.Control
        End If


        Return ok
    End Function

    ''' <summary>
    ''' Stops at the first row still holding the "Nothing" placeholder; an empty table counts as all
    ''' set.
    ''' </summary>
    Private Function IsAllStandAttibuteSet() As Boolean
        Dim ret As Boolean = True
        For I As Integer = 0 To dtFromStand.Rows.Count - 1
            If dtFromStand.Rows(I).Item("forestTypeName") = "Nothing" Then
                Return False
            End If
        Next
        Return ret
    End Function

    ''' <summary>
    ''' Only a token that is exactly "?" fails, as in "Stand 1,?,Softwood". The message is shown
    ''' once, for the first such token.
    ''' </summary>
    Public Function ValidateClassifierSets(ByVal cset As String) As Boolean
        Dim tokens As String() = cset.Split(","c)

        For Each s As String In tokens
            If s = "?" Then
                MessageBox.Show(StringUtilities.GetStringResource("SLPCDefineAllLandCoverValues"))
                Return False
            End If
        Next
        Return True
    End Function
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextStep3.Click
        Cursor = Cursors.WaitCursor

        'This handles the user selects back and underneath selects different classifier values 
        If stepInBackStatus Then
            ProjectRecords.DeleteForStep3()
            ProjectRecords.AryLstForesTypeIDsAddedInStep3.Clear()
            stepInBackStatus = False
        End If

        ' On failure the form stays visible and step3done keeps its value.
        If Not CommitDatabase() Then
            Return
        End If
        step3done = True
        Me.Visible = False
        Cursor = Cursors.Default
        RaiseEvent EventNextClicked(sender, e)
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent EventCancelClicked(sender, e)
    End Sub

    Private Sub btnBackStep3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackStep3.Click
        ' Going back marks the step as not done. Records already committed remain until a later
        ' Next runs with stepInBackStatus set.
        step3done = False
        Me.Visible = False
        RaiseEvent EventBackClicked(sender, e)

    End Sub
    ''' <summary>
    ''' Back and Next raise their events after the form hides itself; Cancel raises its event
    ''' without hiding.
    ''' </summary>
    Public Event EventBackClicked(ByVal sender As Object, ByVal e As EventArgs)
    Public Event EventNextClicked(ByVal sender As Object, ByVal e As EventArgs)
    Public Event EventCancelClicked(ByVal sender As Object, ByVal e As EventArgs)

End Class
