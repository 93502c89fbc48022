' Lets the user browse and edit run growth scenarios and the SPU group growth scenarios linked to
' them, shown as a two-level tree beside a two-tab editor. getInstance hands out one shared form;
' the constructor builds the tree, binds the lists to the shared generated dataset tables, and
' only then turns on the index-change handlers. Selecting a tree node fills one of the two tabs,
' and each tab's add, copy, edit, save and cancel buttons share the flags addNewInProgress,
' doingCopy and doingEdit. The save routines read these flags to choose between AddRow and
' UpdateRow, and the cancel buttons read them to choose between leaving edit mode and raising
' CloseGCAssumptionComposer. After each change the tree is rebuilt from the tables and a node is
' selected again, which fires AfterSelect and refreshes the tabs.
Imports System.Threading
Imports [Global]
Public Class FrmGCAssumptionComposer


    ''' <summary>
    ''' Shared by the whole form: it supplies the group scenario IDs linked to a run, the lookup add
    ''' and remove calls, and the classifier table in tempDataset that the grid is bound to.
    ''' </summary>
    Private gcPro As GrowthCurveProcessor
    Private gcAssign As ucGCE.frmGCAssignment

    ''' <summary>
    ''' Run scenario key IDs in the order the top-level tree nodes were built, so position i here is
    ''' tree node i. btnCancelRun_Click turns an ID back into a node position with BinarySearch,
    ''' which relies on the list being in ascending order.
    ''' </summary>
    Dim rgsIDArray As ArrayList
    ''' <summary>
    ''' Mode flags. addNewInProgress makes the save routines call AddRow and makes the tree refresh
    ''' select the last run node. doingCopy adds the "copy of" prefix to the name.
    ''' </summary>
    Dim addNewInProgress, doingCopy As Boolean
    ''' <summary>
    ''' lastSelectedRgsId is the run whose details are showing and which the add, remove, edit and
    ''' delete actions work on. The tree rebuild overwrites it through AfterSelect, so lastEditRgsId
    ''' keeps the edited run's ID across a save.
    ''' </summary>
    Dim lastSelectedRgsId, lastSelectedSgsId, lastEditRgsId As Short

    ''' <summary>
    ''' expandAll remembers the menu choice so that each rebuild of the tree can expand it again.
    ''' doingEdit marks that an existing record is being edited, as opposed to a new one being
    ''' added.
    ''' </summary>
    Dim expandAll, doingEdit As Boolean
    ''' <summary>
    ''' Backing field for the single form instance. It is reset to Nothing when the form is
    ''' disposed, so the next getInstance call builds a fresh form.
    ''' </summary>
    Private Shared _theInstance As FrmGCAssumptionComposer


    ''' <summary>
    ''' Backing store for AllowClose.
    ''' </summary>
    Private okToClose As Boolean

    ''' <summary>
    ''' Guards the SelectedIndexChanged handlers. It stays False while the constructor binds data
    ''' sources, because that binding raises these events before the form is ready. VisibleChanged
    ''' keeps it in step with whether the form is shown.
    ''' </summary>
    Private okToHandleIndexChanges As Boolean = False
    ''' <summary>
    ''' Raised by either cancel button when no add or edit is in progress, that is, while the button
    ''' reads Close. The form leaves closing to whoever handles the event.
    ''' </summary>
    Event CloseGCAssumptionComposer()
    ''' <summary>
    ''' Private so that the only way to create the form is getInstance. The order of steps matters:
    ''' gcPro must exist before populateGrowthAssumptionView and BindingControls use it, and the
    ''' guard flag is turned on only after the binding has raised its change events.
    ''' </summary>
    Private Sub New()

        MyBase.New()
        ' The UI culture is set before InitializeComponent so that the localized resources loaded
        ' by the designer code, and the later GetStringResource lookups, use this culture.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        gcPro = New GrowthCurveProcessor
        populateGrowthAssumptionView()
        BindingControls()
        okToHandleIndexChanges = True 'only issue when create new Me if set true before BindingControls
        setToolTips()

    End Sub
    ''' <summary>
    ''' Creates the form on first use and returns the same instance afterwards, until the Disposed
    ''' handler clears the field.
    ''' </summary>
    Public Shared Function getInstance() As FrmGCAssumptionComposer
        If (_theInstance Is Nothing) Then
            _theInstance = New FrmGCAssumptionComposer()
        End If
        Return _theInstance
    End Function

    ''' <summary>
    ''' Rebuilds the whole tree from the run scenario table. Each run becomes a top-level node
    ''' tagged with its Short ID, and each group scenario linked to that run becomes a child node
    ''' tagged with its own ID. A group scenario not linked to any run does not appear in the tree.
    ''' Any exception is logged and swallowed.
    ''' </summary>
    Private Sub populateGrowthAssumptionView()
        Dim rgsTbl As GeneratedDataset.RunGrowthScenarioData.tblRunGrowthScenarioDataTable
        Dim rgsId As Short
        Dim rgsName As String
        Dim trvNode As TreeNode
        Dim spuGrpGrowthId As Short
        Dim spuGrpGrowthName As String
        Dim trvSubNode As TreeNode
        Dim spuGrpGrowthArrayList As ArrayList
        Dim sgaTbl As GeneratedDataset.SPUGroupGrowthScenarioData.tblSPUGroupGrowthScenarioDataTable

        Try

            ' Refreshed on every rebuild so that the positions in the list match the nodes about
            ' to be added.
            rgsIDArray = AssumptionUtils.getTblKeyIds(GeneratedDataset.RunGrowthScenarioForm.Table)
            rgsId = 0
            rgsName = Nothing
            spuGrpGrowthArrayList = Nothing
            spuGrpGrowthId = 0
            spuGrpGrowthName = Nothing
            rgsTbl = GeneratedDataset.RunGrowthScenarioForm.Table
            sgaTbl = GeneratedDataset.SPUGroupGrowthScenarioForm.Table
            ' BeginUpdate and EndUpdate keep the tree from redrawing once per added node.
            trvGrowth.BeginUpdate()
            trvGrowth.Nodes.Clear()
            ' Nodes was just cleared and one top-level node is added per pass, so Nodes(i) at the
            ' child loop below is the run node added in this same pass.
            For i As Integer = 0 To rgsIDArray.Count - 1
                rgsId = rgsIDArray(i)
                rgsName = rgsTbl.FindByRunGrowthScenarioID(rgsId).Name
                trvNode = New TreeNode(rgsName)
                trvNode.Tag = rgsId
                trvGrowth.Nodes.Add(trvNode)

                'a given rgs may be translated to multiple sgs, those sgs then shld be 
                ' appear as child nodes of the corresp rgs node.
                spuGrpGrowthArrayList = gcPro.getSpuGrpGrowthScenarioIDsForOneRgsID(rgsId)
                For Each spuGrpGrowthId In spuGrpGrowthArrayList
                    spuGrpGrowthName = sgaTbl.FindBySPUGroupGrowthScenarioID(spuGrpGrowthId).Name
                    trvSubNode = New TreeNode(spuGrpGrowthName)
                    trvSubNode.Tag = spuGrpGrowthId
                    trvGrowth.Nodes(i).Nodes.Add(trvSubNode)
                Next
            Next
            ' Setting SelectedNode to a new node raises AfterSelect, which fills the run tab and
            ' sets lastSelectedRgsId. Callers that want a different node selected must set it
            ' after this method returns.
            If trvGrowth.Nodes.Count > 0 Then
                trvGrowth.SelectedNode = trvGrowth.Nodes(0)
            End If
            trvGrowth.EndUpdate()


            ' Clearing the nodes throws away their expansion state, so the menu choice stored in
            ' expandAll is applied again here.
            If expandAll Then
                trvGrowth.ExpandAll()

            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' Despite its name it writes nothing itself: it refreshes the ID list and the tree, then
    ''' chooses the node to select. During an add it selects and expands the last top-level node as
    ''' the new record; for example, with three runs afterwards, iCount is 3 and node 2 is chosen.
    ''' During an edit it goes back to the run saved in lastEditRgsId.
    ''' </summary>
    Private Sub updateDatabaseAndTreeViewForRgs()
        Try
            rgsIDArray = AssumptionUtils.getTblKeyIds(GeneratedDataset.RunGrowthScenarioForm.Table)
            populateGrowthAssumptionView()

            If addNewInProgress Then
                Dim iCount As Integer
                iCount = trvGrowth.Nodes.Count
                trvGrowth.SelectedNode = trvGrowth.Nodes.Item(iCount - 1)
                trvGrowth.Nodes.Item(iCount - 1).Expand()
            ElseIf doingEdit Then
                ' lastEditRgsId is used instead of lastSelectedRgsId because the rebuild just
                ' selected node 0, and AfterSelect overwrote lastSelectedRgsId with that node's
                ' ID.
                AssumptionUtils.treeSelectLastTopLevelNode(trvGrowth, rgsIDArray, lastEditRgsId, True)
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try

    End Sub
    ''' <summary>
    ''' Binds the SPU group combo, the full group scenario list and the grid. Two separate DataViews
    ''' over the same group scenario table let the applied list and the available list be filtered
    ''' on their own. Setting DataSource raises SelectedIndexChanged, which is why the constructor
    ''' calls this method before turning on okToHandleIndexChanges.
    ''' </summary>
    Private Sub BindingControls()
        Try
            cbSpuGrpGcTab_2.DataSource = GeneratedDataset.SPUGroupForm.Table
            cbSpuGrpGcTab_2.DisplayMember = "Description"
            cbSpuGrpGcTab_2.ValueMember = "SPUGroupID"
            lstSpuGa.DataSource = GeneratedDataset.SPUGroupGrowthScenarioForm.Table
            lstSpuGa.DisplayMember = "Name"
            lstSpuGa.ValueMember = "SPUGroupGrowthScenarioID"

            dvAppSGS = New DataView(GeneratedDataset.SPUGroupGrowthScenarioForm.Table)
            lstAppSgs.DataSource = dvAppSGS
            lstAppSgs.DisplayMember = "Name"
            lstAppSgs.ValueMember = "SPUGroupGrowthScenarioID"

            dvAvaSGS = New DataView(GeneratedDataset.SPUGroupGrowthScenarioForm.Table)
            lstAvaSgs.DataSource = dvAvaSGS
            lstAvaSgs.DisplayMember = "Name"
            lstAvaSgs.ValueMember = "SPUGroupGrowthScenarioID"
            dgGcTab_2.DataSource = gcPro.tempDataset.Tables("tblGcClassifier")
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the group scenario lists after a delete so that they show the reloaded table. The
    ''' new DataViews start without a RowFilter; they get one again when the tree rebuild that
    ''' follows selects a run node and displaySGSAssociation runs.
    ''' </summary>
    Private Sub UpdateBindingAfterDeleting()
        Try
            lstSpuGa.DataSource = GeneratedDataset.SPUGroupGrowthScenarioForm.Table
            lstSpuGa.DisplayMember = "Name"
            lstSpuGa.ValueMember = "SPUGroupGrowthScenarioID"

            dvAppSGS = New DataView(GeneratedDataset.SPUGroupGrowthScenarioForm.Table)
            lstAppSgs.DataSource = dvAppSGS
            lstAppSgs.DisplayMember = "Name"
            lstAppSgs.ValueMember = "SPUGroupGrowthScenarioID"

            dvAvaSGS = New DataView(GeneratedDataset.SPUGroupGrowthScenarioForm.Table)
            lstAvaSgs.DataSource = dvAvaSGS
            lstAvaSgs.DisplayMember = "Name"
            lstAvaSgs.ValueMember = "SPUGroupGrowthScenarioID"
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try

    End Sub
    ''' <summary>
    ''' Each tooltip fills a format resource with the record kind: run growth or SPU group growth.
    ''' The lookup tips take two arguments, and the assign tip names the growth curve editor.
    ''' </summary>
    Private Sub setToolTips()
        Try
            AssumptionUtils.setToolTip(tips, btnAddRgc, String.Format(StringUtilities.GetStringResource("AddNewTip"), StringUtilities.GetStringResource("RunGrowth")))
            AssumptionUtils.setToolTip(tips, btnCopyRgc, String.Format(StringUtilities.GetStringResource("CopyTip"), StringUtilities.GetStringResource("RunGrowth")))
            AssumptionUtils.setToolTip(tips, btnEditRgc, String.Format(StringUtilities.GetStringResource("EditTip"), StringUtilities.GetStringResource("RunGrowth")))
            AssumptionUtils.setToolTip(tips, btnDelRgc, String.Format(StringUtilities.GetStringResource("DeleteTip"), StringUtilities.GetStringResource("RunGrowth")))
            AssumptionUtils.setToolTip(tips, btnSaveRgc, String.Format(StringUtilities.GetStringResource("SaveTip"), StringUtilities.GetStringResource("RunGrowth")))
            AssumptionUtils.setToolTip(tips, btnCancelRgc, String.Format(StringUtilities.GetStringResource("CancelTip"), StringUtilities.GetStringResource("RunGrowth")))

            AssumptionUtils.setToolTip(tips, btnAddSgs, String.Format(StringUtilities.GetStringResource("AddNewTip"), StringUtilities.GetStringResource("SPUGroupGrowth")))
            AssumptionUtils.setToolTip(tips, btnCopySgs, String.Format(StringUtilities.GetStringResource("CopyTip"), StringUtilities.GetStringResource("SPUGroupGrowth")))
            AssumptionUtils.setToolTip(tips, btnEditSgs, String.Format(StringUtilities.GetStringResource("EditTip"), StringUtilities.GetStringResource("SPUGroupGrowth")))
            AssumptionUtils.setToolTip(tips, btnDelSgs, String.Format(StringUtilities.GetStringResource("DeleteTip"), StringUtilities.GetStringResource("SPUGroupGrowth")))
            AssumptionUtils.setToolTip(tips, btnSaveSgs, String.Format(StringUtilities.GetStringResource("SaveTip"), StringUtilities.GetStringResource("SPUGroupGrowth")))
            AssumptionUtils.setToolTip(tips, btnCancelSgs, String.Format(StringUtilities.GetStringResource("CancelTip"), StringUtilities.GetStringResource("SPUGroupGrowth")))

            AssumptionUtils.setToolTip(tips, btnAddAva, String.Format(StringUtilities.GetStringResource("AddLookup"), StringUtilities.GetStringResource("SPUGroupGrowth"), StringUtilities.GetStringResource("RunGrowth")))
            AssumptionUtils.setToolTip(tips, btnRmvApp, String.Format(StringUtilities.GetStringResource("RemoveLookup"), StringUtilities.GetStringResource("SPUGroupGrowth"), StringUtilities.GetStringResource("RunGrowth")))
            AssumptionUtils.setToolTip(tips, btnAssignGc, String.Format(StringUtilities.GetStringResource("InvokeEditor"), StringUtilities.GetStringResource("AssignGrowthCurve")))
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the selected node's tag as lastSelectedRgsId, which the lookup, edit and delete
    ''' handlers then act on. It then shows the run's name and description and refreshes the applied
    ''' and available lists. If the ID has no matching row, the error is logged and the text boxes
    ''' keep their old values.
    ''' </summary>
    Private Sub displayRunGrowthAssumptionInfo()

        Try
            lastSelectedRgsId = CType(trvGrowth.SelectedNode.Tag, Short)
            Dim rgsDR As GeneratedDataset.RunGrowthScenarioData.tblRunGrowthScenarioRow
            rgsDR = GeneratedDataset.RunGrowthScenarioForm.Table.FindByRunGrowthScenarioID(lastSelectedRgsId)
            txtRgsNameGcTab_1.Text = rgsDR.Name
            txtRgsDesGcTab_1.Text = rgsDR.Description
            displaySGSAssociation()

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try


    End Sub
    Private dvAppSGS As DataView
    Private dvAvaSGS As DataView
    ''' <summary>
    ''' Splits all group scenarios into those linked to the current run and the rest, and filters
    ''' one DataView with each set. For example, with all IDs {1,2,3,4} and linked IDs {2,4}, the
    ''' applied list shows 2 and 4 and the available list shows 1 and 3. It also refreshes the SPU
    ''' ID text for the run.
    ''' </summary>
    Private Sub displaySGSAssociation()
        Try
            'For rgs tab
            Dim appSgsIDArray, allSgsIDArray, avaSgsIDArray As ArrayList
            appSgsIDArray = gcPro.getSpuGrpGrowthScenarioIDsForOneRgsID(lastSelectedRgsId)
            allSgsIDArray = AssumptionUtils.getTblKeyIds(GeneratedDataset.SPUGroupGrowthScenarioForm.Table)
            fillSpuIdsListByRgs(lastSelectedRgsId)
            avaSgsIDArray = AssumptionUtils.getDifferentLeftKeyIds(allSgsIDArray, appSgsIDArray)

            dvAppSGS.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SPUGroupGrowthScenarioID", appSgsIDArray)
            dvAvaSGS.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SPUGroupGrowthScenarioID", avaSgsIDArray)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' Has no Try block of its own; it runs inside the AfterSelect handler, which logs any failure.
    ''' Setting lstSpuGa.SelectedValue raises that list's change handler, which fills the name,
    ''' description and SPU group fields. After that, the classifier rows for the grid are loaded.
    ''' </summary>
    Private Sub displaySPUGroupGrowthAssumptionInfo()
        lastSelectedSgsId = CType(trvGrowth.SelectedNode.Tag, Short)
        lstSpuGa.SelectedValue = lastSelectedSgsId
        gcPro.populateDataTableClassifierNameRowValue(lastSelectedSgsId)

    End Sub
    ''' <summary>
    ''' Shows the SPU IDs that the lookup table links to the given run as a comma list. For example,
    ''' rows with SPUID 5 and 9 build "5, 9, ", and cutting at the last comma leaves "5, 9". With no
    ''' rows, the box stays empty.
    ''' </summary>
    Private Sub fillSpuIdsListByRgs(ByVal rgsId As Short)
        txtSpuIds.Text = ""

        ' The ID is converted to Integer so that the Select filter compares a plain number, for
        ' example "RunGrowthScenarioID = 7".
        Dim where As String = "RunGrowthScenarioID = " & CType(rgsId, Integer)
        Dim assSPUsBuf As New Text.StringBuilder()

        Dim assSPUDRs() As DataRow
        Dim assSPUDR As GeneratedDataset.RunGrowthScenarioLookupData.tblRunGrowthScenarioLookupRow
        Dim spuIdStr As String

        Try
            assSPUDRs = GeneratedDataset.RunGrowthScenarioLookupForm.Table.Select(where)

            If assSPUDRs.Length > 0 Then
                For Each assSPUDR In assSPUDRs

                    assSPUsBuf.Append(assSPUDR.SPUID)
                    assSPUsBuf.Append(", ")
                Next
                spuIdStr = assSPUsBuf.ToString

                txtSpuIds.Text = spuIdStr.Substring(0, spuIdStr.LastIndexOf(","))
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the run tab's fields, either as a new row or as an update of lastSelectedRgsId. An
    ''' empty name becomes a default name, and a name longer than 255 characters is cut to 254; for
    ''' example, 300 characters become 254. The 255 limit on the description is checked only inside
    ''' the branch that builds the default description. On success the tree is rebuilt and the run
    ''' is recorded in the project options under the growth key.
    ''' </summary>
    Private Sub updateOrSaveRgsRecord()
        Dim done As Boolean = False
        Dim rgsId As Short = 0
        Dim description As String
        Dim name As String
        Dim numberOfMonth As String

        Me.Cursor = Cursors.WaitCursor


        Try
            name = txtRgsNameGcTab_1.Text
            ' When copying, the prefix is added before the length checks, so the prefixed name is
            ' the one that gets truncated.
            If doingCopy Then
                name = StringUtilities.GetStringResource("CopyOf") & " " & name
            End If
            If Len(name) = 0 Then
                name = "New run growth assumption"
            ElseIf Len(name) > 255 Then
                name = name.Substring(0, 254)
            End If
            description = txtRgsDesGcTab_1.Text
            If description Is Nothing Or description = "" Then
                description = StringUtilities.GetStringResource("ACCreatedOnDefaultDescription") & " " & Now.ToLongDateString
                If Len(description) > 255 Then
                    description = description.Substring(0, 254)
                End If
            End If
            numberOfMonth = txtGMulGcTab_1.Text
            Dim AllowMultIntraPolGrowth As Integer = 1
            If (addNewInProgress) Then
                done = GeneratedDataset.RunGrowthScenarioForm.AddRow(rgsId, name, description)
            Else

                ' For an update, the key is the run shown on the tab, which is the one last
                ' selected in the tree.
                rgsId = lastSelectedRgsId
                done = GeneratedDataset.RunGrowthScenarioForm.UpdateRow(rgsId, name, description)
            End If

            ' Shows the success or failure message for both the add path and the update path; done
            ' picks which one.
            AssumptionUtils.displayAddUpdateMessage(True, done, addNewInProgress, "run growth", "Run Growth")
            If done Then
                updateDatabaseAndTreeViewForRgs()
                Dim project As [Global].Options = [Global].Options.getInstance("", True)
                project.addAsummptionValue(DbXmlUtilities.XmlUtil.GROWTH, rgsId, name)
            End If

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try

        ' Placed after the Try block so that the wait cursor is cleared even when an exception was
        ' caught and logged.
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Saves the group tab's fields, either as a new group scenario or as an update of the one
    ''' selected in lstSpuGa. The name and description defaults and length limits are the same as
    ''' for runs. After an add, no tree rebuild is needed, because a new group scenario has no run
    ''' link yet and the tree shows group scenarios only under runs.
    ''' </summary>
    Private Sub updateOrSaveSgsRecord()
        Dim description As String
        Dim sgsId As Short
        Dim spuGrpId As Short
        Dim name As String

        Me.Cursor = Cursors.WaitCursor
        Try
            name = txtSpuGcNameGcTab_2.Text

            If doingCopy Then
                name = StringUtilities.GetStringResource("CopyOf") & " " & name
            End If
            If Len(name) = 0 Then
                name = "New SPU group growth assumption"
            ElseIf Len(name) > 255 Then
                name = name.Substring(0, 254)
            End If
            description = txtSpuGsDesGcTab_2.Text

            If description Is Nothing Or description = "" Then
                description = StringUtilities.GetStringResource("ACCreatedOnDefaultDescription") & " " & Now.ToLongDateString
                If Len(description) > 255 Then
                    description = description.Substring(0, 254)
                End If
            End If
            Try
                ' In VB, comparing a Short with Nothing compares it with 0. So an empty selection,
                ' a value of 0, or a value that fails conversion (the Catch) all fall back to SPU
                ' group 1.
                spuGrpId = cbSpuGrpGcTab_2.SelectedValue
                If spuGrpId = Nothing Then spuGrpId = 1
            Catch

                spuGrpId = 1
            End Try
            Dim done As Boolean = False
            sgsId = 0

            If (addNewInProgress) Then


                done = GeneratedDataset.SPUGroupGrowthScenarioForm.AddRow(sgsId, name, description, spuGrpId)
                'show error message if fail to add a new sgs
                If Not done Then
                    'log instead of a message box, which would disappear when the form is up front.
                    Logger.Log.WriteLine(StringUtilities.GetStringResource("ACerrorAddingNewSPUGroupGrowthAssumption"), Logger.EnumModule.LogIcons.ErrorException)
                    Logger.Log.WriteLine(String.Format(StringUtilities.GetStringResource("ACidNameDescriptionSpuGroupID"), sgsId, name, description, spuGrpId), Logger.EnumModule.LogIcons.ErrorException)

                End If
                ' Selecting the new ID, even after a failed add, raises lstSpuGa's change handler,
                ' which reloads the text fields from the table.
                lstSpuGa.SelectedValue = sgsId
            Else
                ' In the update path the key comes from the list selection rather than from
                ' lastSelectedSgsId.
                sgsId = CType(lstSpuGa.SelectedValue, Short)

                done = GeneratedDataset.SPUGroupGrowthScenarioForm.UpdateRow(sgsId, name, description, spuGrpId)
                If done Then
                    
                    updateDatabaseAndTreeViewForRgs()
                   

                End If


            End If
            AssumptionUtils.displayAddUpdateMessage(True, done, addNewInProgress, "SPU group growth", "SPU Group Growth")
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Puts the run tab into edit mode. Other actions are disabled and the lookup lists are greyed
    ''' so that links cannot change mid-edit. The cancel button is relabeled Cancel, which matches
    ''' btnCancelRun_Click ending the edit instead of closing. For a new record the fields are
    ''' cleared so that the user starts blank.
    ''' </summary>
    Private Sub enableEditRga()
        Try
            txtRgsNameGcTab_1.ReadOnly = False
            txtRgsDesGcTab_1.ReadOnly = False
            txtGMulGcTab_1.ReadOnly = False
            btnAddRgc.Enabled = False
            btnCopyRgc.Enabled = False
            btnEditRgc.Enabled = False
            btnDelRgc.Enabled = False
            btnSaveRgc.Enabled = True
            lstAppSgs.Enabled = False
            lstAvaSgs.Enabled = False
            lstAppSgs.BackColor = Color.LightGray
            lstAvaSgs.BackColor = Color.LightGray
            txtRgsNameGcTab_1.Focus()

            btnCancelRgc.Text = StringUtilities.GetStringResource("Cancel")
            If addNewInProgress Then
                txtRgsNameGcTab_1.Text = ""
                txtRgsDesGcTab_1.Text = ""
                txtGMulGcTab_1.Text = ""

            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' Reverses enableEditRga and relabels the cancel button Close. Once both mode flags are
    ''' cleared, that button raises the close event.
    ''' </summary>
    Private Sub disableEditRga()
        Try
            txtRgsNameGcTab_1.ReadOnly = True
            txtRgsDesGcTab_1.ReadOnly = True
            txtGMulGcTab_1.ReadOnly = True
            btnAddRgc.Enabled = True
            btnEditRgc.Enabled = True
            btnCopyRgc.Enabled = True
            btnDelRgc.Enabled = True
            btnSaveRgc.Enabled = False
            lstAppSgs.Enabled = True
            lstAvaSgs.Enabled = True

            lstAppSgs.BackColor = Color.White
            lstAvaSgs.BackColor = Color.White
            btnCancelRgc.Text = StringUtilities.GetStringResource("Close")
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' Puts the group tab into edit mode. The growth curve assignment button is disabled while the
    ''' fields are open, and the fields are cleared when adding a new record.
    ''' </summary>
    Private Sub enableEditSga()
        Try
            txtSpuGcNameGcTab_2.ReadOnly = False
            txtSpuGsDesGcTab_2.ReadOnly = False
            cbSpuGrpGcTab_2.Enabled = True
            btnAddSgs.Enabled = False
            btnCopySgs.Enabled = False
            btnEditSgs.Enabled = False
            btnDelSgs.Enabled = False
            btnSaveSgs.Enabled = True
            btnAssignGc.Enabled = False
            txtSpuGcNameGcTab_2.Focus()
            btnCancelSgs.Text = StringUtilities.GetStringResource("Cancel")
            If addNewInProgress Then
                txtSpuGcNameGcTab_2.Text = ""
                txtSpuGsDesGcTab_2.Text = ""

            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' Makes the group tab read-only again and restores the buttons, with the cancel button
    ''' relabeled Close.
    ''' </summary>
    Private Sub disableEditSga()
        Try
            txtSpuGcNameGcTab_2.ReadOnly = True
            txtSpuGsDesGcTab_2.ReadOnly = True
            cbSpuGrpGcTab_2.Enabled = False
            btnAddSgs.Enabled = True
            btnCopySgs.Enabled = True
            btnEditSgs.Enabled = True

            btnDelSgs.Enabled = True
            btnSaveSgs.Enabled = False
            btnAssignGc.Enabled = True
            btnCancelSgs.Text = StringUtilities.GetStringResource("Close")
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' Changing tbCtlGrowthScenario.SelectedIndex here also raises the tab's SelectedIndexChanged
    ''' handler, which refreshes the tab once more.
    ''' </summary>
    Private Sub trvGrowth_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvGrowth.AfterSelect
        Dim index As Integer
        Try
            ' Level is 0 for top-level nodes, so 0 means a run-level node.
            index = trvGrowth.SelectedNode.Level

            If index = 0 Then
                displayRunGrowthAssumptionInfo()
                tbCtlGrowthScenario.SelectedIndex = 0
            Else
                displaySPUGroupGrowthAssumptionInfo()
                tbCtlGrowthScenario.SelectedIndex = 1
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' Only opens the fields for input; the row is created when Save is pressed, while
    ''' addNewInProgress is still True.
    ''' </summary>
    Private Sub btnAddNewGcTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddRgc.Click

        addNewInProgress = True
        enableEditRga()
    End Sub

    ''' <summary>
    ''' Copies at once, with no edit step: with the add and copy flags set, updateOrSaveRgsRecord
    ''' adds a new row from the fields on screen, with the name prefixed. Only the name and
    ''' description go to AddRow, so this code gives the copy no group scenario links.
    ''' </summary>
    Private Sub btnCopyGcTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyRgc.Click
        addNewInProgress = True

        doingCopy = True
        updateOrSaveRgsRecord()
        addNewInProgress = False
        doingCopy = False
    End Sub

    ''' <summary>
    ''' On success it reloads the growth and yield data, rebinds the lists, rebuilds the tree, and
    ''' removes and saves the project options entry. AddRow and UpdateRow in updateOrSaveRgsRecord
    ''' register the entry with addAsummptionValue. A False result from DeleteRow is reported to the
    ''' user as a foreign-key conflict.
    ''' </summary>
    Private Sub DeleteRunGrowthAssumption(ByVal delKey As Short)
        If GeneratedDataset.RunGrowthScenarioForm.DeleteRow(delKey) Then
            GeneratedDataset.RefreshAll.RefreshGrowthYieldDs()

            ' The rebinding must come before the tree rebuild, so that the rebuild's node
            ' selection applies filters to the new DataViews.
            UpdateBindingAfterDeleting()

            updateDatabaseAndTreeViewForRgs()

            Dim project As [Global].Options = [Global].Options.getInstance("", True)
            project.delAssumptionValue(DbXmlUtilities.XmlUtil.GROWTH, delKey)
            project.save()


        Else
            MessageBox.Show(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), String.Format(StringUtilities.GetStringResource("FailedToDelete"), StringUtilities.GetStringResource("RunGrowth")), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Logger.Log.WriteLine(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), Logger.EnumModule.LogIcons.ErrorException)
        End If

    End Sub
    ''' <summary>
    ''' A new record is saved without asking. An edit asks for confirmation, with No as the default,
    ''' and answering No skips the write but still leaves edit mode. addNewInProgress and doingEdit
    ''' are cleared only after the save, because updateOrSaveRgsRecord and the tree refresh read
    ''' them.
    ''' </summary>
    Private Sub btnSaveGcTab_click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveRgc.Click
        Try
            If addNewInProgress Then
                updateOrSaveRgsRecord()
                addNewInProgress = False
            Else
                Dim confirmUpdateStr As String = String.Format(StringUtilities.GetStringResource("ConfirmUpdateRecord"), StringUtilities.GetStringResource("ACrunGrowth"))
                Dim msgBoxTitleStr As String = StringUtilities.GetStringResource("AddUpdateMsgBoxTitleRunGrowth")
                If MessageBox.Show(confirmUpdateStr, msgBoxTitleStr, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    updateOrSaveRgsRecord()
                End If
                doingEdit = False
            End If
            disableEditRga()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try

    End Sub

    ''' <summary>
    ''' Links the chosen available group scenario to the current run. If the first attempt fails,
    ''' the user may choose to clear the existing lookup records for that run and group scenario and
    ''' try again. Finally the tree is rebuilt and the run is selected again.
    ''' </summary>
    Private Sub btnAddAva_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddAva.Click
        Dim msg3Str As String
        Dim titleStr As String = String.Format(StringUtilities.GetStringResource("TitleForAddRemoveSub"), StringUtilities.GetStringResource("SPUGroupGrowth"), StringUtilities.GetStringResource("ACadd"))
        Try
            Dim idx As Integer
            Dim sgsId, rgsId As Short
            idx = lstAvaSgs.SelectedIndex
            If idx = -1 Then
                msg3Str = String.Format(StringUtilities.GetStringResource("SelectSubForAddRemove"), StringUtilities.GetStringResource("SPUGroupGrowth"), StringUtilities.GetStringResource("ACadd"))
                MessageBox.Show(msg3Str, titleStr, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            sgsId = CType(lstAvaSgs.SelectedValue, Short)

            If gcPro.updateRgsLookupForAddSgs(lastSelectedRgsId, sgsId) Then
                displaySGSAssociation()
            Else
                Dim msgBoxStr As String = StringUtilities.GetStringResource("ACaddSPUgrowthAssumptionFailed")
                Dim myResult As DialogResult = MessageBox.Show(msgBoxStr, StringUtilities.GetStringResource("ACaddSPUgrowthScenario"), MessageBoxButtons.YesNo, MessageBoxIcon.Information, MessageBoxDefaultButton.Button2)
                If myResult = DialogResult.No Then
                    Return
                Else
                    'remove existing lookup records and populate with new set
                    If gcPro.removeAssociationByRgsAndSPUId(lastSelectedRgsId, sgsId) Then
                        gcPro.updateRgsLookupForAddSgs(lastSelectedRgsId, sgsId)
                        displaySGSAssociation()
                    End If
                End If
            End If
            ' Captured before the rebuild, because the rebuild's AfterSelect replaces
            ' lastSelectedRgsId with the first node's ID.
            rgsId = lastSelectedRgsId

            updateDatabaseAndTreeViewForRgs()

            AssumptionUtils.treeSelectLastTopLevelNode(trvGrowth, rgsIDArray, rgsId, True)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the link between the current run and the group scenario selected in the applied
    ''' list, then rebuilds the tree and selects the run again. Without a selection it only shows a
    ''' prompt, which uses the same text for the message and the title.
    ''' </summary>
    Private Sub btnRmvApp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRmvApp.Click
        Dim msg1Str, msg2Str As String
        Dim idx As Integer
        Dim rgsId As Short
        Try

            idx = lstAppSgs.SelectedIndex
            If idx = -1 Then
                msg1Str = String.Format(StringUtilities.GetStringResource("SelectSubForAddRemove"), StringUtilities.GetStringResource("SPUGroupGrowth"), StringUtilities.GetStringResource("ACremove"))
                msg2Str = String.Format(StringUtilities.GetStringResource("SelectSubForAddRemove"), StringUtilities.GetStringResource("SPUGroupGrowth"), StringUtilities.GetStringResource("ACremove"))
                MessageBox.Show(msg1Str, msg2Str, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return
            End If
            ' Saved for the same reason as in btnAddAva_Click: updateDatabaseAndTreeViewForRgs
            ' reselects node 0 and overwrites lastSelectedRgsId.
            rgsId = lastSelectedRgsId

            GeneratedDataset.RunGrowthScenarioLookupForm.DeleteLookupRow(lastSelectedRgsId, CType(lstAppSgs.SelectedValue, Short))
            updateDatabaseAndTreeViewForRgs()

            AssumptionUtils.treeSelectLastTopLevelNode(trvGrowth, rgsIDArray, rgsId, True)
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub

    ''' <summary>
    ''' Keeps at most one of the two lookup lists selected, so the add and remove buttons act on one
    ''' list only. Clearing the other list raises its handler with index -1, which does nothing, so
    ''' the two handlers do not call each other back and forth.
    ''' </summary>
    Private Sub lstAppSpuGrpGcTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAppSgs.SelectedIndexChanged
        If Not okToHandleIndexChanges Then Return
        Try
            Dim iIndex As Integer

            iIndex = lstAppSgs.SelectedIndex
            If iIndex <> -1 Then
                lstAvaSgs.SelectedIndex = -1
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub

    ''' <summary>
    ''' The mirror of the applied-list handler: a selection here clears any selection in the applied
    ''' list.
    ''' </summary>
    Private Sub lstAvaSpuGrpGcTab_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstAvaSgs.SelectedIndexChanged
        If Not okToHandleIndexChanges Then Return
        Try
            Dim iIndex As Integer
            iIndex = lstAvaSgs.SelectedIndex
            If iIndex <> -1 Then
                lstAppSgs.SelectedIndex = -1
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub


    ''' <summary>
    ''' A run that ProjectStatus reports as not editable needs the user's confirmation. Confirming
    ''' raises EventResetSimulation for any listener before the edit starts. lastEditRgsId is stored
    ''' so that the tree refresh after the save can find the run again.
    ''' </summary>
    Private Sub btnEditRgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditRgc.Click

        Dim myResult As DialogResult
        'give user the warning for edit and give the go ahead. 
        Dim isEditable As Boolean
        isEditable = ProjectStatus.ProjectStatus.isRunGrowthAssumptionEditable(lastSelectedRgsId)

        If Not isEditable Then
            myResult = MessageBox.Show(String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("RunGrowth")), StringUtilities.GetStringResource("AddUpdateMsgBoxTitleRunGrowth"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If myResult = DialogResult.No Then
                Return
            Else
                RaiseEvent EventResetSimulation()
            End If
        End If
        doingEdit = True 'this var is used for refreshing NOT in edit mode.
        lastEditRgsId = lastSelectedRgsId
        enableEditRga()

    End Sub
    Event EventResetSimulation()
    

    ''' <summary>
    ''' Both branches delete only when the user answers Yes. They differ only in the warning text: a
    ''' run that ProjectStatus reports as not editable gets the processed-record warning.
    ''' </summary>
    Private Sub btnDelRgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelRgc.Click


        Try
            Dim delKey As Short = lastSelectedRgsId
            Dim myResult As DialogResult
            'give user the warning for edit and give the go ahead. 
            Dim isEditable As Boolean
            isEditable = ProjectStatus.ProjectStatus.isRunGrowthAssumptionEditable(delKey)

            If Not isEditable Then
                myResult = MessageBox.Show(String.Format(StringUtilities.GetStringResource("ConfirmDeleteProcessedRecord"), StringUtilities.GetStringResource("RunGrowth")), StringUtilities.GetStringResource("DeleteConfirmTitleRunGrowth"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If myResult = DialogResult.No Then
                    Return
                Else
                    DeleteRunGrowthAssumption(delKey)
                End If
            Else

                myResult = MessageBox.Show(String.Format(StringUtilities.GetStringResource("ConfirmDeleteUnProcessedRecord"), StringUtilities.GetStringResource("RunGrowth")), StringUtilities.GetStringResource("DeleteConfirmTitleRunGrowth"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If myResult = DialogResult.Yes Then
                    DeleteRunGrowthAssumption(delKey)
                End If
            End If


        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try


    End Sub

    ''' <summary>
    ''' Reselects the tree node of lastSelectedRgsId: BinarySearch gives its position, which equals
    ''' the node index. For example, with IDs [3,7,9] and run 7, position 1 is chosen. A negative
    ''' result means not found, and the selection is left alone. After leaving edit mode, only the
    ''' case with neither flag set raises the close event.
    ''' </summary>
    Private Sub btnCancelRun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelRgc.Click
        Dim idx As Short
        Try


            idx = rgsIDArray.BinarySearch(lastSelectedRgsId)
            If idx >= 0 Then
                trvGrowth.SelectedNode = trvGrowth.Nodes.Item(idx)
            End If
            errPro.SetError(txtRgsNameGcTab_1, "")

            disableEditRga()
            If addNewInProgress Then
                addNewInProgress = False
            ElseIf doingEdit Then
                doingEdit = False
            Else
                RaiseEvent CloseGCAssumptionComposer()
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' As with runs, this only opens the group tab fields; the row is added when Save is pressed.
    ''' </summary>
    Private Sub btnAddNewSgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSgs.Click
        addNewInProgress = True
        enableEditSga()
    End Sub
    ''' <summary>
    ''' Makes an immediate prefixed copy of the group scenario on screen, with the same SPU group.
    ''' The group tab is then shown again.
    ''' </summary>
    Private Sub btnCopySgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopySgs.Click
        addNewInProgress = True
        doingCopy = True
        updateOrSaveSgsRecord()
        addNewInProgress = False
        doingCopy = False
        tbCtlGrowthScenario.SelectedIndex = 1
    End Sub
    ''' <summary>
    ''' A new group scenario is saved directly. An edit needs confirmation, with No as the default,
    ''' and on Yes the tree is refreshed after the save.
    ''' </summary>
    Private Sub btnSaveSgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSgs.Click
        Try
            If addNewInProgress Then
                updateOrSaveSgsRecord()
                addNewInProgress = False
            Else
                Dim confirmUpdateStr As String = String.Format(StringUtilities.GetStringResource("ConfirmUpdateRecord"), StringUtilities.GetStringResource("ACspuGroupGrowth"))
                Dim msgBoxTitleStr As String = StringUtilities.GetStringResource("AddUpdateMsgBoxTitleACspuGroupGrowth")
                If MessageBox.Show(confirmUpdateStr, msgBoxTitleStr, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                    updateOrSaveSgsRecord()
                    updateDatabaseAndTreeViewForRgs()
                End If
                doingEdit = False
            End If
            disableEditSga()
           
            ' Rebuilding the tree selects the first run node, and its AfterSelect switches to the
            ' run tab. This line brings the group tab back.
            tbCtlGrowthScenario.SelectedIndex = 1
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub

    ''' <summary>
    ''' During an add, a non-empty name enables Save. Clearing the name does not disable Save again.
    ''' </summary>
    Private Sub txtSpuGcNameSgs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If addNewInProgress And Not txtSpuGcNameGcTab_2.Text = "" Then
            btnSaveSgs.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' On success it reloads the data, rebinds the lists and rebuilds the tree, then returns to the
    ''' group tab, which the rebuild had left. On failure it selects the key again so that the
    ''' fields show that record, and reports a foreign-key conflict.
    ''' </summary>
    Private Sub DeleteSPUGrowthAssumption(ByVal delkey As Short)
        If GeneratedDataset.SPUGroupGrowthScenarioForm.DeleteRow(delkey) Then
            GeneratedDataset.RefreshAll.RefreshGrowthYieldDs()

            UpdateBindingAfterDeleting()

            updateDatabaseAndTreeViewForRgs()

            tbCtlGrowthScenario.SelectedIndex = 1
        Else

            lstSpuGa.SelectedValue = delkey
            MessageBox.Show(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), String.Format(StringUtilities.GetStringResource("FailedToDelete"), StringUtilities.GetStringResource("SPUGroupGrowth")), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Logger.Log.WriteLine(StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), Logger.EnumModule.LogIcons.ErrorException)
        End If

    End Sub

    ''' <summary>
    ''' Opens the growth curve assignment dialog modally for the selected group scenario. Only when
    ''' the dialog's shared commited flag is set are the classifier names reloaded and the grid rows
    ''' repopulated. The grid's current row is reset to the first row in either case.
    ''' </summary>
    Private Sub btnEditGcAssignemnt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssignGc.Click
        Dim sgsID As Short
        Try
            sgsID = CType(lstSpuGa.SelectedValue, Short)
            gcAssign = New ucGCE.frmGCAssignment(sgsID)
            gcAssign.ShowDialog()
            If ucGCE.ucGcAss.commited Then
                GeneratedDataset.GCClassifierNameForm.GetInstance.LoadDataSet()
                gcPro.populateDataTableClassifierNameRowValue(sgsID)
                
            End If
            dgGcTab_2.CurrentRowIndex = 0
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub

    ''' <summary>
    ''' The editable check uses the group scenario selected in lstSpuGa. Confirming the edit of a
    ''' processed record raises EventResetSimulation, just as for runs.
    ''' </summary>
    Private Sub btnEditSgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditSgs.Click

        Dim isEditable As Boolean
        Dim myResult As DialogResult

        'give user the warning for edit and give the go ahead. 

        isEditable = ProjectStatus.ProjectStatus.isSPUGroupGrowthAssumptionEditable(CType(lstSpuGa.SelectedValue, Short))

        If Not isEditable Then
            myResult = MessageBox.Show(String.Format(StringUtilities.GetStringResource("NonEditableRecord"), StringUtilities.GetStringResource("SPUGroupGrowth")), StringUtilities.GetStringResource("AddUpdateMsgBoxTitleSPUGroupGrowth"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
            If myResult = DialogResult.No Then
                Return
            Else
                RaiseEvent EventResetSimulation()
            End If
        End If

        doingEdit = True
        enableEditSga()
      
    End Sub

    ''' <summary>
    ''' Deletes the group scenario selected in lstSpuGa after confirmation. The warning text depends
    ''' on whether ProjectStatus reports it as editable.
    ''' </summary>
    Private Sub btnDelSgs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSgs.Click

        Try
            Dim delKey As Short
            Dim myResult As DialogResult
            Dim isEditable As Boolean


            delKey = CType(lstSpuGa.SelectedValue, Short)

            isEditable = ProjectStatus.ProjectStatus.isSPUGroupGrowthAssumptionEditable(Convert.ToInt32(delKey))


            If Not isEditable Then
                myResult = MessageBox.Show(String.Format(StringUtilities.GetStringResource("ConfirmDeleteProcessedRecord"), StringUtilities.GetStringResource("SPUGroupGrowth")), StringUtilities.GetStringResource("DeleteConfirmTitleSPUGroupGrowth"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If myResult = DialogResult.No Then
                    Return
                Else
                    DeleteSPUGrowthAssumption(delKey)
                End If
            Else
                myResult = MessageBox.Show(String.Format(StringUtilities.GetStringResource("ConfirmDeleteUnProcessedRecord"), StringUtilities.GetStringResource("SPUGroupGrowth")), StringUtilities.GetStringResource("DeleteConfirmTitleSPUGroupGrowth"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If myResult = DialogResult.Yes Then
                    DeleteSPUGrowthAssumption(delKey)
                End If
            End If

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub

    ''' <summary>
    ''' Recording the choice makes later tree rebuilds expand the tree again.
    ''' </summary>
    Private Sub MenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem1.Click
        'Expand All
        trvGrowth.ExpandAll()
        expandAll = True

    End Sub

    ''' <summary>
    ''' Clearing the flag stops later rebuilds from expanding the tree.
    ''' </summary>
    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        'Collapse All
        trvGrowth.CollapseAll()
        expandAll = False
    End Sub

    ''' <summary>
    ''' Loads the selected group scenario's name, description and SPU group into the tab, and its
    ''' classifier rows into the grid. A selected value of 0, or one that converts to 0, is ignored.
    ''' The tab handler also calls this method directly, with Nothing arguments, to force the
    ''' refresh.
    ''' </summary>
    Private Sub lstSpuGa_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstSpuGa.SelectedIndexChanged
        If Not okToHandleIndexChanges Then Return
        Try

            Dim sgsId As Short
            sgsId = CType(lstSpuGa.SelectedValue, Short)
            If okToHandleIndexChanges AndAlso sgsId > 0 Then
                Dim sgsDr As GeneratedDataset.SPUGroupGrowthScenarioData.tblSPUGroupGrowthScenarioRow
                sgsDr = GeneratedDataset.SPUGroupGrowthScenarioForm.Table.FindBySPUGroupGrowthScenarioID(sgsId)
                txtSpuGcNameGcTab_2.Text = sgsDr.Name
                txtSpuGsDesGcTab_2.Text = sgsDr.Description
                cbSpuGrpGcTab_2.SelectedValue = sgsDr.SPUGroupID
                gcPro.populateDataTableClassifierNameRowValue(sgsId)

            End If

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub

    ''' <summary>
    ''' Clearing the selection and then setting it back raises the change handler even when the same
    ''' item stays selected, so the stored values replace any unsaved edits in the fields. As with
    ''' runs, the close event is raised only when no add or edit was in progress.
    ''' </summary>
    Private Sub btnCancelSGA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelSgs.Click
        Try


            Dim sgsid As Short
            sgsid = CType(lstSpuGa.SelectedValue, Short)
            lstSpuGa.SelectedIndex = -1
            lstSpuGa.SelectedValue = sgsid
            errPro.SetError(txtSpuGcNameGcTab_2, "")

            disableEditSga()
            If addNewInProgress Then
                addNewInProgress = False
            ElseIf doingEdit Then
                doingEdit = False
            Else
                RaiseEvent CloseGCAssumptionComposer()
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try

    End Sub

    ''' <summary>
    ''' On the group tab it restores lastSelectedSgsId, or falls back to the first list item when
    ''' that ID is 0. It then calls the list handler directly so that the fields and the grid are
    ''' refreshed even if the selection did not change. On the run tab it refreshes the applied and
    ''' available lists.
    ''' </summary>
    Private Sub tbCtlGrowthScenario_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbCtlGrowthScenario.SelectedIndexChanged
        If Not okToHandleIndexChanges Then Return
        '1 to retain the sgs's highlighted node. 
        '2 to call gcPro.populateDataTableClassifierNameRowValue so as to retain the gridview data.
        Try
            Dim sgsid As Integer
            If tbCtlGrowthScenario.SelectedIndex = 1 Then
                sgsid = lastSelectedSgsId
                lstSpuGa.SelectedIndex = -1
                If Not sgsid = Nothing Then
                    lstSpuGa.SelectedValue = sgsid
                Else
                    lstSpuGa.SelectedIndex = 0
                    lastSelectedSgsId = CType(lstSpuGa.SelectedValue, Short)
                End If
                lstSpuGa_SelectedIndexChanged(Nothing, Nothing)

            Else
                displaySGSAssociation()
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub

    ''' <summary>
    ''' Requires a non-blank numeric value. Setting e.Cancel keeps the focus in the box until the
    ''' value passes. The value is read into updateOrSaveRgsRecord but is not passed to AddRow or
    ''' UpdateRow there.
    ''' </summary>
    Private Sub txtGMulGcTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtGMulGcTab_1.Validating
        Try
            If txtGMulGcTab_1.Text.Trim = "" Or Not IsNumeric(txtGMulGcTab_1.Text.Trim) Then
                errPro.SetError(txtGMulGcTab_1, StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                errPro.SetError(txtGMulGcTab_1, "")
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub

    ''' <summary>
    ''' An empty name shows an error but does not cancel validation, so the focus can still leave
    ''' the box. During an add, a valid name enables Save.
    ''' </summary>
    Private Sub txtRgsNameGcTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtRgsNameGcTab_1.Validating
        Try
            If Len(txtRgsNameGcTab_1.Text.Trim) = 0 Then
                errPro.SetError(txtRgsNameGcTab_1, StringUtilities.GetStringResource("EnterRecordName"))
            Else
                errPro.SetError(txtRgsNameGcTab_1, "")
                If addNewInProgress Then
                    btnSaveRgc.Enabled = True
                End If
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub

    ''' <summary>
    ''' Works the same way as the run name check, but for the group tab's name and Save button.
    ''' </summary>
    Private Sub txtSpuGcNameGcTab_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtSpuGcNameGcTab_2.Validating
        Try
            If Len(txtSpuGcNameGcTab_2.Text.Trim) = 0 Then
                errPro.SetError(txtSpuGcNameGcTab_2, StringUtilities.GetStringResource("EnterRecordName"))
            Else
                errPro.SetError(txtSpuGcNameGcTab_2, "")
                If addNewInProgress Then
                    btnSaveSgs.Enabled = True
                End If
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.ErrorException)
        End Try
    End Sub
    ''' <summary>
    ''' Exposes okToClose to code outside the form.
    ''' </summary>
    Public Property AllowClose() As Boolean
        Get
            Return Me.okToClose
        End Get
        Set(ByVal Value As Boolean)
            Me.okToClose = Value
        End Set
    End Property

    ''' <summary>
    ''' The index-change handlers run only while the form is visible, so binding changes made to a
    ''' hidden form do not trigger them.
    ''' </summary>
    Private Sub FrmGCAssumptionComposer_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            okToHandleIndexChanges = True
        Else
            okToHandleIndexChanges = False
        End If
    End Sub

    ''' <summary>
    ''' Clearing the shared instance makes getInstance build a new form instead of returning a
    ''' disposed one.
    ''' </summary>
    Private Sub FrmGCAssumptionComposer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Disposed
        _theInstance = Nothing
    End Sub
End Class
