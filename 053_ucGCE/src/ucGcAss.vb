' Lets the user edit, for one SPU group growth scenario picked in a combo box, which growth curves
' are associated with which classifier sets in GeneratedDataset.GCAssociationForm. The constructor
' binds the combo box and the two lists, then selects the starting scenario, which runs the
' scenario handler to filter both lists for that scenario. Picking a growth curve selects its
' associated classifier sets. The buttons delete or add association rows with delayed updates and
' then call UpdateDataSet to commit them. The association table's DefaultView is shared by several
' handlers, and each one overwrites its RowFilter before reading it.
#Region "Option And Import Statements"

Option Explicit On

Imports System.Data
Imports [Global]
Imports [Global].StringUtilities

Imports System.Threading

#End Region

Public Class ucGcAss

    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Shared by every instance of this control; it is set True after each confirmed change is
    ''' committed and is never reset in this class.
    ''' </summary>
    Public Shared commited As Boolean = False

    Private _spuGaId As Int16

    Private dtGCAssignment As DataTable
    Private dvClassiferSet, dvGrowthCurve, dvGCAssociation As DataView

    ''' <summary>
    ''' Stays False while the constructor binds data sources, so the SelectedIndexChanged events
    ''' raised by that binding are ignored by the combo-box and growth-curve handlers.
    ''' </summary>
    Private okToHandleIndexChanges As Boolean

    Public Sub New(ByVal spuGaId As Int16)
        MyBase.New()
        ' The UI culture is set before InitializeComponent, so the controls it creates load their
        ' resources for that culture.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        _spuGaId = spuGaId

        'Add any initialization after the InitializeComponent() call
        dvGCAssociation = GeneratedDataset.GCAssociationForm.Table.DefaultView

        initBindAll()
        SetToolTips()

        ' Enabled just before the scenario is selected so that the change runs
        ' cbGcSpuGa_SelectedIndexChanged; if spuGaId is already the selected value, the index does
        ' not change and that handler does not run.
        okToHandleIndexChanges = True
        cbGcSpuGa.SelectedValue = spuGaId

        ' Raises the GC filter handler only if the box was unchecked.
        chkGCFilteredBySPUGrpAssumption.Checked = True
    End Sub

    ''' <summary>
    ''' The growth-curve and classifier-set lists are bound to the tables' DefaultView objects,
    ''' while the combo box gets its own DataView. Any exception during binding is caught and
    ''' ignored, leaving whatever bindings were already made.
    ''' </summary>
    Private Sub initBindAll()
        Try
            cbGcSpuGa.DataSource = New DataView(GeneratedDataset.SPUGroupGrowthScenarioForm.Table)
            cbGcSpuGa.DisplayMember = "Name"
            cbGcSpuGa.ValueMember = "SPUGroupGrowthScenarioID"

            dvGrowthCurve = GeneratedDataset.GCForm.Table.DefaultView
            lstGCs.DataSource = dvGrowthCurve
            lstGCs.DisplayMember = "Name"
            lstGCs.ValueMember = "GCID"
            dvGrowthCurve.Sort = "GCID ASC"

            dvClassiferSet = GeneratedDataset.ClassifierSetsForm.Table.DefaultView
            lstCSets.DataSource = dvClassiferSet
            lstCSets.DisplayMember = "Name"
            lstCSets.ValueMember = "ClassifierSetID"
            dvClassiferSet.Sort = "ClassifierSetID ASC"

        Catch ex As Exception
        End Try
    End Sub

    Private Sub SetToolTips()
        Utils.setToolTip(tip, cbGcSpuGa, GetStringResource("ucGCAssSPUGrpAssumption"))
        Utils.setToolTip(tip, lstGCs, GetStringResource("ucGCAssLstGCs"))
        Utils.setToolTip(tip, lstCSets, GetStringResource("ucGCAsslstCSets"))
        Utils.setToolTip(tip, chkGCFilteredBySPUGrpAssumption, GetStringResource("ucGCAsschkGCFilteredBySPUGrpAssumption"))
        Utils.setToolTip(tip, chkStandsFilterBySPUGrpAssumption, GetStringResource("ucGCAsschkStandsFilterBySPUGrpAssumption"))

        Utils.setToolTip(tip, btnUpdateSelected, GetStringResource("ucGCAssbtnUpdateSelected"))
        Utils.setToolTip(tip, btnRemoveSelected, GetStringResource("ucGCAssbtnRemoveSelected"))
        Utils.setToolTip(tip, btnUseDefault, GetStringResource("ucGCAssbtnUseDefault"))
        Utils.setToolTip(tip, btnRmvAll, GetStringResource("ucGCAssbtnRmvAll"))
    End Sub

    ''' <summary>
    ''' Builds a Select expression such as GCID = 5 AND SPUGroupGrowthScenarioID = 2 from the two
    ''' arguments and returns True when at least one association row matches.
    ''' </summary>
    Private Function isGCAppliedToSPUGroupAssumption(ByVal aGcId As Object, ByVal aSpuGaId As Object) As Boolean
        Dim result As Boolean = False

        Dim selectCmd As String = "GCID = " & aGcId & " AND SPUGroupGrowthScenarioID = " & aSpuGaId
        Dim declatedRows As DataRow() = GeneratedDataset.GCAssociationForm.Table.Select(selectCmd)
        If declatedRows.Length > 0 Then
            result = True
        End If
        Return result

    End Function

    ''' <summary>
    ''' Reconciles the association table with dtGCAssignment for the selected scenario: each row's
    ''' Assigned flag decides whether the (FTID, GCID, scenario) association should exist. A missing
    ''' one is added when Assigned is True, an existing one is deleted when it is False, and rows
    ''' that already agree are left alone. Nothing happens when the scenario is -1.
    ''' </summary>
    Private Sub updateGcAssociation()
        Dim filltered As Boolean
        Dim classifierID As Integer

        Dim gcId As Integer
        Dim spuGaId As Int16
        spuGaId = CType(cbGcSpuGa.SelectedValue, Int16)
        If spuGaId = -1 Then Return

        Dim gcTable As GeneratedDataset.GCAssociationData.tblGCAssociationDataTable = GeneratedDataset.GCAssociationForm.Table

        For Each dr As DataRow In dtGCAssignment.Rows
            gcId = CInt(dr.Item("GCID"))
            filltered = CBool(dr.Item("Assigned"))
            classifierID = CInt(dr.Item("FTID"))

            ' Looks up by the full key of classifier set, GC and scenario, so at most one row
            ' comes back.
            Dim gcr As GeneratedDataset.GCAssociationData.tblGCAssociationRow = gcTable.FindByClassifierSetIDGCIDSPUGroupGrowthScenarioID( _
                        classifierID, gcId, spuGaId)

            If Not IsNothing(gcr) Then
                If Not filltered Then    'existing in table but not filtered
                    GeneratedDataset.GCAssociationForm.DeleteRow(classifierID, gcId, spuGaId)
                End If
            Else
                If filltered Then
                    GeneratedDataset.GCAssociationForm.AddRow(classifierID, gcId, spuGaId)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Associates the selected growth curve with each selected classifier set under the current
    ''' scenario, after calling DeleteRowsOnClassifierSetIDWithDelayUpdate for each of those sets.
    ''' </summary>
    Private Sub AddAssociation()
        Dim classifierID As Integer
        Dim spuGaId As Int16
        spuGaId = CType(cbGcSpuGa.SelectedValue, Int16)

        Dim gcTable As GeneratedDataset.GCData.tblGCDataTable = GeneratedDataset.GCForm.Table
        Dim gcId As Integer = CInt(lstGCs.SelectedValue)
        If lstGCs.SelectedValue Is Nothing Then Return
        ' With no classifier set selected, the GC's own ClassifierSetID is selected, so the loops
        ' act on that one set; for example, GC 7 whose row holds ClassifierSetID 3 is associated
        ' with set 3.
        If lstCSets.SelectedItems.Count = 0 Then
            classifierID = gcTable.FindByGCID(gcId).ClassifierSetID
            lstCSets.SelectedValue = classifierID
        End If

        Dim context As Object
        For Each context In lstCSets.SelectedItems
            classifierID = CInt(CType(context, DataRowView).Row("ClassifierSetID"))
            GeneratedDataset.GCAssociationForm.DeleteRowsOnClassifierSetIDWithDelayUpdate(classifierID, spuGaId, False)
        Next
        'force to commit the changes within "GCAssociationForm" class beforehand
        'so that we can re-check the existence of GC associations
        GeneratedDataset.GCAssociationForm.GetInstance.UpdateDataSet()

        ' A second pass over the same selection, so no add starts until every delete for the
        ' selected sets has been committed.
        For Each context In lstCSets.SelectedItems
            classifierID = CInt(CType(context, DataRowView).Row("ClassifierSetID"))
            GeneratedDataset.GCAssociationForm.AddRowsWithDelayedUpdate(classifierID, gcId, spuGaId)
        Next
        GeneratedDataset.GCAssociationForm.GetInstance.UpdateDataSet()
    End Sub


    ''' <summary>
    ''' Restricts the growth-curve list to GCs associated with the current scenario and selects the
    ''' first ID returned, which raises lstGCs_SelectedIndexChanged. When no GC is associated, the
    ''' selection is left as it was.
    ''' </summary>
    Private Sub UpdateGrowthCurves()
        Dim spuGaId As Int16
        spuGaId = CType(cbGcSpuGa.SelectedValue, Int16)

        Dim aListofGCIDs As ArrayList = GeneratedDataset.GCAssociationForm.GetGCIDsBySPUGroupGrothAssumption(spuGaId)
        dvGrowthCurve.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("GCID", aListofGCIDs)
        If aListofGCIDs.Count > 0 Then
            Dim firstGCId As Integer = CInt(aListofGCIDs.Item(0))
            lstGCs.SelectedValue = firstGCId
        End If
    End Sub


    Private Sub cbGcSpuGa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbGcSpuGa.SelectedIndexChanged
        If Not okToHandleIndexChanges Then Return

        ' X Xor True equals Not X, so the two assignments below flip the box and flip it back, and
        ' its handler runs once for each state.
        Const forceChanged As Boolean = True
        UpdateGrowthCurves()

        chkGCFilteredBySPUGrpAssumption.Checked = True

        ' this will force to call
        ' "chkStandsFilterBySPUGrpAssumption_CheckedChanged" event subroutine
        chkStandsFilterBySPUGrpAssumption.Checked = chkStandsFilterBySPUGrpAssumption.Checked Xor forceChanged
        ' If the box was checked, the first run rebinds lstCSets to a fresh unfiltered view, and
        ' this second run filters that view by the new scenario's associations.
        chkStandsFilterBySPUGrpAssumption.Checked = chkStandsFilterBySPUGrpAssumption.Checked Xor forceChanged

    End Sub

    Private Sub lstGCs_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGCs.SelectedIndexChanged
        If Not okToHandleIndexChanges Then Return
        Dim gcId As Integer
        Dim spuGaId As Int16
        Dim index As Integer
        ' Setting SelectedIndex to -1 clears the list's selection; the loop repeats this once per
        ' item.
        For index = 0 To lstCSets.Items.Count - 1
            lstCSets.SelectedIndex = -1
        Next


        gcId = CInt(lstGCs.SelectedValue)
        spuGaId = CType(cbGcSpuGa.SelectedValue, Int16)

        ' This filters the association table's DefaultView, which stays filtered after return
        ' until chkStandsFilterBySPUGrpAssumption_CheckedChanged or the next call refilters it.
        dvGCAssociation.RowFilter = "GCID = " & gcId & " AND SPUGroupGrowthScenarioID = " & spuGaId
        Dim dr As DataRowView
        ' Selects the classifier set of every association this GC has under the scenario.
        For Each dr In dvGCAssociation
            lstCSets.SelectedValue = CInt(dr.Row("ClassifierSetID"))
        Next


    End Sub

    ''' <summary>
    ''' When unchecked, binds lstCSets to a new unfiltered view of all classifier sets. When
    ''' checked, keeps only sets that appear in an association of the current scenario. IDs are
    ''' collected row by row, so a set associated with several GCs is listed more than once.
    ''' </summary>
    Private Sub chkStandsFilterBySPUGrpAssumption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStandsFilterBySPUGrpAssumption.CheckedChanged
        If Not chkStandsFilterBySPUGrpAssumption.Checked Then
            dvClassiferSet = New DataView(GeneratedDataset.ClassifierSetsForm.Table)
            lstCSets.DataSource = dvClassiferSet
            lstCSets.DisplayMember = "Name"
            lstCSets.ValueMember = "ClassifierSetID"
            dvClassiferSet.Sort = "ClassifierSetID ASC"
            Return
        End If

        Dim arrClassifiers As ArrayList
        Dim spuGaId As Int16
        spuGaId = CType(cbGcSpuGa.SelectedValue, Int16)
        Dim dr As DataRowView

        arrClassifiers = New ArrayList
        dvGCAssociation.RowFilter = "SPUGroupGrowthScenarioID = " & spuGaId
        For Each dr In dvGCAssociation
            arrClassifiers.Add(CInt(dr.Item("ClassifierSetID")))
        Next
        dvClassiferSet.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("ClassifierSetID", arrClassifiers)
    End Sub

    ''' <summary>
    ''' When checked, filters the current growth-curve view to the scenario's associated GCs. When
    ''' unchecked, replaces it with a new unfiltered view, so a later check filters that new view
    ''' rather than the table's DefaultView.
    ''' </summary>
    Private Sub chkGCFilteredBySPUGrpAssumption_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkGCFilteredBySPUGrpAssumption.CheckedChanged

        If chkGCFilteredBySPUGrpAssumption.Checked Then
            Dim aListOfGCIDs As ArrayList
            Dim spuGaId As Int16
            spuGaId = CType(cbGcSpuGa.SelectedValue, Int16)
            aListOfGCIDs = GeneratedDataset.GCAssociationForm.GetGCIDsBySPUGroupGrothAssumption(spuGaId)
            dvGrowthCurve.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("GCID", aListOfGCIDs)
        Else
            dvGrowthCurve = New DataView(GeneratedDataset.GCForm.Table)
            lstGCs.DataSource = dvGrowthCurve
            lstGCs.DisplayMember = "Name"
            lstGCs.ValueMember = "GCID"
            dvGrowthCurve.Sort = "GCID ASC"
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the GC filter makes dvGrowthCurve an unfiltered view of all GCs, which the loops
    ''' below index by the list's item count. It happens before the confirmation, so answering No
    ''' leaves the list unfiltered.
    ''' </summary>
    Private Sub btnUseDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUseDefault.Click
        If chkGCFilteredBySPUGrpAssumption.Checked Then
            chkGCFilteredBySPUGrpAssumption.Checked = False
        End If

        Dim tittle As String = GetStringResource("ucGCAssTitleAssociation")
        Dim warningMSG As String = GetStringResource("ucGCAssConfirmDefault")
        If MessageBox.Show(warningMSG, tittle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return

        Dim spuGaId As Int16
        spuGaId = CType(cbGcSpuGa.SelectedValue, Int16)

        Dim i, gcId, classifierId As Integer

        'remove all gc assoiations on current selected Spu-group-growth-assumption
        For i = 0 To lstGCs.Items.Count - 1
            ' The list and dvGrowthCurve hold the same rows here, so index i in one matches index
            ' i in the other.
            gcId = CInt(dvGrowthCurve.Item(i).Item("GCID"))
            If gcId <> -1 Then GeneratedDataset.GCAssociationForm.DeleteRowsOnGCIDWithDelayUpdate(gcId, spuGaId)
        Next
        'commit the removals before adding, as in AddAssociation
        GeneratedDataset.GCAssociationForm.GetInstance.UpdateDataSet()

        'then create the default association 
        Dim dflag As Boolean
        ' Each GC is associated with its own ClassifierSetID from the GC table; for example, a GC
        ' whose row holds ClassifierSetID 4 gets the association (4, GC, scenario).
        For i = 0 To lstGCs.Items.Count - 1
            gcId = CInt(dvGrowthCurve.Item(i).Item("GCID"))
            classifierId = CInt(dvGrowthCurve.Item(i).Item("ClassifierSetID"))
            dflag = GeneratedDataset.GCAssociationForm.AddRowsWithDelayedUpdate(classifierId, gcId, spuGaId)
        Next
        'commit all modified classififer and gc association
        GeneratedDataset.GCAssociationForm.GetInstance.UpdateDataSet()

        commited = True
        ' Rechecking the box refilters the growth-curve list to the associations just created.
        If Not chkGCFilteredBySPUGrpAssumption.Checked Then
            chkGCFilteredBySPUGrpAssumption.Checked = True
        End If

        Return
    End Sub

    ''' <summary>
    ''' Deletes every association of the selected GC under the current scenario, commits, and
    ''' refreshes the GC list; a GCID of -1 skips the delete but UpdateDataSet is still called.
    ''' </summary>
    Private Sub btnRemoveSelected_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveSelected.Click

        Dim tittle As String = GetStringResource("ucGCAssTilteRmv")
        Dim warningMSG As String = GetStringResource("ucGCAssConfirmRmvOne")
        If MessageBox.Show(warningMSG, tittle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return

        Dim spuGaId As Int16
        spuGaId = CType(cbGcSpuGa.SelectedValue, Int16)
        Dim gcId As Integer
        gcId = CInt(lstGCs.SelectedValue)
        If gcId <> -1 Then GeneratedDataset.GCAssociationForm.DeleteRowsOnGCIDWithDelayUpdate(gcId, spuGaId)
        GeneratedDataset.GCAssociationForm.GetInstance.UpdateDataSet()

        UpdateGrowthCurves()

        commited = True
    End Sub

    ''' <summary>
    ''' Commits DeleteAllExceptDefaultWithDelayUpdate for the scenario, then refreshes the GC list.
    ''' Setting the check box afterwards runs the filter handler only when it was unchecked.
    ''' </summary>
    Private Sub btnRmvAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRmvAll.Click
        Dim tittle As String = GetStringResource("ucGCAssTilteRmv")
        Dim warningMSG As String = GetStringResource("ucGCAssConfirmRmvAll")
        If MessageBox.Show(warningMSG, tittle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return

        Dim spuGaId As Int16
        spuGaId = CType(cbGcSpuGa.SelectedValue, Int16)

        GeneratedDataset.GCAssociationForm.DeleteAllExceptDefaultWithDelayUpdate(spuGaId)
        GeneratedDataset.GCAssociationForm.GetInstance.UpdateDataSet()
        UpdateGrowthCurves()

        commited = True
        If Not chkGCFilteredBySPUGrpAssumption.Checked Then
            chkGCFilteredBySPUGrpAssumption.Checked = True
        End If

    End Sub

    ''' <summary>
    ''' Handles btnUpdateSelected. Button2 makes No the default answer here and in the other
    ''' confirmations.
    ''' </summary>
    Private Sub btnCommit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdateSelected.Click

        Dim tittle As String = GetStringResource("ucGCAssTitleAssociation")
        Dim warningMSG As String = GetStringResource("ucGCAssConfirmAssociation")
        If MessageBox.Show(warningMSG, tittle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Return

        Call Me.AddAssociation()
        ' Set after AddAssociation returns, including when it returned early because no GC was
        ' selected.
        commited = True
    End Sub
End Class
