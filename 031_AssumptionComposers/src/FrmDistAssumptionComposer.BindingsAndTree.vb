' Drives a single shared user control for editing run disturbance assumptions. It binds combo
' boxes and lists to shared lookup tables, and builds a tree with four levels: run disturbance
' scenario, disturbance category, disturbance group scenario and transition scenario. Picking a
' tree node routes to a bind method for that level, which stores the picked id in a form field
' (lastRdsId, lastDgsId, lastTrId) that filtering and saving read later. The available and applied
' group scenario lists read one table through two separate DataViews, and their RowFilter strings
' are rewritten whenever the type, SPU group or category choice changes. Most methods catch and
' log their exceptions, so a failure leaves the screen partly updated instead of stopping the
' program.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Threading
Imports System.Collections
Imports Microsoft.Win32
Imports System.Xml.XPath
Imports System.Xml.Xsl
Imports System.Data.SqlClient

Imports GeneratedDataset
Imports GeneratedDataset.Utilities
Imports DbXmlUtilities.DBName
Imports DbXmlUtilities.XmlUtil
Imports System.Windows.Forms.BindingContext
Imports Logger.EnumModule
#End Region

Partial Public Class FrmDistAssumptionComposer
    Inherits System.Windows.Forms.UserControl

#Region "Events Raised When Updated an Assumption"
#End Region

