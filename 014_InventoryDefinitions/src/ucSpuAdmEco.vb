' A Windows Forms user control for managing SPU groups, SPUs, and the admin and eco boundaries
' they pair. A tree lists each group, its SPUs, and under each SPU its admin node followed by its
' eco node. Selecting a node switches the detail tab and fills that tab's lists. The Add, Edit,
' Delete, Save and Cancel buttons act on whichever tab is current, using the doingAdd and
' doingEdit flags. After data changes, the tree and a derived SPU display table are rebuilt from
' the dataset tables, and the control reselects what the user was working on.
Imports System.ComponentModel
Imports System.Threading
Imports System.Windows.Forms
Imports System.Data
Imports System.Drawing

Imports ProvinceTree
Imports StringUtilities.StringUtilities
Imports InventoryDefinitionDataset.InventoryDefinitionData
Imports InventoryDefinitionDataset
Imports GeneratedDatasetUtilities
Imports GeneratedDatasetUtilityClasses
Imports GeneratedDataset
Imports Logger
Imports Logger.Log


Partial Public Class ucSpuAdmEco
    Inherits System.Windows.Forms.UserControl


    ''' <summary>
    ''' Stays False until the constructor has finished binding and building the tree, so the
    ''' SelectedIndexChanged and tab handlers ignore the index changes that data binding raises
    ''' during setup.
    ''' </summary>
    Private okToHandleIndexChanges As Boolean

    ''' <summary>
    ''' Derived table with one row per SPU: its ID and an "admin - eco" display name. It is
    ''' recreated by BuildAndFieldSPUDeatilTable, so every view built on it must be rebuilt too.
    ''' </summary>
    Private dtSPUDetails As DataTable
    ''' <summary>
    ''' Sorted SPU group IDs in the same order as the top-level tree nodes, so a BinarySearch result
    ''' can be used directly as a node index.
    ''' </summary>
    Private AryLstSPUGrps As ArrayList
    ''' <summary>
    ''' Filtered view of the SPUs that belong to the selected group; the filter is set in
    ''' DisplaySPUGrp.
    ''' </summary>
    Private dvAppSPUs As DataView
    ''' <summary>
    ''' Filtered view of the SPUs not in the selected group; it is the complement of dvAppSPUs.
    ''' </summary>
    Private dvAvaSPUs As DataView
    ''' <summary>
    ''' Eco boundaries offered in cbEco, narrowed by cbAdmin_SelectedIndexChanged to those whose
    ''' default eco is paired with the chosen admin's default.
    ''' </summary>
    Private dvFilteredEcoBoundary As DataView
    Private dvFilteredAdmBoundary As DataView

    ''' <summary>
    ''' Mode flags shared by the group and SPU tabs. Save and UpdateTreeView read them, and
    ''' CancelSPUGroup and CancelSPU clear them.
    ''' </summary>
    Private doingAdd As Boolean
    Private doingEdit As Boolean
    ''' <summary>
    ''' Last group ID taken from a selected tree node. It keeps its value when no node is selected.
    ''' </summary>
    Private selSpuGrpId As Short
    Private selSPUID As Short
    ''' <summary>
    ''' Group to reselect after the tree is rebuilt following an edit or a membership change.
    ''' </summary>
    Private LastEditSPUGrpID As Short
    ''' <summary>
    ''' Set by the expand menu item, so UpdateTreeView re-expands the whole tree after each rebuild.
    ''' </summary>
    Private ExpandAll As Boolean

    ''' <summary>
    ''' Add/edit dialog for admin and eco boundaries. Its EventUpdateTree is handled by
    ''' UpdateAllView, so the lists and tree refresh while the dialog is open.
    ''' </summary>
    Private WithEvents frmAddUpdate As frmAddingAdminEco

    Sub New()
        MyBase.New()
        ' The UI culture is set before the designer code, binding and tree building run, so
        ' everything created afterwards uses it.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        InitializeBinding()
        ' The tree must exist before handlers are enabled, because BuildTree works from the same
        ' tables the bindings use.
        BuildTree()

        okToHandleIndexChanges = True
    End Sub

    ''' <summary>
    ''' Wires every list and combo box to its table and value/display fields. Separate
    ''' BindingContexts keep controls that share a source from sharing a current position.
    ''' </summary>
    Private Sub InitializeBinding()

        'Define each control datasource, what table and field to use as display field
        ' of the control and what table and field to use as value for the control.

        BuildAndFieldSPUDeatilTable()
        'Spu, Admin and Eco tab
        'Spu tab listbox
        lstAvaSPUs.BindingContext = New BindingContext
        ' Both group-membership lists start unfiltered on the same detail table. DisplaySPUGrp
        ' later gives them complementary filters.
        dvAvaSPUs = New DataView(dtSPUDetails)
        lstAvaSPUs.DataSource = dvAvaSPUs
        lstAvaSPUs.ValueMember = "SPUID"
        lstAvaSPUs.DisplayMember = "AdminEcoName"

        dvAppSPUs = New DataView(dtSPUDetails)
        lstAppSPUs.DataSource = dvAppSPUs
        lstAppSPUs.ValueMember = "SPUID"
        lstAppSPUs.DisplayMember = "AdminEcoName"



        'Spu tab listbox
        lstSPUs.BindingContext = New BindingContext
        ' The SPU tab list shows every SPU, through the table's default view.
        lstSPUs.DataSource = dtSPUDetails.DefaultView
        lstSPUs.ValueMember = "SPUID"
        lstSPUs.DisplayMember = "AdminEcoName"

        'Admin tab combobox
        lstDefinedAdims.DataSource = AdminBoundaryForm.Table
        lstDefinedAdims.ValueMember = "AdminBoundaryID"
        lstDefinedAdims.DisplayMember = "AdminBoundaryName"

        ' Default boundary lists are display-only mirrors. The defined-list handlers select the
        ' matching default entry.
        lstDefaultAdmins.DataSource = AdminBoundaryDefaultForm.Table.DefaultView
        lstDefaultAdmins.ValueMember = "AdminBoundaryID"
        lstDefaultAdmins.DisplayMember = "AdminBoundaryName"

        'Eco tab combobox
        lstDefinedEcos.DataSource = EcoBoundaryForm.Table.DefaultView
        lstDefinedEcos.ValueMember = "EcoBoundaryID"
        lstDefinedEcos.DisplayMember = "EcoBoundaryName"

        lstDefaultEcos.DataSource = EcoBoundaryDefaultForm.Table.DefaultView
        lstDefaultEcos.ValueMember = "EcoBoundaryID"
        lstDefaultEcos.DisplayMember = "EcoBoundaryName"




        'Control in spu tab
        'Admin combobox
        cbAdmin.BindingContext = New BindingContext
        ' The combos use their own views, so filtering cbEco's choices does not affect the Eco tab
        ' list that shows the same table.
        dvFilteredAdmBoundary = New DataView(AdminBoundaryForm.Table)
        cbAdmin.DataSource = dvFilteredAdmBoundary
        cbAdmin.ValueMember = "AdminBoundaryID"
        cbAdmin.DisplayMember = "AdminBoundaryName"

        'Eco combobox
        cbEco.BindingContext = New BindingContext
        dvFilteredEcoBoundary = New DataView(EcoBoundaryForm.Table)
        cbEco.DataSource = dvFilteredEcoBoundary
        cbEco.ValueMember = "EcoBoundaryID"
        cbEco.DisplayMember = "EcoBoundaryName"
    End Sub

    'Update listview whenever there is something update on the table which affect the listview
    'For example, if remove an object from spu, every listview will be affected.
    Private Sub UpdateListView()
        'Spu, Admin and Eco tab
        BuildAndFieldSPUDeatilTable()

        'Spu tab listbox
        lstSPUs.BindingContext = New BindingContext
        lstSPUs.DataSource = dtSPUDetails.DefaultView
        lstSPUs.ValueMember = "SPUID"
        lstSPUs.DisplayMember = "AdminEcoName"

        lstAvaSPUs.BindingContext = New BindingContext
        ' The new views keep the group filters that DisplaySPUGrp set on the old ones.
        dvAvaSPUs = New DataView(dtSPUDetails, dvAvaSPUs.RowFilter, "", DataViewRowState.CurrentRows)
        lstAvaSPUs.DataSource = dvAvaSPUs
        lstAvaSPUs.ValueMember = "SPUID"
        lstAvaSPUs.DisplayMember = "AdminEcoName"

        dvAppSPUs = New DataView(dtSPUDetails, dvAppSPUs.RowFilter, "", DataViewRowState.CurrentRows)
        lstAppSPUs.DataSource = dvAppSPUs
        lstAppSPUs.ValueMember = "SPUID"
        lstAppSPUs.DisplayMember = "AdminEcoName"


        'Admin tab combobox
        lstDefinedAdims.DataSource = AdminBoundaryForm.Table
        lstDefinedAdims.ValueMember = "AdminBoundaryID"
        lstDefinedAdims.DisplayMember = "AdminBoundaryName"

        'Eco tab combobox
        lstDefinedEcos.DataSource = EcoBoundaryForm.Table.DefaultView
        lstDefinedEcos.ValueMember = "EcoBoundaryID"
        lstDefinedEcos.DisplayMember = "EcoBoundaryName"

        'Control in spu tab
        'Admin combobox
        cbAdmin.BindingContext = New BindingContext
        dvFilteredAdmBoundary = New DataView(AdminBoundaryForm.Table)
        cbAdmin.DataSource = dvFilteredAdmBoundary
        cbAdmin.ValueMember = "AdminBoundaryID"
        cbAdmin.DisplayMember = "AdminBoundaryName"

        'Eco combobox
        cbEco.BindingContext = New BindingContext
        dvFilteredEcoBoundary = New DataView(EcoBoundaryForm.Table)
        cbEco.DataSource = dvFilteredEcoBoundary
        cbEco.ValueMember = "EcoBoundaryID"
        cbEco.DisplayMember = "EcoBoundaryName"

    End Sub
    ''' <summary>
    ''' Builds the SPU display table from the SPU table. Each name joins the admin and eco boundary
    ''' names; a missing boundary yields an empty part, so admin "North" with no eco row gives
    ''' "North - ".
    ''' </summary>
    Private Sub BuildAndFieldSPUDeatilTable()

        dtSPUDetails = New DataTable("SPUDetails")
        dtSPUDetails.Columns.Add("SPUID", System.Type.GetType("System.Int32"))
        dtSPUDetails.Columns.Add("AdminEcoName", System.Type.GetType("System.String"))

        Dim adminBoundaryName As String
        Dim adminBoundaryRow As AdminBoundaryData.tblAdminBoundaryRow
        Dim ecoBoundaryName As String
        Dim ecoBoundaryRow As EcoBoundaryData.tblEcoBoundaryRow

        Dim newRow As DataRow
        Dim row As DataRow
        For Each row In SPUForm.Table.Rows
            newRow = dtSPUDetails.NewRow
            newRow("SPUID") = row("SPUID")
            ' SPU rows store boundary IDs as Short keys, hence the cast before the FindBy lookups.
            adminBoundaryRow = AdminBoundaryForm.Table.FindByAdminBoundaryID(CType(row("AdminBoundaryID"), Short))
            If Not IsNothing(adminBoundaryRow) Then
                adminBoundaryName = adminBoundaryRow.AdminBoundaryName
            Else
                adminBoundaryName = ""
            End If

            ecoBoundaryRow = EcoBoundaryForm.Table.FindByEcoBoundaryID(CType(row("EcoBoundaryID"), Short))
            If Not IsNothing(ecoBoundaryRow) Then
                ecoBoundaryName = ecoBoundaryRow.EcoBoundaryName
            Else
                ecoBoundaryName = ""
            End If
            newRow("AdminEcoName") = adminBoundaryName + " - " + ecoBoundaryName
            dtSPUDetails.Rows.Add(newRow)
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the tree in three levels: groups in sorted ID order, the SPUs of each group, then
    ''' one admin and one eco node per SPU. Node Tags hold the IDs that the Display methods read
    ''' back.
    ''' </summary>
    Private Sub BuildTree()
        ' AryLstSPUGrps is refreshed here and must match the node order, because UpdateTreeView
        ' and the membership buttons index nodes by their position in it.
        AryLstSPUGrps = getTblKeyIds(SPUGroupForm.Table)

        trvSPUGrp.BeginUpdate()
        trvSPUGrp.Nodes.Clear()

        Dim i As Integer
        For i = 0 To AryLstSPUGrps.Count - 1

            'Add Spu Grp Node
            Dim spuGrpID As Short = AryLstSPUGrps.Item(i)

            Dim spuGrpNode As TreeNode = New TreeNode(GetStringResource("InvDefSPUGroup") + " " + CType(spuGrpID, String))
            spuGrpNode.Tag = spuGrpID
            trvSPUGrp.Nodes.Add(spuGrpNode)

            Dim aryLstSPUs As ArrayList = SPUGroupLookupForm.GetSpuIdsBySpuGrpId(spuGrpID)

            Dim spuID As Integer
            Dim spuRow As SPUData.tblSPURow
            Dim spuNode As TreeNode
            Dim adminNode As TreeNode
            Dim ecoNode As TreeNode
            For Each spuID In aryLstSPUs
                'Create Spu node
                spuNode = New TreeNode(GetStringResource("InvDefSPU") + " " + CType(spuID, String))
                spuNode.Tag = spuID
                spuGrpNode.Nodes.Add(spuNode)

                ' The boundary children are added only for SPU IDs still found in the SPU table;
                ' otherwise the SPU node has no children.
                spuRow = SPUForm.Table.FindBySPUID(spuID)
                If Not IsNothing(spuRow) Then
                    'Create Admin Node
                    adminNode = New TreeNode(AdminBoundaryForm.Table.FindByAdminBoundaryID(spuRow.AdminBoundaryID).AdminBoundaryName)
                    ' The admin node is added before the eco node. trvSPUGrp_AfterSelect depends
                    ' on this order, treating child index 0 as admin and any other as eco.
                    adminNode.Tag = spuRow.AdminBoundaryID
                    spuNode.Nodes.Add(adminNode)

                    'Create ECo Node
                    ecoNode = New TreeNode(EcoBoundaryForm.Table.FindByEcoBoundaryID(spuRow.EcoBoundaryID).EcoBoundaryName)
                    ecoNode.Tag = spuRow.EcoBoundaryID
                    spuNode.Nodes.Add(ecoNode)
                End If

            Next

        Next
        trvSPUGrp.EndUpdate()

    End Sub


    ''' <summary>
    ''' Rebuilds the tree and reselects according to the current mode, so callers must invoke it
    ''' before clearing doingAdd/doingEdit.
    ''' </summary>
    Private Sub UpdateTreeView()

        BuildTree()
        If doingAdd Then
            ' On add, the last group node is selected: with sorted IDs it is the highest group ID.
            Dim lastNodeIndex As Integer = trvSPUGrp.Nodes.Count
            trvSPUGrp.SelectedNode = trvSPUGrp.Nodes(lastNodeIndex - 1)
            trvSPUGrp.Nodes(lastNodeIndex - 1).ExpandAll()
        ElseIf doingEdit Then
            ' The edited group is located by binary search in the sorted ID list; its index equals
            ' its node position.
            Dim index As Integer = AryLstSPUGrps.BinarySearch(LastEditSPUGrpID)
            trvSPUGrp.SelectedNode = trvSPUGrp.Nodes(index)
        End If
        If ExpandAll Then
            trvSPUGrp.ExpandAll()
        End If
    End Sub

    'Get primary Key ids of the record in the table and return the keys in an arraylist
    'Caller are responsible to provided the right datatable 
    Public Function getTblKeyIds(ByVal aDataTable As DataTable) As ArrayList
        Dim row As DataRow = Nothing
        Dim aryLstkeyIDs As New ArrayList
        Try
            For Each row In aDataTable.Rows
                'Expect only one primary key per table.
                aryLstkeyIDs.Add(row(aDataTable.PrimaryKey(0).ColumnName))
            Next
            aryLstkeyIDs.Sort()

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Critical)
        End Try
        Return aryLstkeyIDs
    End Function

    ''' <summary>
    ''' Shows the selected group's description and splits all SPUs between the two membership lists.
    ''' If group 2 holds SPUs {1,4} out of {1,2,3,4}, the applied list filters on {1,4} and the
    ''' available list on {2,3}.
    ''' </summary>
    Private Sub DisplaySPUGrp()

        Dim tn As TreeNode = trvSPUGrp.SelectedNode
        If Not IsNothing(tn) Then
            selSpuGrpId = CType(tn.Tag, Short)
        End If

        txtSpuGrpDesc.Text = SPUGroupForm.Table.FindBySPUGroupID(selSpuGrpId).Description
        Dim aryLstSpuGrpSpuIDs As ArrayList = SPUGroupLookupForm.GetSpuIdsBySpuGrpId(selSpuGrpId)


        dvAppSPUs.RowFilter = Utilities.SetDataviewRowFilterStr("SPUID", aryLstSpuGrpSpuIDs)


        ' A fresh sorted list of all SPU IDs; removing the group's members leaves the available
        ' ones.
        Dim aryLstAllSpuIDs As ArrayList = getTblKeyIds(SPUForm.Table)
        Dim spuId As Object
        For Each spuId In aryLstSpuGrpSpuIDs
            aryLstAllSpuIDs.Remove(spuId)
        Next

        dvAvaSPUs.RowFilter = Utilities.SetDataviewRowFilterStr("SPUID", aryLstAllSpuIDs)

    End Sub

    ''' <summary>
    ''' Edit mode: only Save and Cancel are active, so another add/edit/delete cannot start
    ''' mid-edit.
    ''' </summary>
    Private Sub EnableAddEdit()
        btnAdd.Enabled = False
        btnEdit.Enabled = False
        btnDel.Enabled = False
        btnSave.Enabled = True
        btnCancel.Enabled = True
    End Sub

    ''' <summary>
    ''' Browse mode, the reverse of EnableAddEdit.
    ''' </summary>
    Private Sub DisableAddEdit()
        btnAdd.Enabled = True
        btnEdit.Enabled = True
        btnDel.Enabled = True
        btnSave.Enabled = False
        btnCancel.Enabled = False

    End Sub
    'add
    Private Sub PrepareToAddSPUGroup()
        ' The membership lists and transfer buttons are disabled while a new group is being
        ' described. CancelSPUGroup re-enables them.
        lstAppSPUs.Enabled = False
        lstAppSPUs.BackColor = Color.Gray
        lstAvaSPUs.Enabled = False
        lstAvaSPUs.BackColor = Color.Gray
        btnAddDgs.Enabled = False
        btnRmvDgs.Enabled = False
        doingAdd = True
        EnableAddEdit()
        txtSpuGrpDesc.Text = ""
        txtSpuGrpDesc.Focus()
    End Sub

    'edit
    Private Sub PrepareToEditSPUGroup()
        doingEdit = True
        ' Remembered so that UpdateTreeView can reselect this group after the save rebuilds the
        ' tree.
        LastEditSPUGrpID = selSpuGrpId

        EnableAddEdit()
    End Sub

    'delete
    Private Sub DeleteSPUGroup()
        Dim msg As String = String.Format(GetStringResource("ConfirmToDeleteInventory"), GetStringResource("SPUGroup"))
        Dim caption As String = String.Format(GetStringResource("DelteInventoryTitle"), GetStringResource("frmIDSPUGroup"))
        ' Button2 makes "No" the default answer.
        Dim res As DialogResult = MessageBox.Show(msg, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If res = DialogResult.Yes Then
            SPUGroupForm.DeleteRow(selSpuGrpId, True, True)
        End If

    End Sub

    ''' <summary>
    ''' Saves a new or edited group description. A blank description is replaced by a text
    ''' containing the current date. The tree is rebuilt while the mode flags are still set, so the
    ''' new or edited group gets selected; CancelSPUGroup then clears the flags.
    ''' </summary>
    Private Sub SaveSPUGroup()
        Dim spuGroupDes As String = txtSpuGrpDesc.Text
        If IsNothing(spuGroupDes) Or spuGroupDes.Length = 0 Then
            spuGroupDes = "SPU Group Created on " + Now.ToShortDateString
        End If
        If doingAdd Then
            Dim spuGroupID As Short = 1
            SPUGroupForm.AddRow(spuGroupID, spuGroupDes, True, True)

        ElseIf doingEdit Then
            SPUGroupForm.UpdateRow(selSpuGrpId, spuGroupDes, True, True)
        End If
        UpdateTreeView()

        DisableAddEdit()

        'Reset fields
        CancelSPUGroup()


    End Sub

    Private Sub CancelSPUGroup()
        doingEdit = False
        doingAdd = False
        lstAppSPUs.Enabled = True
        lstAppSPUs.BackColor = Color.White

        lstAppSPUs.Enabled = True
        lstAppSPUs.BackColor = Color.White

        lstAvaSPUs.Enabled = True
        lstAvaSPUs.BackColor = Color.White

        btnAddDgs.Enabled = True
        btnRmvDgs.Enabled = True
        DisableAddEdit()
    End Sub
    'Spu tab operations
    Private Sub DisplaySPU()

        Dim tn As TreeNode = trvSPUGrp.SelectedNode
        If Not IsNothing(tn) Then
            selSPUID = CType(tn.Tag, Integer)
        End If

        ' With a single item, index 0 is already selected, and setting the same value would raise
        ' no change event. Clearing the index first forces the details to refresh.
        If lstSPUs.Items.Count = 1 Then
            lstSPUs.SelectedIndex = -1
        End If
        lstSPUs.SelectedValue = selSPUID
    End Sub
    'Add
    Private Sub PrepareToAddSPU()
        lstSPUs.Enabled = False
        lstSPUs.BackColor = Color.Gray
        grpboxSPU.Text = "Define New SPU"
        doingAdd = True
        EnableAddEdit()
        ' Clearing both combos leaves no admin or eco chosen, so SaveSPU's checks catch an
        ' unchanged selection.
        cbAdmin.SelectedIndex = -1
        cbEco.SelectedIndex = -1
        cbAdmin.SelectedIndex = -1
        cbEco.SelectedIndex = -1
    End Sub
    'edit
    Private Sub PrepareToEditSPU()
        lstSPUs.Enabled = False
        lstSPUs.BackColor = Color.Gray
        grpboxSPU.Text = "Edit SPU"
        doingEdit = True
        EnableAddEdit()
    End Sub
    'save
    Private Sub SaveSPU()

        Dim SPUID As Integer = 0

        'find spu default id based on admin and eco id
        Dim selAdminBondId As Short = cbAdmin.SelectedValue

        ' A missing admin or eco choice shows a warning and leaves edit mode without saving.
        If cbAdmin.SelectedIndex = -1 Then
            MessageBox.Show(GetStringResource("InvDef_SelectAdminBbound"), _
                            GetStringResource("InvDef_AddSPU"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation, _
                            MessageBoxDefaultButton.Button1)

            CancelSPU()
            Exit Sub
        End If

        If cbEco.SelectedIndex = -1 Then
            MessageBox.Show(GetStringResource("InvDef_SelectEcoBound"), _
                            GetStringResource("InvDef_AddSPU"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation, _
                            MessageBoxDefaultButton.Button1)
            CancelSPU()
            Exit Sub
        End If

        Dim selAdminID As Short = selAdminBondId




        Dim selEcoBondId As Short = cbEco.SelectedValue
        Dim defaultAdminBondId As Short
        Dim defaultEcoBondId As Short
        Try
            ' The FindBy lookups sit inside Try so that a failed lookup is logged and the edit
            ' cancelled instead of propagating.
            defaultAdminBondId = AdminBoundaryForm.Table.FindByAdminBoundaryID(selAdminID).DefaultAdminBoundaryID
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Critical)
            CancelSPU()
            Exit Sub
        End Try

        Try
            defaultEcoBondId = EcoBoundaryForm.Table.FindByEcoBoundaryID(selEcoBondId).DefaultEcoBoundaryID
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Critical)
            CancelSPU()
            Exit Sub
        End Try

        ' Converts the pair of default IDs into a default SPU ID. The code treats 0 as no matching
        ' default SPU.
        Dim defaultSpuid As Short = SPUDefaultForm.GetSPUDefaultIDByDefalutAdminAndEco(defaultAdminBondId, defaultEcoBondId)
        If defaultSpuid = 0 Then
            MessageBox.Show(String.Format(GetStringResource("DoDefaultSPUFound"), _
                                           AdminBoundaryDefaultForm.Table.FindByAdminBoundaryID(defaultAdminBondId).AdminBoundaryName, _
                                           EcoBoundaryDefaultForm.Table.FindByEcoBoundaryID(defaultEcoBondId).EcoBoundaryName), _
                                           GetStringResource("CreateNewSpu"), _
                                           MessageBoxButtons.OK, _
                                           MessageBoxIcon.Exclamation)
            ' This exit does not call CancelSPU, so the control stays in edit mode and the user
            ' can pick another pair.
            Exit Sub
        End If

        Dim mapsheetID As Integer = -1
        If doingAdd Then
            SPUForm.AddRow(SPUID, selAdminID, defaultSpuid, selEcoBondId, mapsheetID, True, True, True)

        ElseIf doingEdit Then
            ' On edit, the SPU being changed is the one still selected in the disabled SPU list.
            ' On add, SPUID stays 0 when passed to AddRow.
            SPUID = lstSPUs.SelectedValue
            SPUForm.UpdateRow(SPUID, selAdminID, defaultSpuid, selEcoBondId, mapsheetID, True, True, True)
        End If

        CancelSPU()
        UpdateListView()
        ' The lists were rebound by UpdateListView, so the SPU is selected again by value.
        lstSPUs.SelectedValue = SPUID

    End Sub
    'delete
    Private Sub DeleteSPU()

        Dim SPUID As Integer = lstSPUs.SelectedValue
        Dim msg As String = String.Format(GetStringResource("ConfirmToDeleteInventory"), GetStringResource("SPU"))
        Dim caption As String = String.Format(GetStringResource("DelteInventoryTitle"), GetStringResource("frmIDSpatialUnits"))
        Dim res As DialogResult = MessageBox.Show(msg, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If res = DialogResult.Yes Then
            SPUForm.DeleteRow(SPUID, True, True)
        End If

    End Sub

    ''' <summary>
    ''' Leaves add/edit mode on the SPU tab and reselects the SPU last taken from the tree, which
    ''' restores its details through the list's change handler.
    ''' </summary>
    Private Sub CancelSPU()

        lstSPUs.Enabled = True
        lstSPUs.BackColor = Color.White
        grpboxSPU.Text = "Selected SPU"
        DisableAddEdit()
        doingAdd = False
        doingEdit = False
        lstSPUs.SelectedValue = selSPUID
    End Sub

    ''' <summary>
    ''' Raised by the admin/eco dialog; refreshes both the detail lists and the tree so new or
    ''' renamed boundaries appear.
    ''' </summary>
    Private Sub UpdateAllView() Handles frmAddUpdate.EventUpdateTree
        UpdateListView()
        UpdateTreeView()
    End Sub
    'Admin tab Operations

    Private Sub DisplayAdmin()
        Dim tn As TreeNode = trvSPUGrp.SelectedNode
        Dim selAdminId As Short = tn.Tag
        If lstDefinedAdims.Items.Count = 1 Then
            lstDefinedAdims.SelectedIndex = -1
        End If
        lstDefinedAdims.SelectedValue = selAdminId
    End Sub

    Private Sub DeleteAamin()

        Dim admID As Integer = lstDefinedAdims.SelectedValue
        Dim msg As String = String.Format(GetStringResource("ConfirmToDeleteInventory"), GetStringResource("AdminBoundary"))
        Dim caption As String = String.Format(GetStringResource("DelteInventoryTitle"), GetStringResource("frmIDAdminBoundaries"))
        Dim res As DialogResult = MessageBox.Show(msg, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)

        If res = DialogResult.Yes Then
            ' AdminBoundaryForm.DeleteRow and EcoBoundaryForm.DeleteRow are called with only the
            ' ID, unlike the group and SPU deletions.
            AdminBoundaryForm.DeleteRow(admID)
        End If
    End Sub

    'Eco tab Operations

    Private Sub DisplayEco()
        Dim tn As TreeNode = trvSPUGrp.SelectedNode
        Dim selEcoID As Short = tn.Tag
        If lstDefinedEcos.Items.Count = 1 Then
            lstDefinedEcos.SelectedIndex = -1
        End If
        lstDefinedEcos.SelectedValue = selEcoID
    End Sub

    Private Sub DeleteEco()

        Dim ecoId As Integer = lstDefinedEcos.SelectedValue
        Dim msg As String = String.Format(GetStringResource("ConfirmToDeleteInventory"), GetStringResource("EcoBoundary"))
        Dim caption As String = String.Format(GetStringResource("DelteInventoryTitle"), GetStringResource("frmIDEcoBoundaries"))
        Dim res As DialogResult = MessageBox.Show(msg, caption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If res = DialogResult.Yes Then
            EcoBoundaryForm.DeleteRow(ecoId)
        End If
    End Sub
#Region "Events"

    ''' <summary>
    ''' The depth of the selected node chooses the detail tab: 1 is a group (tab 0), 2 an SPU (tab
    ''' 1), and 3 a boundary. Among boundaries, child index 0 is admin (tab 2) and any other is eco
    ''' (tab 3). For example, "Group 1\SPU 5\North" splits into three parts, giving depth 3.
    ''' </summary>
    Private Sub trvSPUGrp_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvSPUGrp.AfterSelect

        ' FullPath joins node texts with the tree's path separator, which is a backslash by
        ' default; splitting on it counts the levels.
        Dim nodePath As String = trvSPUGrp.SelectedNode.FullPath.Trim
        Dim separator() As Char = {"\"c}
        Dim aryStr() As String = nodePath.Split(separator)
        Dim depth As Integer = aryStr.Length

        Select Case depth

            Case 1

                tbCtrDetails.SelectedIndex = 0
                DisplaySPUGrp()

            Case 2

                tbCtrDetails.SelectedIndex = 1
                DisplaySPU()

            Case 3

                If trvSPUGrp.SelectedNode.Index = 0 Then
                    tbCtrDetails.SelectedIndex = 2
                    DisplayAdmin()

                Else
                    tbCtrDetails.SelectedIndex = 3
                    DisplayEco()

                End If

        End Select


    End Sub

    ''' <summary>
    ''' Fills the SPU tab's combos and text boxes from the selected SPU's row. A cleared selection
    ''' (-1) is ignored.
    ''' </summary>
    Private Sub lstSPUs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstSPUs.SelectedIndexChanged
        If Not okToHandleIndexChanges Or lstSPUs.SelectedIndex = -1 Then Exit Sub
        Dim spuId As Integer = lstSPUs.SelectedValue

        Dim spuRow As SPUData.tblSPURow = SPUForm.Table.FindBySPUID(spuId)

        'Clear combo box selected index first, otherwise cbEco selected index getting changed right away after cbAdmin change.
        cbAdmin.SelectedIndex = -1

        ' Setting cbAdmin first runs its handler, which filters cbEco's choices. The eco value is
        ' therefore set only after the filter is in place.
        cbAdmin.SelectedValue = spuRow.AdminBoundaryID
        cbEco.SelectedValue = spuRow.EcoBoundaryID

        txtMapSheetID.Text = CType(spuRow.MapsheetID, String)
        txtDefaultSpuId.Text = CType(spuRow.DefaultSPUID, String)
    End Sub

    ''' <summary>
    ''' Mirrors the selected defined admin's default boundary into the default admin list.
    ''' </summary>
    Private Sub lstDefinedAdims_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDefinedAdims.SelectedIndexChanged
        If Not okToHandleIndexChanges Or lstDefinedAdims.SelectedIndex = -1 Then Exit Sub
        Dim admID As Short = CType(lstDefinedAdims.SelectedValue, Short)
        Dim admRow As AdminBoundaryData.tblAdminBoundaryRow = AdminBoundaryForm.Table.FindByAdminBoundaryID(admID)
        Dim defaultAdmId As Short = admRow.DefaultAdminBoundaryID

        lstDefaultAdmins.SelectedValue = defaultAdmId

    End Sub

    Private Sub lstDefinedEcos_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDefinedEcos.SelectedIndexChanged
        If Not okToHandleIndexChanges Or lstDefinedEcos.SelectedIndex = -1 Then Exit Sub
        Dim ecoID As Short = CType(lstDefinedEcos.SelectedValue, Short)
        Dim defaultEcoId As Short = EcoBoundaryForm.Table.FindByEcoBoundaryID(ecoID).DefaultEcoBoundaryID
        lstDefaultEcos.SelectedValue = defaultEcoId

    End Sub
    ''' <summary>
    ''' Narrows cbEco to eco boundaries compatible with the chosen admin. It uses the admin's
    ''' default ID to get the paired default eco IDs, then filters the eco view on
    ''' DefaultEcoBoundaryID.
    ''' </summary>
    Private Sub cbAdmin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAdmin.SelectedIndexChanged
        If Not okToHandleIndexChanges Or cbAdmin.SelectedIndex = -1 Then Exit Sub
        Dim selAdmID As Short = cbAdmin.SelectedValue
        Dim defaultAdmId As Short = CType(CType(cbAdmin.SelectedItem, DataRowView).Item("DefaultAdminBoundaryID"), Short)

        Dim aryLstFilteredByAdm As ArrayList = GetDefaultEcoBoundarysFilteredByDefaultAdmin(defaultAdmId)

        dvFilteredEcoBoundary.RowFilter = Utilities.SetDataviewRowFilterStr("DefaultEcoBoundaryID", aryLstFilteredByAdm)

    End Sub


    Private Sub cbEco_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEco.SelectedIndexChanged

    End Sub


    ''' <summary>
    ''' Collects the distinct eco IDs of default-SPU rows with the given admin ID. For example, rows
    ''' (3,7), (3,9) and (3,7) with admin 3 give {7, 9}. No match gives an empty list.
    ''' </summary>
    Private Function GetDefaultEcoBoundarysFilteredByDefaultAdmin(ByVal DefaultAdminId As Short) As ArrayList
        Dim filterString As String = "AdminBoundaryID = " + CType(DefaultAdminId, String)

        Dim filteredRows() As DataRow = SPUDefaultForm.Table.Select(filterString)
        Dim aryLst As ArrayList = New ArrayList
        If filteredRows.Length > 0 Then

            Dim row As DataRow
            For Each row In filteredRows
                If Not aryLst.Contains(row.Item("EcoBoundaryID")) Then
                    aryLst.Add(row.Item("EcoBoundaryID"))
                End If

            Next
        End If
        Return aryLst
    End Function

    ''' <summary>
    ''' Mirror of GetDefaultEcoBoundarysFilteredByDefaultAdmin: the distinct admin IDs of
    ''' default-SPU rows with the given eco ID.
    ''' </summary>
    Private Function GetDefaultAdmBoundarysFilteredByDefaultEco(ByVal DefaultEcoId As Short) As ArrayList
        Dim filterString As String = "EcoBoundaryID = " + CType(DefaultEcoId, String)

        Dim filteredRows() As DataRow = SPUDefaultForm.Table.Select(filterString)
        Dim aryLst As ArrayList = New ArrayList
        If filteredRows.Length > 0 Then

            Dim row As DataRow
            For Each row In filteredRows
                If Not aryLst.Contains(row.Item("AdminBoundaryID")) Then
                    aryLst.Add(row.Item("AdminBoundaryID"))
                End If

            Next
        End If
        Return aryLst
    End Function

    ''' <summary>
    ''' When the user switches tabs, this selects something on the new tab. Resetting a selection to
    ''' Nothing or -1 before setting it again forces the change event to fire, so the details
    ''' refresh even when the same item was already selected.
    ''' </summary>
    Private Sub tbCtrDetails_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbCtrDetails.SelectedIndexChanged
        If Not okToHandleIndexChanges Then Exit Sub

        Select Case Me.tbCtrDetails.SelectedIndex

            Case 0
                ' Reselecting node 0 raises AfterSelect again, so the group tab shows that node's
                ' details.
                If trvSPUGrp.Nodes.Count > 0 AndAlso Not IsNothing(trvSPUGrp.SelectedNode) Then
                    If trvSPUGrp.SelectedNode.Index = 0 Then
                        trvSPUGrp.SelectedNode = Nothing
                        trvSPUGrp.SelectedNode = trvSPUGrp.Nodes(0)
                    End If
                End If
            Case 1

                If lstSPUs.Items.Count = 0 Then Exit Sub
                lstSPUs.SelectedIndex = -1
                lstSPUs.SelectedIndex = 0

            Case 2
                'Check if there're admins to show
                If lstDefinedAdims.Items.Count = 0 Then Exit Sub
                lstDefinedAdims.SelectedIndex = -1
                lstDefinedAdims.SelectedIndex = 0
            Case 3
                'Check if there're more ecos to show
                If lstDefinedEcos.Items.Count = 0 Then Exit Sub
                lstDefinedEcos.SelectedIndex = -1
                lstDefinedEcos.SelectedIndex = 0


        End Select
    End Sub

    ''' <summary>
    ''' The group and SPU tabs add in place and wait for Save. The admin and eco tabs open a modal
    ''' dialog and afterwards select the last list entry. The tab index is reassigned at the end so
    ''' the tab stays where it was.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Dim SelectedTb As Integer = tbCtrDetails.SelectedIndex

        Select Case SelectedTb
            Case 0
                PrepareToAddSPUGroup()
            Case 1
                PrepareToAddSPU()
            Case 2
                ' The default boundary chosen in the right-hand list is passed to the dialog. The
                ' second constructor flag is True for admin and False for eco.
                Dim admID As Short = lstDefaultAdmins.SelectedValue
                frmAddUpdate = New frmAddingAdminEco(True, True, admID, 1)

                frmAddUpdate.ShowDialog()
                frmAddUpdate.Dispose()
                lstDefinedAdims.SelectedIndex = lstDefinedAdims.Items.Count - 1

            Case 3
                'lstDefaultEcos
                Dim ecoId As Short = lstDefaultEcos.SelectedValue
                frmAddUpdate = New frmAddingAdminEco(True, False, ecoId, 1)

                frmAddUpdate.ShowDialog()
                frmAddUpdate.Dispose()
                lstDefinedEcos.SelectedIndex = lstDefinedEcos.Items.Count - 1


        End Select
        tbCtrDetails.SelectedIndex = SelectedTb
    End Sub

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        Dim SelectedTb As Integer = tbCtrDetails.SelectedIndex

        Select Case SelectedTb
            Case 0
                PrepareToEditSPUGroup()
            Case 1
                PrepareToEditSPU()
            Case 2
                ' For editing, the dialog receives both the boundary's default ID and its own ID.
                Dim admBoundId As Short = lstDefinedAdims.SelectedValue
                Dim defaultAdminBoundID As Short = AdminBoundaryForm.Table.FindByAdminBoundaryID(admBoundId).DefaultAdminBoundaryID
                frmAddUpdate = New frmAddingAdminEco(False, True, defaultAdminBoundID, admBoundId)
                frmAddUpdate.ShowDialog()
                frmAddUpdate.Dispose()
            Case 3
                'lstDefaultEcos
                Dim ecoBoundId As Short = lstDefinedEcos.SelectedValue
                Dim defaultEcoBoundaryID As Short = EcoBoundaryForm.Table.FindByEcoBoundaryID(ecoBoundId).DefaultEcoBoundaryID
                frmAddUpdate = New frmAddingAdminEco(False, False, defaultEcoBoundaryID, ecoBoundId)
                frmAddUpdate.ShowDialog()
                frmAddUpdate.Dispose()


        End Select
        tbCtrDetails.SelectedIndex = SelectedTb
    End Sub

    ''' <summary>
    ''' After any delete, the inventory dataset is refreshed and the lists and tree are rebuilt from
    ''' it.
    ''' </summary>
    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Dim SelectedTb As Integer = tbCtrDetails.SelectedIndex

        Select Case SelectedTb
            Case 0
                DeleteSPUGroup()
            Case 1
                DeleteSPU()
            Case 2
                DeleteAamin()

            Case 3
                DeleteEco()


        End Select

        GeneratedDataset.RefreshAll.RefreshInventoryDs()
        UpdateListView()
        UpdateTreeView()
        tbCtrDetails.SelectedIndex = SelectedTb
    End Sub

    ''' <summary>
    ''' Only the group and SPU tabs have a save step; admin and eco changes are made inside the
    ''' dialog.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim SelectedTb As Integer = tbCtrDetails.SelectedIndex

        Select Case SelectedTb
            Case 0
                'Save SPU Grp
                SaveSPUGroup()

            Case 1
                'Save SPU
                SaveSPU()

        End Select

        tbCtrDetails.SelectedIndex = SelectedTb

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Select Case tbCtrDetails.SelectedIndex

            Case 0
                CancelSPUGroup()

            Case 1
                CancelSPU()

        End Select
    End Sub

#Region " TabPage Spu_EventsRegions"
#Region "btnAddDgs_Region"

    ''' <summary>
    ''' Adds each SPU selected in the available list to the selected group through the lookup table
    ''' and commits. It then rebuilds the tree, selects the group and expands it; the selection
    ''' triggers DisplaySPUGrp, which moves the SPUs to the applied list. Nothing happens when there
    ''' are no groups or the remembered group no longer exists.
    ''' </summary>
    Private Sub btnAddDgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddDgs.Click
        If trvSPUGrp.Nodes.Count = 0 Then
            Exit Sub
        End If
        If IsNothing(SPUGroupForm.Table.FindBySPUGroupID(selSpuGrpId)) Then
            Exit Sub
        End If
        'add spu id here
        Dim spuId As Integer
        Dim r As DataRowView

        Dim selectedObjCol As ListBox.SelectedObjectCollection = lstAvaSPUs.SelectedItems
        For Each r In selectedObjCol
            spuId = r.Row.Item("SPUID")
            SPUGroupLookupForm.AddRow(selSpuGrpId, spuId, True, False)
        Next
        LastEditSPUGrpID = selSpuGrpId
        Utilities.CommitTransaction()
        UpdateTreeView()
        ' The group keeps its position in the sorted ID list, so its index is also its node index
        ' in the rebuilt tree.
        Dim index As Integer = AryLstSPUGrps.BinarySearch(LastEditSPUGrpID)
        trvSPUGrp.SelectedNode = trvSPUGrp.Nodes(index)
        trvSPUGrp.Nodes(index).ExpandAll()
    End Sub

#End Region

#Region "btnRmvDgs_Region"

    ''' <summary>
    ''' The reverse of btnAddDgs_Click: removes the SPUs selected in the applied list from the
    ''' group, commits, rebuilds the tree and reselects the group.
    ''' </summary>
    Private Sub btnRmvDgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRmvDgs.Click

        'remove spu id from selected spu grp at tree
        If trvSPUGrp.Nodes.Count = 0 Then
            Exit Sub
        End If
        Dim spuId As Integer
        Dim r As DataRowView


        Dim selectedObjCol As ListBox.SelectedObjectCollection = lstAppSPUs.SelectedItems
        For Each r In selectedObjCol
            spuId = r.Row.Item("SPUID")
            SPUGroupLookupForm.DeleteRow(selSpuGrpId, spuId, True, False)
        Next
        LastEditSPUGrpID = selSpuGrpId
        Utilities.CommitTransaction()
        UpdateTreeView()
        Dim index As Integer = AryLstSPUGrps.BinarySearch(LastEditSPUGrpID)
        trvSPUGrp.SelectedNode = trvSPUGrp.Nodes(index)
        trvSPUGrp.Nodes(index).ExpandAll()

    End Sub

#End Region
#End Region


#End Region

    ''' <summary>
    ''' Sets ExpandAll so that later tree rebuilds keep the tree fully expanded.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        ExpandAll = True
        trvSPUGrp.ExpandAll()

    End Sub

    ''' <summary>
    ''' Clears ExpandAll, so rebuilds no longer expand the whole tree.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        trvSPUGrp.CollapseAll()
        ExpandAll = False
    End Sub

End Class
