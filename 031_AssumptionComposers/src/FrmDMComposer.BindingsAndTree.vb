' Edits run disturbance-matrix scenarios and the SPU group DM scenarios applied to them, as a
' single shared user control bound to the generated dataset tables. The constructor binds the
' combo boxes and lists, then the tree is rebuilt by one of two builders: run DM → disturbance
' type → SPU group → DM when all types are shown, or run DM → SPU group → DM for one type.
' Selecting a tree node fills the right side, which filters the applied and available lists for
' the selected run DM. The save methods write rows through the dataset forms, then refresh the
' tree or lists. Shared fields such as selRunDmId, selSpuGrpId, selSpuGrpDmId, distType, showAll,
' expandAll and doingCopy carry state between these steps.
Imports System.Windows.Forms
Imports [Global]
Imports DbXmlUtilities
Imports ArchiveIndexDataset
Imports GeneratedDatasetUtilities


Partial Public Class FrmDMComposer
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer



    ''*************************************************************************************************
    ''' <summary>Constructor of the form. Using Private contructor to enable single instance.</summary>
    ''*************************************************************************************************
    Private Sub New()

        ' The UI culture is set before InitializeComponent, so culture-dependent resources loaded
        ' while the controls are built use StringUtilities.ci.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This method is required by the Windows Form Designer.
        InitializeComponent()

        Try
            ' distTypeAll caches every disturbance type key once; buildTreeDMByAllDistType loops
            ' over it for each run DM.
            dmPro = New DMProcessor
            distTypeAll = AssumptionUtils.getTblKeyIds(GeneratedDataset.DisturbanceTypeForm.Table)

            BindingControls()
            ' The flag is raised only after BindingControls, so it is still false while the
            ' DataSource assignments raise selection-change events.
            okToHandleIndexChanges = True
            setToolTips()

            ' Checked is set last, so any reaction to the radio button runs with the processor,
            ' bindings and flag already in place.
            rdoAll.Checked = True
        Catch ex As Exception
            ' Setup failures are only logged, so getInstance still returns the control even if
            ' binding did not finish.
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Sub
    ''*************************************************************************************************
    ''' <summary>Gets singleton instance.</summary>
    ''*************************************************************************************************
    Public Shared Function getInstance() As FrmDMComposer
        ' The constructor is private, so this is the only way to create the control; the first
        ' call builds it and later calls return the same object.
        If _theInstance Is Nothing Then
            _theInstance = New FrmDMComposer
        End If
        Return _theInstance
    End Function

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit dispose, not on finalization.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Bind controls to disturbance type and SPU Group.
    ''' </summary>
    Private Sub BindingControls()
        Try
            ' cbTrvDist and cbDmSpuGrp use the control's default BindingContext.
            cbTrvDist.DataSource = GeneratedDataset.DisturbanceTypeForm.Table
            cbTrvDist.DisplayMember = "DistTypeName"
            cbTrvDist.ValueMember = "DistTypeID"

            cbDmSpuGrp.DataSource = GeneratedDataset.SPUGroupForm.Table
            cbDmSpuGrp.DisplayMember = "Description"
            cbDmSpuGrp.ValueMember = "SPUGroupID"

            ' A fresh BindingContext gives cbSpuGrp its own currency manager; without it, cbSpuGrp
            ' and cbDmSpuGrp share one position on the SPU group table, and choosing in one would
            ' move the other.
            cbSpuGrp.BindingContext = New BindingContext
            cbSpuGrp.DataSource = GeneratedDataset.SPUGroupForm.Table
            cbSpuGrp.DisplayMember = "Description"
            cbSpuGrp.ValueMember = "SPUGroupID"

            ' The same separation keeps cbSpuGrpDist independent of cbTrvDist, which is bound to
            ' the same disturbance type table.
            cbSpuGrpDist.BindingContext = New BindingContext
            cbSpuGrpDist.DataSource = GeneratedDataset.DisturbanceTypeForm.Table
            cbSpuGrpDist.DisplayMember = "DistTypeName"
            cbSpuGrpDist.ValueMember = "DistTypeID"

            ' Wrapping the DM table in a DataView gives cbDistMatrix its own view and position,
            ' apart from any direct binding to the table.
            dvDistMatrix = New DataView(GeneratedDataset.DMForm.Table)
            cbDistMatrix.DataSource = dvDistMatrix
            cbDistMatrix.DisplayMember = "Name"
            cbDistMatrix.ValueMember = "DMID"

            lstSpuGrpDm.DataSource = GeneratedDataset.SPUGroupDMScenarioForm.Table
            lstSpuGrpDm.DisplayMember = "Name"
            lstSpuGrpDm.ValueMember = "SPUGroupDMScenarioID"

            ' Applied and available lists each get their own DataView on the same table, so
            ' updateAppAndAvaSpuGrpDms can give each a different RowFilter.
            dvAppSpuDm = New DataView(GeneratedDataset.SPUGroupDMScenarioForm.Table)
            lstAppDm.DataSource = dvAppSpuDm
            lstAppDm.DisplayMember = "Name"
            lstAppDm.ValueMember = "SPUGroupDMScenarioID"

            dvAvaSpuDm = New DataView(GeneratedDataset.SPUGroupDMScenarioForm.Table)
            lstAvaDm.DataSource = dvAvaSpuDm
            lstAvaDm.DisplayMember = "Name"
            lstAvaDm.ValueMember = "SPUGroupDMScenarioID"

            ' -1 marks that no disturbance type has been chosen yet.
            distType = -1
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Update the binding data source.
    ''' </summary>
    Private Sub UpdateBindingAfterDeleting()
        ' Rebinding replaces both DataViews, which drops their RowFilters, so both lists show
        ' every SPU group DM until updateAppAndAvaSpuGrpDms filters them again.
        Try


            lstSpuGrpDm.DataSource = GeneratedDataset.SPUGroupDMScenarioForm.Table
            lstSpuGrpDm.DisplayMember = "Name"
            lstSpuGrpDm.ValueMember = "SPUGroupDMScenarioID"

            dvAppSpuDm = New DataView(GeneratedDataset.SPUGroupDMScenarioForm.Table)
            lstAppDm.DataSource = dvAppSpuDm
            lstAppDm.DisplayMember = "Name"
            lstAppDm.ValueMember = "SPUGroupDMScenarioID"

            dvAvaSpuDm = New DataView(GeneratedDataset.SPUGroupDMScenarioForm.Table)
            lstAvaDm.DataSource = dvAvaSpuDm
            lstAvaDm.DisplayMember = "Name"
            lstAvaDm.ValueMember = "SPUGroupDMScenarioID"

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the tree viwe of Runtime Disturbance matrix treeview only be selected disturbance type.
    ''' </summary>
    Private Sub buildTreeDMBySelectedDistType()
        Try

            ' allRunDmIds is filled with the run DMs relevant to distType; updateTrvDm later uses
            ' the same list to reselect an edited node.
            dmPro.getRunDmIdsForTrvDm(allRunDmIds, distType)
            ' BeginUpdate/EndUpdate suppress repainting while the tree is cleared and refilled.
            TrvDm.BeginUpdate()
            TrvDm.Nodes.Clear()


            Dim runDmId As Int16 = 0
            Dim rootRunDmScen As TreeNode = Nothing
            Dim spuGrpDmId As Int16 = 0

            Dim spuGrpId As Int16 = 0
            Dim rootSpuDmSen As TreeNode = Nothing

            Dim dmId As Int16 = 0
            Dim rootDmScen As TreeNode = Nothing

            Dim spuGrpDmIds As New ArrayList

            For Each runDmId In allRunDmIds
                rootRunDmScen = New TreeNode(GeneratedDataset.RunDMScenarioForm.Table.FindByRunDMScenarioID(runDmId).Name)
                ' Tags hold keys: run node gets the run DM id, SPU node the SPU group id, and the
                ' leaf the SPU group DM id, which the selection handlers read back.
                rootRunDmScen.Tag = runDmId
                TrvDm.Nodes.Add(rootRunDmScen)

                dmPro.getSpuGrpDmsForOneRunDm(spuGrpDmIds, runDmId, distType)
                For Each spuGrpDmId In spuGrpDmIds
                    ' A failed lookup skips only this SPU group DM. If it fails at the DM step,
                    ' the SPU group node has already been added and stays without a child.
                    Try
                        spuGrpId = GeneratedDataset.SPUGroupDMScenarioForm.Table.FindBySPUGroupDMScenarioID(spuGrpDmId).SPUGroupID

                        rootSpuDmSen = New TreeNode(GeneratedDataset.SPUGroupForm.Table.FindBySPUGroupID(spuGrpId).Description)
                        rootSpuDmSen.Tag = spuGrpId
                        rootRunDmScen.Nodes.Add(rootSpuDmSen)

                        ' The leaf shows the DM linked to this SPU group DM for distType, but its
                        ' Tag is the SPU group DM id, not the DM id.
                        dmId = dmPro.getDmIdBySpuGrpDmAndDistTypeId(spuGrpDmId, distType)
                        rootDmScen = New TreeNode(GeneratedDataset.DMForm.Table.FindByDMID(dmId).Name)
                        rootDmScen.Tag = spuGrpDmId
                        rootSpuDmSen.Nodes.Add(rootDmScen)
                    Catch ex As Exception
                    End Try
                Next
            Next
            TrvDm.EndUpdate()

            If expandAll Then TrvDm.ExpandAll()

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the tree viwe of Runtime Disturbance matrix treeview that include three levels. RunDM, SpuGrpDM, and DistType.
    ''' </summary>
    Private Sub buildTreeDMByAllDistType()
        Try

            ' Unlike the single-type builder, every run DM is listed here whether or not it has
            ' any SPU group DMs.
            allRunDmIds = AssumptionUtils.getTblKeyIds(GeneratedDataset.RunDMScenarioForm.Table)
            TrvDm.BeginUpdate()
            TrvDm.Nodes.Clear()

            Dim distTypeId As Int16 = 0
            Dim rootDistTypeId As TreeNode = Nothing
            Dim runDmId As Int16 = 0
            Dim rootRunDmScen As TreeNode = Nothing
            Dim spuGrpDmId As Int16 = 0

            Dim spuGrpId As Int16 = 0
            Dim rootSpuDmSen As TreeNode = Nothing

            Dim dmId As Int16 = 0
            Dim rootDmScen As TreeNode = Nothing

            Dim spuGrpDmIds As New ArrayList

            For Each runDmId In allRunDmIds
                rootRunDmScen = New TreeNode(GeneratedDataset.RunDMScenarioForm.Table.FindByRunDMScenarioID(runDmId).Name)
                rootRunDmScen.Tag = runDmId
                TrvDm.Nodes.Add(rootRunDmScen)

                ' Each disturbance type gets a node under every run DM, even when no SPU group DM
                ' exists for it, so empty type nodes are normal.
                For Each distTypeId In distTypeAll
                    rootDistTypeId = New TreeNode(GeneratedDataset.DisturbanceTypeForm.Table.FindByDistTypeID(distTypeId).DistTypeName)
                    rootDistTypeId.Tag = distTypeId
                    rootRunDmScen.Nodes.Add(rootDistTypeId)

                    ' The same spuGrpDmIds list is reused for each run DM and type pair.
                    dmPro.getSpuGrpDmsForOneRunDm(spuGrpDmIds, runDmId, distTypeId)
                    For Each spuGrpDmId In spuGrpDmIds
                        Try
                            spuGrpId = GeneratedDataset.SPUGroupDMScenarioForm.Table.FindBySPUGroupDMScenarioID(spuGrpDmId).SPUGroupID

                            rootSpuDmSen = New TreeNode(GeneratedDataset.SPUGroupForm.Table.FindBySPUGroupID(spuGrpId).Description)
                            rootSpuDmSen.Tag = spuGrpId
                            rootDistTypeId.Nodes.Add(rootSpuDmSen)

                            dmId = dmPro.getDmIdBySpuGrpDmAndDistTypeId(spuGrpDmId, distTypeId)
                            rootDmScen = New TreeNode(GeneratedDataset.DMForm.Table.FindByDMID(dmId).Name)
                            rootDmScen.Tag = spuGrpDmId
                            rootSpuDmSen.Nodes.Add(rootDmScen)
                        Catch ex As Exception

                        End Try
                    Next
                Next
            Next
            TrvDm.EndUpdate()

            ' A project without run DMs leaves the tree empty.
            If TrvDm.Nodes.Count > 0 Then TrvDm.SelectedNode = TrvDm.Nodes(0)

            If expandAll Then TrvDm.ExpandAll()

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Update Runtime Disturbance Matrix treeview.
    ''' </summary>
    Private Sub updateTrvDm(Optional ByVal newRecord As Boolean = True)

        ' showAll picks the four-level or three-level tree; either builder replaces allRunDmIds
        ' and all nodes.
        If showAll Then
            buildTreeDMByAllDistType()
        Else
            buildTreeDMBySelectedDistType()
        End If
        Try
            If newRecord Then
                ' A new run DM is expected to be the last top-level node. On an empty tree the
                ' index is -1, which throws and is logged.
                TrvDm.SelectedNode = TrvDm.Nodes(TrvDm.Nodes.Count - 1)
            ElseIf doingEdit = True Then
                ' When editing, the node whose run DM id equals lastEditRdmId is reselected, so
                ' the user stays on the record just saved.
                AssumptionUtils.treeSelectLastTopLevelNode(TrvDm, allRunDmIds, lastEditRdmId, False)
            End If

            If expandAll Then TrvDm.ExpandAll()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Sub


    ''' <summary>
    ''' Process Runtime Disturbance Matrix TreeView with all disturbance types. three level.
    ''' </summary>
    Private Sub processTrvSelectionWithAllDistType()
        ' TreeNode.Level is zero-based, so +1 gives depth 1 to 4. For example, a DM leaf under run
        ' DM → type → SPU group has Level 3 and falls into Case 4. SelectedNode must not be
        ' Nothing here.
        Select Case TrvDm.SelectedNode.Level + 1
            Case 1
                Try
                    selRunDmId = CShort(TrvDm.SelectedNode.Tag)
                    txtDmName.Text = GeneratedDataset.RunDMScenarioForm.Table.FindByRunDMScenarioID(selRunDmId).Name
                    txtDmDesc.Text = GeneratedDataset.RunDMScenarioForm.Table.FindByRunDMScenarioID(selRunDmId).Description
                    updateAppAndAvaSpuGrpDms()
                    tbCtrl.SelectedIndex = 0
                Catch ex As Exception
                    Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
                End Try
            Case 2
            ' Disturbance type and SPU group nodes need no action.
            Case 3
            Case 4
                ' The leaf tag is an SPU group DM id. Setting SelectedValue picks that row in
                ' lstSpuGrpDm before switching to the SPU group tab.
                selSpuGrpDmId = CShort(TrvDm.SelectedNode.Tag)
                lstSpuGrpDm.SelectedValue = selSpuGrpDmId
                tbCtrl.SelectedIndex = 1

        End Select
    End Sub

    ''' <summary>
    ''' Process Runtime Disturbance Matrix TreeView with one disturbance type. two level.
    ''' </summary>
    Private Sub processTrvSelectionWithOneDistType()
        ' In this tree, depth 3 is the DM leaf, because there is no disturbance type level.
        Select Case TrvDm.SelectedNode.Level + 1
            Case 1
                Try
                    selRunDmId = CShort(TrvDm.SelectedNode.Tag)
                    txtDmName.Text = GeneratedDataset.RunDMScenarioForm.Table.FindByRunDMScenarioID(selRunDmId).Name
                    txtDmDesc.Text = GeneratedDataset.RunDMScenarioForm.Table.FindByRunDMScenarioID(selRunDmId).Description
                    updateAppAndAvaSpuGrpDms()
                    tbCtrl.SelectedIndex = 0
                Catch ex As Exception
                    Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
                End Try
            Case 2
            Case 3
                ' The leaf tag is an SPU group DM id, handled the same way as Case 4 in the
                ' all-types tree.
                selSpuGrpDmId = CShort(TrvDm.SelectedNode.Tag)
                lstSpuGrpDm.SelectedValue = selSpuGrpDmId
                tbCtrl.SelectedIndex = 1
        End Select
    End Sub

    ''' <summary>
    ''' Configures right side of DM composer.
    ''' </summary>
    Private Sub updateAppAndAvaSpuGrpDms()

        Try
            'A Run DM may not be applied to any SPU Group DM, so selSpuGrpId cannot be used here.
            If Not cbDmSpuGrp.Enabled Then selSpuGrpId = -1
            Dim spuGrpDmIds As New ArrayList
            ' The applied ids depend on selRunDmId, selSpuGrpId and distType. While cbDmSpuGrp is
            ' disabled, which disableEditSpuDm sets up, -1 is passed for the SPU group.
            dmPro.getAppiedSpuGrpDmIdsForOneDmBySpuGrpIdAndDist(spuGrpDmIds, selRunDmId, selSpuGrpId, distType)
            ' The id list becomes a RowFilter on SPUGroupDMScenarioID for the applied list.
            dvAppSpuDm.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SPUGroupDMScenarioID", spuGrpDmIds)

            'Get all SpuGrpdm Ids in dataset
            Dim allSpuGrpDMs As ArrayList = AssumptionUtils.getTblKeyIds(GeneratedDataset.SPUGroupDMScenarioForm.Table)

            'Show those SpuGrpDmIds not in the applied list
            Dim avaSpuGrpDMs As ArrayList = AssumptionUtils.getDifferentLeftKeyIds(allSpuGrpDMs, spuGrpDmIds)
            ' Available is all ids minus applied, so every SPU group DM appears in exactly one
            ' list. For example, table ids {1,2,3,4} with applied {2,4} leave {1,3} available.
            dvAvaSpuDm.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SPUGroupDMScenarioID", avaSpuGrpDMs)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Updates a record in  _RunDMScenario table with name, description, AvailableInCBM and ComputedByCBM.
    ''' </summary>
    Private Sub updateRunDmRecord(ByVal newRecord As Boolean)
        'Add run time DM description.

        Me.Cursor = Cursors.WaitCursor

        Dim nameStr As String
        Dim desStr As String

        Try
            nameStr = txtDmName.Text.Trim
            ' The copy prefix is added before the length checks, so it counts toward the 150
            ' limit. A copy of an empty name becomes the prefix alone rather than the default
            ' name.
            If doingCopy Then
                nameStr = StringUtilities.GetStringResource("CopyOf") & " " & nameStr
            End If
            If Len(nameStr) = 0 Then
                nameStr = "New run DM assumption"
            ElseIf Len(nameStr) > 150 Then
                ' A name longer than 150 is cut to 149 characters; a 200-character name keeps its
                ' first 149.
                nameStr = nameStr.Substring(0, 149)
            End If

            desStr = txtDmDesc.Text.Trim
            If Len(desStr) = 0 Then
                desStr = StringUtilities.GetStringResource("ACCreatedOnDefaultDescription") & " " & Now.ToShortDateString
            ElseIf Len(desStr) > 255 Then
                ' Descriptions over 255 are cut to 254 characters the same way.
                desStr = desStr.Substring(0, 254)
            End If

            Dim runDmId As Int16 = 0
            Dim addedSuccess As Boolean = False
            If newRecord Then
                ' runDmId starts at 0 and is passed into AddRow; the value it holds afterwards is
                ' what gets registered with Options below.
                addedSuccess = GeneratedDataset.RunDMScenarioForm.AddRow(runDmId, nameStr, desStr, True, True)  ' hardcoded true as values for columns availableincbm and computedbycbm
            Else
                runDmId = selRunDmId
                ' An update reuses the selected run DM's id; the last two arguments are always
                ' True.
                addedSuccess = GeneratedDataset.RunDMScenarioForm.UpdateRow(runDmId, nameStr, desStr, True, True)
            End If

            'Displaying message for adding, updating a record being successfully or not.
            AssumptionUtils.displayAddUpdateMessage(True, addedSuccess, newRecord, "run disturbance matrix", "Run Disturbance Matrix")

            ' The tree is refreshed and the assumption registered only when the row write reported
            ' success.
            If addedSuccess Then
                'address update issue #3376
                updateTrvDm(newRecord)

                'register Assumption
                Dim opts As Options = Options.getInstance("", True)  'kludge to initialize the assumption list
                ' The run DM is registered under the DIST_MATRIX key with its id and name; save
                ' writes the options out.
                opts.addAsummptionValue(XmlUtil.DIST_MATRIX, runDmId, nameStr)
                opts.save()
            End If

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

        ' The cursor is reset outside the Try, so it is restored even after a logged exception.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Update SPU Group DM name, description, DM Id, SPU GrouId, and SPU GroupDM Id in SPUGroupDMScernario.
    ''' update DistTypeId, SPUGroupDMScenarioId, DMId, and DMUsageType in DMAssocation table based on existed SPU GroupDMID, DMId, DistID.
    ''' </summary>
    Private Sub updateSPUGrpDmRecord(ByVal newRecord As Boolean)
        Me.Cursor = Cursors.WaitCursor

        Dim spuGroupDmDesc As String
        Dim spuGroupDmName As String
        Dim distTypeId As Int16
        Dim AssocName As String
        Dim success As Boolean
        Dim spuGroupId As Int16 = 0
        Dim spuGroupDMId As Integer = 0

        distTypeId = 0

        Try
            spuGroupDmName = txtSpuGrpDmName.Text.Trim
            ' Unlike the run DM method, the default name comes before the copy prefix, so copying
            ' an empty name gives the prefix plus "New SPU group DM assumption".
            If Len(spuGroupDmName) = 0 Then
                spuGroupDmName = "New SPU group DM assumption"

            End If
            If doingCopy Then
                spuGroupDmName = StringUtilities.GetStringResource("CopyOf") & " " & spuGroupDmName
            End If

            If Len(spuGroupDmName) > 150 Then
                spuGroupDmName = spuGroupDmName.Substring(0, 149)
            End If


            spuGroupDmDesc = txtSpuGrpDmDesc.Text.Trim
            If Len(spuGroupDmDesc) = 0 Then
                spuGroupDmDesc = StringUtilities.GetStringResource("ACCreatedOnDefaultDescription") & " " & Now.ToShortDateString
            End If

            Try
                ' CShort of Nothing gives 0. The fallback to 1 applies only when SelectedValue
                ' cannot be converted.
                spuGroupId = CShort(cbSpuGrp.SelectedValue)
            Catch ex As Exception
                spuGroupId = 1
            End Try
            Try
                distTypeId = CShort(cbSpuGrpDist.SelectedValue)
            Catch ex As Exception
                distTypeId = 1
            End Try

            success = False

            ' The association name combines the SPU group DM name with the disturbance type name
            ' looked up by distTypeId.
            AssocName = "DM Associaion of " & spuGroupDmName & " and " & _
                        GeneratedDataset.DisturbanceTypeForm.Table.FindByDistTypeID(distTypeId).DistTypeName

            If newRecord Then
                success = GeneratedDataset.SPUGroupDMScenarioForm.AddRow(spuGroupDMId, spuGroupDmName, spuGroupDmDesc, distTypeId, spuGroupId, True, True)

                If success Then
                    ' The association row is added only after the scenario row succeeds. It links
                    ' the DM chosen in cbDistMatrix, the disturbance type and the new SPU group DM
                    ' id.
                    GeneratedDataset.DMAssociationForm.AddRow(CShort(cbDistMatrix.SelectedValue), distTypeId, spuGroupDMId, CShort(1), AssocName, AssocName, True, True)
                End If
            Else
                spuGroupDMId = selSpuGrpDmId
                success = GeneratedDataset.SPUGroupDMScenarioForm.UpdateRow(spuGroupDMId, spuGroupDmName, spuGroupDmDesc, distTypeId, spuGroupId, True, True)
            End If

            AssumptionUtils.displayAddUpdateMessage(True, success, newRecord, "SPU group disturbance matrix", "SPU Group Disturbance Matrix")

            If success Then
                ' The saved record is selected in the list, and the applied/available lists are
                ' refiltered before associations change.
                lstSpuGrpDm.SelectedValue = spuGroupDMId
                updateAppAndAvaSpuGrpDms()

                If newRecord = False Then
                    ' On update, the existing associations for this SPU group DM are deleted, then
                    ' one is rebuilt from the current combo selections. This happens only after
                    ' the scenario row update succeeded.
                    GeneratedDataset.DMAssociationForm.DeleteAssociationOnSPUGroupDMId(spuGroupDMId)
                    GeneratedDataset.DMAssociationForm.AddRow(CShort(cbDistMatrix.SelectedValue), distTypeId, spuGroupDMId, CShort(1), AssocName, AssocName, True, True)

                End If

            End If

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Configure UI to get it ready for editing.
    ''' </summary>
    Private Sub enableEditRunDm()
        Try
            txtDmName.ReadOnly = False
            txtDmDesc.ReadOnly = False


            ' With add, edit, copy and delete disabled, only Save or Cancel can leave edit mode;
            ' the lists are also locked.
            btnAddDm.Enabled = False
            btnEditDm.Enabled = False
            btnCopyDm.Enabled = False
            btnDelDm.Enabled = False
            btnSaveDm.Enabled = True
            lstAppDm.Enabled = False
            lstAvaDm.Enabled = False
            lstAvaDm.BackColor = Color.LightGray
            lstAppDm.BackColor = Color.LightGray

            txtDmName.Focus()

            btnCancel.Text = StringUtilities.GetStringResource("Cancel")
            ' For a new run DM the fields start empty, so updateRunDmRecord substitutes its
            ' defaults if left blank.
            If addNewRunDm Then
                txtDmName.Text = Nothing
                txtDmDesc.Text = Nothing
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Configures the UI and takes it out of Edit mode.
    ''' </summary>
    Private Sub disableEditRunDm()
        Try
            txtDmName.ReadOnly = True
            txtDmDesc.ReadOnly = True

            btnAddDm.Enabled = True
            btnEditDm.Enabled = True
            btnCopyDm.Enabled = True
            btnDelDm.Enabled = True
            btnSaveDm.Enabled = False
            lstAppDm.Enabled = True
            lstAvaDm.Enabled = True
            lstAvaDm.BackColor = Color.White
            lstAppDm.BackColor = Color.White
            btnCancel.Text = StringUtilities.GetStringResource("Close")

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Prepares the UI for editing Spu group DM.
    ''' </summary>
    Private Sub enableEditSpuDm()
        Try
            txtSpuGrpDmName.ReadOnly = False
            txtSpuGrpDmDesc.ReadOnly = False

            ' Enabling cbDmSpuGrp also changes updateAppAndAvaSpuGrpDms, which uses selSpuGrpId
            ' only while this combo is enabled.
            cbDmSpuGrp.Enabled = True
            cbSpuGrp.Enabled = True
            cbSpuGrpDist.Enabled = True
            cbDistMatrix.Enabled = True

            btnAddGrpDm.Enabled = False
            btnCopyGrpDm.Enabled = False
            btnEditGrpDm.Enabled = False
            btnDelGrpDm.Enabled = False
            btnSaveGrpDm.Enabled = True
            btnLaunchDm.Enabled = False

            txtSpuGrpDmName.Focus()

            btnCancelSpuGrpDm.Text = StringUtilities.GetStringResource("Cancel")
            If addNewSpuGrpDm Then
                txtSpuGrpDmName.Text = Nothing
                txtSpuGrpDmDesc.Text = Nothing
                ' Each combo is cleared twice, because a single SelectedIndex = -1 on a data-bound
                ' ComboBox can leave an item selected.
                cbSpuGrp.SelectedIndex = -1
                cbSpuGrp.SelectedIndex = -1
                cbSpuGrpDist.SelectedIndex = -1
                cbSpuGrpDist.SelectedIndex = -1
                cbDistMatrix.SelectedIndex = -1
                cbDistMatrix.SelectedIndex = -1

            End If

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Configures UI for exiting edit mode.
    ''' </summary>
    Private Sub disableEditSpuDm()
        Try
            txtSpuGrpDmName.ReadOnly = True
            txtSpuGrpDmDesc.ReadOnly = True

            ' Disabling cbDmSpuGrp makes updateAppAndAvaSpuGrpDms fall back to -1 for the SPU
            ' group filter.
            cbDmSpuGrp.Enabled = False
            cbSpuGrp.Enabled = False
            cbSpuGrpDist.Enabled = False
            cbDistMatrix.Enabled = False

            btnAddGrpDm.Enabled = True
            btnAddGrpDm.Enabled = True
            btnDelGrpDm.Enabled = True
            btnCopyGrpDm.Enabled = True
            btnEditGrpDm.Enabled = True
            btnSaveGrpDm.Enabled = False
            btnLaunchDm.Enabled = True

            ' The button caption returns to Close, matching disableEditRunDm for the run DM side.
            btnCancelSpuGrpDm.Text = StringUtilities.GetStringResource("Close")

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub

End Class