#Region "New and Bindings"
    ''' <summary>
    ''' The constructor is private, so the only way to get a control is getInstance. The UI culture
    ''' is set before InitializeComponent so that resources loaded by the designer code use the
    ''' application culture.
    ''' </summary>
    Private Sub New()
        MyBase.New()
        Threading.Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci
        InitializeComponent()
        distPro = New DisturbanceProcessor()

        BindingControls()
        ' okToHandleIndexChanges is turned on only after BindingControls has run. Any selection
        ' changes raised while data sources are being assigned therefore happen while it is still
        ' off.
        okToHandleIndexChanges = True

        Me.setToolTips()
        ' Starting in the all-categories mode means invokeToUpdateTree later uses the All value
        ' rather than the combo text.
        rdoAll.Checked = True
    End Sub

    ''' <summary>
    ''' Lazy creation: the first call builds the control and later calls return the same object. The
    ''' Nothing check has no lock, so two threads calling at once could each build a control.
    ''' </summary>
    Public Shared Function getInstance() As FrmDistAssumptionComposer
        If _theInstance Is Nothing Then
            _theInstance = New FrmDistAssumptionComposer()
        End If

        Return _theInstance
    End Function

    Private Sub bindDistType(ByRef cbDistType As ComboBox)
        Try
            ' Each combo gets its own BindingContext because three combos share one table. Without
            ' it they would share one currency position, and picking a value in one combo would
            ' move the other two.
            cbDistType.BindingContext = New BindingContext()
            cbDistType.DataSource = DisturbanceTypeForm.Table
            cbDistType.DisplayMember = "DistTypeName"
            cbDistType.ValueMember = "DistTypeID"
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as bindDistType, for the SPU group table. Each combo keeps its own position.
    ''' </summary>
    Private Sub bindSpuGrp(ByRef cbSpuGrp As ComboBox)
        Try
            cbSpuGrp.BindingContext = New BindingContext()
            cbSpuGrp.DataSource = SPUGroupForm.Table
            cbSpuGrp.DisplayMember = "Description"
            cbSpuGrp.ValueMember = "SPUGroupID"
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for the disturbance group scenario table. Name is shown and
    ''' DisturbanceGroupScenarioID is the value.
    ''' </summary>
    Private Sub bindDgs(ByRef cb As ComboBox)
        Try
            cb.BindingContext = New BindingContext()
            cb.DataSource = DisturbanceGroupScenarioForm.Table
            cb.DisplayMember = "Name"
            cb.ValueMember = "DisturbanceGroupScenarioID"
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' lstDgs and lstTr bind to the tables' DefaultView. cbTrDgs, lstAvaDgs and lstAppDgs each get
    ''' a private DataView, so setting a RowFilter on one of them does not change what the other
    ''' lists show.
    ''' </summary>
    Private Sub BindingControls()
        Try
            bindDistType(cbDtRds)
            bindDistType(cbDtDgs)
            bindDistType(cbDtTr)
    
            bindSpuGrp(cbSpuGrpRds)
            bindSpuGrp(cbSpuGrpDgs)
            bindSpuGrp(cbSpuGrpTr)
    
            lstDgs.DataSource = DisturbanceGroupScenarioForm.Table.DefaultView
            lstDgs.DisplayMember = "Name"
            lstDgs.ValueMember = "DisturbanceGroupScenarioID"

            'lstTr
            lstTr.DataSource = SPUGroupTRScenarioForm.Table.DefaultView
            lstTr.DisplayMember = "Name"
            lstTr.ValueMember = "SPUGroupTRScenarioID"

            dvTransition = New DataView(SPUGroupTRScenarioForm.Table)
            cbTrDgs.DataSource = dvTransition
            cbTrDgs.DisplayMember = "Name"
            cbTrDgs.ValueMember = "SPUGroupTRScenarioID"

            ' Items are added in a fixed order: MANAGEMENT, NATURAL_DISTURBANCE, LAND_USE_CHANGE,
            ' OTHER. populateTreeviewWithAllDistCategoryIncluded and bindDgsNode use the same
            ' order as child indexes 0 to 3.
            cbDtTree.Items.Add(MANAGEMENT)
            cbDtTree.Items.Add(NATURAL_DISTURBANCE)
            cbDtTree.Items.Add(LAND_USE_CHANGE)
            cbDtTree.Items.Add(OTHER)

            ' forestTypeDv is kept in a field so its row filter can be changed without rebinding
            ' cbForestType.
            forestTypeDv = New DataView(ClassifierSetsForm.Table)
            cbForestType.DataSource = forestTypeDv
            cbForestType.DisplayMember = "Name"
            cbForestType.ValueMember = "ClassifierSetID"

            'ADGS
            dvAvailableDGS = New DataView(DisturbanceGroupScenarioForm.Table)
            lstAvaDgs.DataSource = dvAvailableDGS
            lstAvaDgs.ValueMember = "DisturbanceGroupScenarioID"
            lstAvaDgs.DisplayMember = "Name"
            'APDGS
            dvAppliedDGS = New DataView(DisturbanceGroupScenarioForm.Table)
            lstAppDgs.DataSource = dvAppliedDGS
            lstAppDgs.ValueMember = "DisturbanceGroupScenarioID"
            lstAppDgs.DisplayMember = "Name"
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Rebinds the same controls after the tables change. New DataViews start with an empty
    ''' RowFilter, so the available and applied lists show every row until
    ''' handleCbDtSpuGrpRds_SelectedIndexChanged sets their filters again.
    ''' </summary>
    Private Sub UpdateBindings()
        Try 'update bindings
            lstDgs.DataSource = DisturbanceGroupScenarioForm.Table.DefaultView
            lstDgs.DisplayMember = "Name"
            lstDgs.ValueMember = "DisturbanceGroupScenarioID"

            'update lstTr
            lstTr.DataSource = SPUGroupTRScenarioForm.Table.DefaultView
            lstTr.DisplayMember = "Name"
            lstTr.ValueMember = "SPUGroupTRScenarioID"

            dvTransition = New DataView(SPUGroupTRScenarioForm.Table)
            cbTrDgs.DataSource = dvTransition
            cbTrDgs.DisplayMember = "Name"
            cbTrDgs.ValueMember = "SPUGroupTRScenarioID"

            dvAvailableDGS = New dataview(DisturbanceGroupScenarioForm.Table)
            lstAvaDgs.DataSource = dvAvailableDGS
            lstAvaDgs.ValueMember = "DisturbanceGroupScenarioID"
            lstAvaDgs.DisplayMember = "Name"

            dvAppliedDGS = New dataview(DisturbanceGroupScenarioForm.Table)
            lstAppDgs.DataSource = dvAppliedDGS
            lstAppDgs.ValueMember = "DisturbanceGroupScenarioID"
            lstAppDgs.DisplayMember = "Name"
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the radio choice to distShowCategory, then rebuilds the tree. The trimmed combo text
    ''' must exactly match one of the four category strings, because both tree building and
    ''' filtering compare against it.
    ''' </summary>
    Private Sub invokeToUpdateTree()
        Try
            If rdoAll.Checked Then
                distShowCategory = All
            Else
                distShowCategory = cbDtTree.Text.Trim()
            End If

            constructTreeview()

            ' A project without run disturbance assumptions leaves the tree empty.
            If tvDisturbance.Nodes.Count > 0 Then defaultHandleTreeNodeSelection(False)

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try

    End Sub

    ''' <summary>
    ''' rdsIDArray is kept in a field because displayRdsInfo and updateTreeviewDisplay pass it on to
    ''' find top-level nodes again. Its order is the order of the top-level nodes.
    ''' </summary>
    Private Sub constructTreeview()
        Try

            '-----------------------------------------------------------
            ' Disturbance tree node includes:
            '
            '       Run Disturbance Scenario (Rds) level
            '
            '            Disturbance category level
            '               DGS level
            '                  Transition scenario level
            '-----------------------------------------------------------

            rdsIDArray = AssumptionUtils.getTblKeyIds(RunDisturbanceScenarioForm.Table)
            If distShowCategory = All Then
                populateTreeviewWithAllDistCategoryIncluded(tvDisturbance, rdsIDArray)
            Else
                populateTreeviewWithOneDistCategoryOnly(tvDisturbance, rdsIDArray, distShowCategory)
            End If

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Each run scenario gets one top-level node tagged with its Int16 id, plus four category
    ''' children added in the same fixed order as cbDtTree. The distIndex passed to
    ''' fillDgsNodesByRdsAndDtKind must match that order. For example, with rdsIndex 2 and OTHER,
    ''' the group nodes go under trv.Nodes(2).Nodes(3).
    ''' </summary>
    Private Sub populateTreeviewWithAllDistCategoryIncluded(ByRef trv As TreeView, ByVal rdsIds As ArrayList)
        Try
            '----------------------------------
            '   Add 4 Disturbance Categories
            '----------------------------------
            Dim rdsIndex As Integer
            Dim rdsId As Int16
            Dim rdsName As String
            Dim rdsNode As TreeNode
            Dim dgsIds As ArrayList
            Dim dtNode As TreeNode
            rdsIndex = 0
            rdsId = 0
            rdsName = Nothing
            rdsNode = Nothing
            dtNode = Nothing

            ' BeginUpdate and EndUpdate hold back repainting while the whole tree is cleared and
            ' rebuilt.
            trv.BeginUpdate()
            trv.Nodes.Clear()
            ' An empty id list skips the loop and leaves the tree empty. invokeToUpdateTree checks
            ' for exactly this case before picking a default node.
            For rdsIndex = 0 To rdsIds.Count - 1
                rdsId = CType(rdsIds(rdsIndex), Short)
                rdsName = RunDisturbanceScenarioForm.Table.FindByRunDisturbanceScenarioID(rdsId).Name
                rdsNode = New TreeNode(rdsName)
                rdsNode.Tag = rdsId
                trv.Nodes.Add(rdsNode)

                dtNode = New TreeNode(MANAGEMENT)
                rdsNode.Nodes.Add(dtNode)
                dgsIds = distPro.getDgsIdsForOneRdsIdByDtKind(rdsId, MANAGEMENT)
                Me.fillDgsNodesByRdsAndDtKind(trv, rdsIndex, 0, dgsIds)

                dtNode = New TreeNode(NATURAL_DISTURBANCE)
                rdsNode.Nodes.Add(dtNode)
                dgsIds = distPro.getDgsIdsForOneRdsIdByDtKind(rdsId, NATURAL_DISTURBANCE)
                Me.fillDgsNodesByRdsAndDtKind(trv, rdsIndex, 1, dgsIds)

                dtNode = New TreeNode(LAND_USE_CHANGE)
                rdsNode.Nodes.Add(dtNode)
                dgsIds = distPro.getDgsIdsForOneRdsIdByDtKind(rdsId, LAND_USE_CHANGE)
                Me.fillDgsNodesByRdsAndDtKind(trv, rdsIndex, 2, dgsIds)

                dtNode = New TreeNode(OTHER)
                rdsNode.Nodes.Add(dtNode)
                dgsIds = distPro.getDgsIdsForOneRdsIdByDtKind(rdsId, OTHER)
                Me.fillDgsNodesByRdsAndDtKind(trv, rdsIndex, 3, dgsIds)

            Next

            trv.EndUpdate()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Finds its parent by index rather than by reference. This only works because the tree was
    ''' just cleared and top-level nodes were added in rdsIds order, so rdsNodeIndex equals the node
    ''' position. Each group scenario gets exactly one child: the transition scenario named by its
    ''' row's SPUGroupTRScenarioID.
    ''' </summary>
    Private Sub fillDgsNodesByRdsAndDtKind(ByRef trv As TreeView, ByVal rdsNodeIndex As Integer, ByVal distIndex As Integer, ByVal dgsIds As ArrayList)
        Try
            Dim dgsId As Int16 = 0
            Dim dgsName As String = Nothing
            Dim dgsNode As TreeNode
            Dim trId As Integer = 0
            Dim trName As String = Nothing
            Dim trNode As TreeNode
            Dim i As Integer = 0
            For i = 0 To dgsIds.Count - 1
                dgsId = CType(dgsIds(i), Short)
                dgsName = DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(dgsId).Name
                dgsNode = New TreeNode(dgsName)
                dgsNode.Tag = dgsId
                trv.Nodes(rdsNodeIndex).Nodes(distIndex).Nodes.Add(dgsNode)

                trId = DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(dgsId).SPUGroupTRScenarioID
                trName = SPUGroupTRScenarioForm.Table.FindBySPUGroupTRScenarioID(trId).Name
                trNode = New TreeNode(trName)
                ' The tag holds an Integer, not Int16. bindTrNode narrows it with CType when the
                ' node is picked.
                trNode.Tag = trId
                trv.Nodes(rdsNodeIndex).Nodes(distIndex).Nodes(i).Nodes.Add(trNode)
            Next

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Only one category child is added under each run scenario, always at index 0. That is why
    ''' distIndex 0 is passed, and why bindDgsNode uses distShowCategory instead of the parent index
    ''' in this mode.
    ''' </summary>
    Private Sub populateTreeviewWithOneDistCategoryOnly(ByRef trv As TreeView, ByVal rdsIds As ArrayList, ByVal distShowCategory As String)
        Try
            '----------------------------------
            '   Add only One Disturbance Categories
            '----------------------------------
            Dim rdsIndex As Integer
            Dim rdsId As Int16
            Dim rdsName As String
            Dim rdsNode As TreeNode
            Dim dgsIds As ArrayList

            rdsIndex = 0
            rdsId = 0
            rdsName = Nothing

            trv.BeginUpdate()
            trv.Nodes.Clear()
            For rdsIndex = 0 To rdsIds.Count - 1
                rdsId = CType(rdsIds(rdsIndex), Short)
                rdsName = RunDisturbanceScenarioForm.Table.FindByRunDisturbanceScenarioID(rdsId).Name
                rdsNode = New TreeNode(rdsName)
                rdsNode.Tag = rdsId
                trv.Nodes.Add(rdsNode)

                trv.Nodes(rdsIndex).Nodes.Add(New TreeNode(distShowCategory))
                dgsIds = distPro.getDgsIdsForOneRdsIdByDtKind(rdsId, distShowCategory)
                ' A failure while filling one run scenario is ignored here, so the loop goes on
                ' and the remaining scenarios are still added.
                Try
                    fillDgsNodesByRdsAndDtKind(trv, rdsIndex, 0, dgsIds)
                Catch ex As Exception
                End Try

            Next

            trv.EndUpdate()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Order matters: displayRdsInfo stores lastRdsId first, and bindSpuGrpInRds and the list
    ''' filtering that follow both read it.
    ''' </summary>
    Private Sub bindRdsNode(ByVal selectedNode As TreeNode)
        Try
            '-----------------------------------------------------------
            ' "handleTreeNodeSelection" for Rds
            '-----------------------------------------------------------
            displayRdsInfo(selectedNode)

            bindDtInRds(distShowCategory)
            bindSpuGrpInRds()


            handleCbDtSpuGrpRds_SelectedIndexChanged()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    Private Sub displayRdsInfo(ByVal selectedNode As TreeNode)
        Try
            Dim oRdsRow As GeneratedDataset.RunDisturbanceScenarioData.tblRunDisturbanceScenarioRow

            ' The tag is the boxed Int16 stored when the top-level node was built.
            lastRdsId = CType(selectedNode.Tag, Int16)
            AssumptionUtils.treeSelectLastTopLevelNode(Me.tvDisturbance, Me.rdsIDArray, lastRdsId, False)

            oRdsRow = RunDisturbanceScenarioForm.Table.FindByRunDisturbanceScenarioID(lastRdsId)

            txtRdsName.Text = oRdsRow.Name
            txtRdsDesc.Text = oRdsRow.Description

            ' The list returned by getRdsSpuIdsByRdsAndDt for this scenario and category becomes
            ' the label text through fillSpuIds.
            Dim DgsIds As ArrayList = DistPro.getRdsSpuIdsByRdsAndDt(lastRdsId, distShowCategory)
            fillSpuIds(DgsIds)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' An empty list clears the label text and returns early. Example: ids {3, 7}
    ''' build "3,  7,  ", and removing the last 3 characters gives "3,  7".
    ''' </summary>
    Private Sub fillSpuIds(ByVal spuIds As ArrayList)
        Try
            If spuIds.Count = 0 Then
                lblSpuIds.Text = String.Empty
                Exit Sub
            End If

            Dim index As Integer
            Dim s As String = Nothing
            ' Each element is converted to Integer as the loop reads it, then appended with a
            ' comma and two spaces.
            For Each index In spuIds
                s &= index & ",  "
            Next

            s = s.Substring(0, s.Length - 3)
            lblSpuIds.Text = s
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' In All mode the first disturbance type in the combo is picked. Otherwise the first id that
    ''' mapDistTypeFromDeafult returns for the category is picked. An empty list throws at dtIds(0),
    ''' and the exception is logged with the selection unchanged.
    ''' </summary>
    Private Sub bindDtInRds(ByVal distShowCategory As String)
        Try
            If distShowCategory = All Then
                cbDtRds.SelectedIndex = 0
                Exit Sub
            End If

            Dim dtIds As ArrayList = distPro.mapDistTypeFromDeafult(distShowCategory)
            cbDtRds.SelectedValue = CType(dtIds(0), Int16)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Uses only the first group scenario id found for lastRdsId in the current category. It looks
    ''' up that scenario's row and shows its SPUGroupID in cbSpuGrpRds. A Nothing result leaves the
    ''' combo as it was.
    ''' </summary>
    Private Sub bindSpuGrpInRds()
        Try
            Dim dgsIds As ArrayList
            dgsIds = distPro.getDgsIdsForOneRdsIdByDt(lastRdsId, distShowCategory)
            If dgsIds Is Nothing Then Exit Sub
            Dim dgsRow As GeneratedDataset.DisturbanceGroupScenarioData.tblDisturbanceGroupScenarioRow
            Dim spuGrpId As Int16 = CType(dgsIds(0), Int16)
            dgsRow = DisturbanceGroupScenarioForm.Table.FindByDisturbanceGroupScenarioID(spuGrpId)
            cbSpuGrpRds.SelectedValue = dgsRow.SPUGroupID
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Returns while lastRdsId is 0, so no filtering happens until a run scenario id has been
    ''' stored. The two checkboxes pick one of four queries. Type and group: filter by both. Type
    ''' only: filter by type. Group only: filter by SPU group. Neither: the applied ids come from
    ''' the category, and the available ids are every key in the group scenario table.
    ''' </summary>
    Private Sub handleCbDtSpuGrpRds_SelectedIndexChanged()
        Try
            If Me.lastRdsId = 0 Then Exit Sub
            Dim avaIds As ArrayList
            Dim appIds As ArrayList
            Dim dtId As Int16 = 0
            Dim spuGrpId As Int16 = 0
            If dtChecked Then
                dtId = CType(cbDtRds.SelectedValue, Int16)
                If spuGrpChecked Then
                    spuGrpId = CType(cbSpuGrpRds.SelectedValue, Int16)
                    appIds = distPro.getAppDgsIdsByRdsDtAndSpuGrpIds(Me.lastRdsId, dtId, spuGrpId)
                    avaIds = distPro.getAvaDgsIdsBySpuGrpIds(dtId, spuGrpId)
                Else
                    appIds = distPro.getAppDgsIdsByRdsIdAndDtId(Me.lastRdsId, dtId)
                    avaIds = distPro.getAvaDgsIdsByDtId(dtId)
                End If
            Else
                If spuGrpChecked Then
                    spuGrpId = CType(cbSpuGrpRds.SelectedValue, Int16)
                    appIds = distPro.getAppDgsIdsByRdsAndSpuGrpId(Me.lastRdsId, spuGrpId)
                    avaIds = distPro.getAvaDgsIdsBySpuGrpId(spuGrpId)
                Else
                    appIds = distPro.getAppDgsIdsByRdsAndCategory(Me.lastRdsId, distShowCategory)
                    avaIds = AssumptionUtils.getTblKeyIds(DisturbanceGroupScenarioForm.Table)
                End If
            End If

            'Rds-Dgs
            Dim leftIds As ArrayList = AssumptionUtils.getDifferentLeftKeyIds(avaIds, appIds)
            dvAvailableDGS.RowFilter = SetDataviewRowFilterStr("DisturbanceGroupScenarioID", leftIds)
            dvAppliedDGS.RowFilter = SetDataviewRowFilterStr("DisturbanceGroupScenarioID", appIds)

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' In All mode the parent's index maps back to the order the categories were added. For
    ''' example, parent index 2 gives LAND_USE_CHANGE. An index outside 0 to 3 leaves distCategory
    ''' as Nothing.
    ''' </summary>
    Private Sub bindDgsNode(ByVal selectedNode As TreeNode)
        Try
            distCategory = Nothing
            If distShowCategory = All Then
                If selectedNode.Parent.Index = 0 Then
                    distCategory = MANAGEMENT
                ElseIf selectedNode.Parent.Index = 1 Then
                    distCategory = NATURAL_DISTURBANCE
                ElseIf selectedNode.Parent.Index = 2 Then
                    distCategory = LAND_USE_CHANGE
                ElseIf selectedNode.Parent.Index = 3 Then
                    distCategory = OTHER
                End If

            Else
                distCategory = distShowCategory
            End If

            lastDgsId = CType(selectedNode.Tag, Int16)
            ' Setting SelectedValue moves lstDgs to the row whose DisturbanceGroupScenarioID
            ' equals the node's tag.
            lstDgs.SelectedValue = lastDgsId
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

    Private Sub bindTrNode(ByVal selectedNode As TreeNode)
        Try
            ' The tag holds an Integer. CType to Int16 throws for a value above 32767, and that
            ' exception is logged.
            lastTrId = CType(selectedNode.Tag, Int16)
            lstTr.SelectedValue = lastTrId

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the tree, then puts the selection back. After an add, the last top-level node is
    ''' selected and expanded. After an edit, the node for lastEditRdsId is selected again. An empty
    ''' tree during an add makes Nodes(-1) throw, and that exception is logged.
    ''' </summary>
    Private Sub updateTreeviewDisplay()
        Try
            constructTreeview()

            If addNewInProgress Then 'expand the last node
                Dim numTopLevelNodes As Integer = tvDisturbance.Nodes.Count
                tvDisturbance.SelectedNode = tvDisturbance.Nodes(numTopLevelNodes - 1)
                tvDisturbance.Nodes(numTopLevelNodes - 1).ExpandAll()

            ElseIf doingEdit Then
                AssumptionUtils.treeSelectLastTopLevelNode(Me.tvDisturbance, Me.rdsIDArray, Me.lastEditRdsId, True)
            End If

            If expanAll = True Then
                tvDisturbance.ExpandAll()
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try
    End Sub

#Region "Save record"

    ''' <summary>
    ''' The cursor is reset after the Try block, and the block catches every exception, so the wait
    ''' cursor is cleared even when saving fails.
    ''' </summary>
    Private Sub handleBtnSaveRds_Click(ByVal newRecord As Boolean)
        Me.Cursor = Cursors.WaitCursor

        Try
            Dim RdsId As Int16 = 0, rdsName As String, rdsDesc As String
            Dim ret As Boolean

            rdsName = txtRdsName.Text
            ' The copy prefix is added before the length check, so a prefixed name that runs long
            ' is cut together with its prefix.
            If doingCopy Then
                rdsName = [Global].StringUtilities.GetStringResource("CopyOf") & " " & rdsName
            End If

            ' An empty name gets a default resource string. A name longer than 255 characters is
            ' cut to its first 254. For example, a 300-character name is saved as 254 characters.
            If Len(rdsName) = 0 Then
                rdsName = String.Format([Global].StringUtilities.GetStringResource("NewRunDisturbanceAssumption"))
            ElseIf Len(rdsName) > 255 Then
                rdsName = rdsName.Substring(0, 254)
            End If

            rdsDesc = txtRdsDesc.Text
            ' An empty description is replaced with a default resource string plus today's long
            ' date. A long description is cut to 254 characters, like the name.
            If rdsDesc Is Nothing Or rdsDesc = "" Then
                rdsDesc = [Global].StringUtilities.GetStringResource("ACCreatedOnDefaultDescription") & " " & Now.ToLongDateString
            ElseIf Len(rdsDesc) > 255 Then
                rdsDesc = rdsDesc.Substring(0, 254)
            End If
            Dim numString As String = txtMultiplier.Text
            Dim numInt16 As Integer = 1
            ret = False
            ' RdsId starts at 0 for a new record and is passed to AddRow. For an update it is set
            ' to lastRdsId, which names the row being changed.
            If newRecord Then
                ret = RunDisturbanceScenarioForm.AddRow(RdsId, rdsName, rdsDesc, True, True)
            Else
                RdsId = lastRdsId
                ret = RunDisturbanceScenarioForm.UpdateRow(RdsId, rdsName, rdsDesc, True, True)
            End If


            Call AssumptionUtils.displayAddUpdateMessage(True, ret, newRecord, "run disturbance", "Run Disturbance")
            ' Re-applies the available and applied filters right after the save, using the current
            ' checkbox and combo state.
            handleCbDtSpuGrpRds_SelectedIndexChanged()
            ' Only a successful add or update records the id and name in the options object and
            ' saves it.
            If ret = True Then
                Dim optObj As [Global].Options = [Global].Options.getInstance("", True)
                optObj.addAsummptionValue(DbXmlUtilities.XmlUtil.DISTURBANCE, RdsId, rdsName)
                optObj.save()
            End If


            ' The tree is rebuilt last, so a renamed or added scenario appears, and
            ' updateTreeviewDisplay puts the selection back according to addNewInProgress or
            ' doingEdit.
            updateTreeviewDisplay()

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, LogIcons.Information)
        End Try

        Me.Cursor = Cursors.Default
    End Sub
#End Region

End Class
