' Windows Forms composer for biomass turnover assumption sets. It lists the rows of the
' RunBiomassTurnoverScenarioForm table and shows the per-species turnover parameters from the
' lookup table for the chosen set and species, using species type IDs 1 and 2 only. Users can add,
' copy, edit and delete sets and change their parameters. The form is a single instance:
' getInstance builds it and Disposed clears it. The shared selBioTurnId and the addingNew,
' doingCopy and doingEdit flags steer Save and Cancel, and okToHandleIndexChanges gates the list
' and species handlers. Saved and deleted sets are mirrored into [Global].Options, and the host is
' told to close or reset the simulation through the two events.
Imports Logger
Imports ArchiveIndexDataset.SpeciesTypeDefaultData
Imports System.Threading

Public Class FrmBioTurnoverComposer
    ''' <summary>
    ''' ID of the set currently shown, narrowed to Short from the list's SelectedValue; the edit,
    ''' delete, copy and parameter update paths all read it, so it must be current before they run.
    ''' </summary>
    Private selBioTurnId As Short
    ''' <summary>
    ''' Set by Add and Copy and cleared in addOrUpdateRunBioTurnRecord's Finally; together with
    ''' doingEdit it tells Save whether to insert or update and tells Cancel whether to end an edit
    ''' or close the composer.
    ''' </summary>
    Private addingNew As Boolean
    ''' <summary>
    ''' True only for the length of one btnCopy_Click, where it makes the saved name carry the copy
    ''' prefix and the parameters come from the source set.
    ''' </summary>
    Private doingCopy As Boolean
    Private doingEdit As Boolean
    ''' <summary>
    ''' Single shared form returned by getInstance; reset to Nothing when the form is disposed so
    ''' the next call builds a fresh one.
    ''' </summary>
    Private Shared _theInstance As FrmBioTurnoverComposer
    ''' <summary>
    ''' Backing value for AllowClose; within this class it is only stored and returned.
    ''' </summary>
    Private okToClose As Boolean

    ''' <summary>
    ''' Starts False so the selection changes raised while InitializeComponent and BindingControls
    ''' run are ignored; the constructor turns it on afterwards, and VisibleChanged then tracks
    ''' whether the form is shown.
    ''' </summary>
    Private okToHandleIndexChanges As Boolean = False
    ''' <summary>
    ''' Holds the table's DefaultView, which is one shared view per DataTable, so the RowFilter set
    ''' on it also applies to anything else bound to that default view.
    ''' </summary>
    Private dvSpecies As DataView

    ''' <summary>
    ''' Two-way maps between the species name shown in cbSpecies and its species type ID; the combo
    ''' holds plain names, so these are the only link back to IDs. Dictionary.Add throws on a
    ''' repeated name or ID.
    ''' </summary>
    Private SpeciesTypeNameToSpeciesTypeIDLookup As New Dictionary(Of String, Integer)
    Private SpeciesTypeIDToSpeciesTypeNameLookup As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' Raised by Cancel only when neither an add nor an edit is in progress, that is when the
    ''' button reads Close.
    ''' </summary>
    Public Event CloseBioTurnoverAssumptionComposer()
    ''' <summary>
    ''' Raised when the user agrees to edit or change parameters of a set that ProjectStatus reports
    ''' as not editable; delete asks too but does not raise it.
    ''' </summary>
    Public Event EventResetSimulation()

    Private Sub New()
        ' The UI culture is set before InitializeComponent so resources loaded by the designer
        ' code and by GetStringResource use that culture.
        Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci
        InitializeComponent()
        BindingControls()
        okToHandleIndexChanges = True
        setToolTips()

        ' Binding selected index 0 while the flag was still False, so the handler is called by
        ' hand here to load the first set's name, description and parameters; it does not use
        ' sender or e, so Nothing is passed.
        lstBioTurn_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Lazy creation with no locking, so it should only be called from the UI thread.
    ''' </summary>
    Public Shared Function getInstance() As FrmBioTurnoverComposer
        If _theInstance Is Nothing Then
            _theInstance = New FrmBioTurnoverComposer
        End If
        Return _theInstance
    End Function

    ''' <summary>
    ''' Fills cbSpecies and both lookups from the species type rows that pass the filter, then binds
    ''' lstBioTurn to the scenario table with Name shown and the scenario ID as value.
    ''' </summary>
    Private Sub BindingControls()
        SpeciesTypeNameToSpeciesTypeIDLookup.Clear()
        SpeciesTypeIDToSpeciesTypeNameLookup.Clear()

        dvSpecies = GeneratedDataset.SpeciesTypeForm.Table.DefaultView
        ' Only species type IDs 1 and 2 reach the combo and the lookups, which matches the two
        ' rows displayBioTurnoverParameters seeds.
        dvSpecies.RowFilter = "SpeciesTypeID in (1, 2)"
        For Each drv As DataRowView In dvSpecies
            Dim id As Integer = Convert.ToInt32(drv("SpeciesTypeID"))
            Dim name As String = drv("SpeciesTypeName").ToString
            cbSpecies.Items.Add(name)
            SpeciesTypeIDToSpeciesTypeNameLookup.Add(id, name)
            SpeciesTypeNameToSpeciesTypeIDLookup.Add(name, id)
        Next


        lstBioTurn.DataSource = GeneratedDataset.RunBiomassTurnoverScenarioForm.Table
        lstBioTurn.DisplayMember = "Name"
        lstBioTurn.ValueMember = "RunBiomassTurnoverScenarioID"
        ' Setting -1 before 0 makes the move to 0 a real change even if 0 was already selected, so
        ' SelectedIndexChanged is raised; an empty table leaves the list with no selection.
        If lstBioTurn.Items.Count > 0 Then
            lstBioTurn.SelectedIndex = -1
            lstBioTurn.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Clearing DataSource and binding the table again makes the list rebuild its items after
    ''' RefreshBiomassTurnoverDs; the display and value members are set again after the rebind.
    ''' </summary>
    Private Sub UpdateBindingAfterDeleting()
        lstBioTurn.DataSource = Nothing
        lstBioTurn.DataSource = GeneratedDataset.RunBiomassTurnoverScenarioForm.Table
        lstBioTurn.DisplayMember = "Name"
        lstBioTurn.ValueMember = "RunBiomassTurnoverScenarioID"
    End Sub


    ''' <summary>
    ''' Shows the parameters for the given set and the species chosen in cbSpecies. Fields are
    ''' cleared first, so on an early exit or any error the boxes stay empty rather than showing
    ''' another set's values. A missing lookup row for the pair is seeded before display.
    ''' </summary>
    Private Sub displayBioTurnoverParameters(ByVal selBioTurnId As Short)

        resetFields()

        Try
            ' The check comes after resetFields, so a hidden form still has its boxes cleared but
            ' no lookup or seeding happens.
            If okToHandleIndexChanges = False Then Exit Sub

            ' With no species chosen yet, the first loaded name is used; an empty combo makes
            ' Items(0) throw and the Catch logs it.
            If cbSpecies.SelectedItem Is Nothing Then
                cbSpecies.SelectedItem = cbSpecies.Items(0)
            End If

            Dim row As GeneratedDataset.RunBiomassTurnoverScenarioLookupData.tblRunBiomassTurnoverScenarioLookupRow

            ' The Integer ID from the lookup is narrowed to Short to match the lookup table's key
            ' type.
            Dim speciesID As Short = SpeciesTypeNameToSpeciesTypeIDLookup(cbSpecies.SelectedItem.ToString)

            ' The lookup table is keyed by the pair (set ID, species ID); with set 3 and species 2
            ' this finds the row for set 3 and species 2, or Nothing.
            row = GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.Table.FindByRunBiomassTurnoverScenarioIDSpeciesID(selBioTurnId, speciesID)
            If row Is Nothing Then
                ' When the pair is missing, rows for both species 1 and 2 are added with the same
                ' fixed values, passed in the same order as the default and copy paths use, and
                ' the row is searched for again.
                GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.AddRow(selBioTurnId, 1, 0.25, 0.02, 0.0, 0.641, 1.0, 0.0, 0.0, True)
                GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.AddRow(selBioTurnId, 2, 0.25, 0.02, 0.0, 0.641, 1.0, 0.0, 0.0, True)

                row = GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.Table.FindByRunBiomassTurnoverScenarioIDSpeciesID(selBioTurnId, speciesID)

            End If

            ' The Single values are turned into text implicitly, using the current culture set in
            ' the constructor.
            CoarseRootTurnProp.Text = row.CoarseRootTurnProp
            FineRootTurnPropIntercept.Text = row.FineRootTurnPropIntercept
            FineRootTurnPropSlope.Text = row.FineRootTurnPropSlope
            HwoodDecayMultiplier.Text = row.HwoodDecayMultiplier
            SlopeRootToTotal.Text = row.SlopeRootToTotal
            InterceptRootToTotal.Text = row.InterceptRootToTotal
            BranchesToBranchSnag.Text = row.BranchesToBranchSnag

        Catch ex As System.Exception
            ' Errors are only logged at Information level; the user sees empty fields.
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    Private Sub resetFields()
        Try
            CoarseRootTurnProp.Text = ""
            FineRootTurnPropIntercept.Text = ""
            FineRootTurnPropSlope.Text = ""
            HwoodDecayMultiplier.Text = ""
            SlopeRootToTotal.Text = ""
            InterceptRootToTotal.Text = ""
            BranchesToBranchSnag.Text = ""
        Catch ex As System.Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the name and description of a new, copied or edited set, then for new sets creates
    ''' their parameter rows and records the set in Options before selecting it in the list.
    ''' </summary>
    Private Sub addOrUpdateRunBioTurnRecord()
        Try
            Dim Name As String
            Dim Description As String
            Dim ID As Short

            Name = txtName.Text.Trim()
            If doingCopy Then
                ' A copy takes the shown set's name with the localized CopyOf text and a space in
                ' front, for example CopyOf text, space, Base.
                Name = [Global].StringUtilities.GetStringResource("CopyOf") & " " & Name
            End If
            ' An empty name gets a fixed default, and a name over 150 characters keeps its first
            ' 150.
            If Len(Name) = 0 Then
                Name = "New biomass turnover assumption"
            ElseIf Len(Name) > 150 Then
                Name = Name.Substring(0, 150)
            End If

            Description = txtDesc.Text.Trim()
            ' An empty description gets the localized default text and today's short date; a
            ' 300-character description keeps its first 254 characters.
            If Len(Description) = 0 Then
                Description = [Global].StringUtilities.GetStringResource("ACCreatedOnDefaultDescription") & " " & Now.ToShortDateString
            ElseIf Len(Description) > 255 Then
                Description = Description.Substring(0, 254)
            End If

            ' ID starts at 0 and is passed to AddRow; the later steps use whatever value ID holds
            ' after that call.
            ID = 0

            Dim success As Boolean
            If addingNew Then
                success = GeneratedDataset.RunBiomassTurnoverScenarioForm.AddRow(ID, Name, Description)
            Else
                ID = selBioTurnId
                success = GeneratedDataset.RunBiomassTurnoverScenarioForm.UpdateRow(ID, Name, Description)
            End If

            ' The add or update outcome is reported to the user in both the success and failure
            ' cases.
            AssumptionUtils.displayAddUpdateMessage(True, success, addingNew, "run biomass turnover", "Run Biomass Turnover")

            If success Then
                If addingNew Then
                    ' Parameters must be created while selBioTurnId still names the source set,
                    ' because selecting the new ID at the end of this method changes it through
                    ' the list handler.
                    If Not doingCopy Then
                        setDefaultBioTurnoverParas(ID)
                    Else
                        copyBioTurnoverParas(selBioTurnId, ID)
                    End If
                End If

                ' Only a successful save is written to the shared Options under the biomass
                ' turnover key and saved at once.
                Dim opt As [Global].Options = [Global].Options.getInstance("", True)
                opt.addAsummptionValue(DbXmlUtilities.XmlUtil.BIOMASS_TURNOVER, ID, Name)
                opt.save()
            End If

            ' Selecting the saved ID raises the list handler, which reloads the name, description
            ' and parameters from the table.
            lstBioTurn.SelectedValue = ID
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        Finally
            ' Cleared even when an exception was logged, so a failed save does not leave the form
            ' in add mode.
            addingNew = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes the seven text boxes back into the lookup row for the shown set and chosen species.
    ''' </summary>
    Private Sub updateBioTurnParameters()
        Try

            Dim branchesToBranchSnagValue As Single
            Dim coarseRootTurnPropValue As Single
            Dim fineRootTurnPropInterceptValue As Single
            Dim fineRootTurnPropSlopeValue As Single
            Dim hwoodDecayMultiplierValue As Single
            Dim interceptRootToTotalValue As Single
            Dim slopeRootToTotalValue As Single
            Dim speciesID As Short

            ' A combo with no selection makes ToString throw here, before any value is read.
            speciesID = SpeciesTypeNameToSpeciesTypeIDLookup(cbSpecies.SelectedItem.ToString)

            ' Each text is converted to Single implicitly; text that is not a number throws, which
            ' the Catch logs and rethrows.
            coarseRootTurnPropValue = CoarseRootTurnProp.Text
            fineRootTurnPropInterceptValue = FineRootTurnPropIntercept.Text
            fineRootTurnPropSlopeValue = FineRootTurnPropSlope.Text
            hwoodDecayMultiplierValue = HwoodDecayMultiplier.Text
            slopeRootToTotalValue = SlopeRootToTotal.Text
            interceptRootToTotalValue = InterceptRootToTotal.Text
            branchesToBranchSnagValue = BranchesToBranchSnag.Text

            ' UpdateRow takes the branch value first and the coarse-root value second, the same
            ' order AddRow uses, which differs from the order of the text boxes on screen.
            GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.UpdateRow(selBioTurnId, speciesID, branchesToBranchSnagValue, coarseRootTurnPropValue, fineRootTurnPropInterceptValue, _
                                                        fineRootTurnPropSlopeValue, hwoodDecayMultiplierValue, interceptRootToTotalValue, slopeRootToTotalValue)
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
            ' Rethrowing lets btnUpdate_Click skip disableEditParas when the write fails.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Selects in cbSpecies the species of the first lookup row found for the given set; the row's
    ''' Short species ID widens to the Integer key of the ID-to-name lookup, and an ID missing from
    ''' that lookup throws and is logged.
    ''' </summary>
    Private Sub setFirstAssociatedSpecice(ByVal selBioTurnId As Integer)
        Try
            Dim rows As DataRow()
            Dim filter As String

            filter = "RunBiomassTurnoverScenarioID = " & selBioTurnId
            rows = GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.Table.Select(filter)
            If rows.Length > 0 Then
                cbSpecies.SelectedItem = SpeciesTypeIDToSpeciesTypeNameLookup(CShort(rows(0).Item("SpeciesID")))
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try

    End Sub


    ''' <summary>
    ''' Gives a new set one lookup row per species type, copying each value from the archive default
    ''' row that the species type points to through DefaultSpeciesTypeID.
    ''' </summary>
    Private Sub setDefaultBioTurnoverParas(ByVal bioTurnId As Short)
        Try
            Dim rowSpeciesTypeDefault As tblSpeciesTypeDefaultRow
            Dim worked As Boolean
            Dim selSpeciesTypeDefaultID As Integer
            Dim selSpeciesTypeID As Integer
            Dim speciesTypeRow As GeneratedDataset.SpeciesTypeData.tblSpeciesTypeRow

            ' Table.Rows is not affected by the RowFilter on the default view, so every species
            ' type is visited, not just IDs 1 and 2.
            For Each speciesTypeRow In GeneratedDataset.SpeciesTypeForm.Table.Rows
                selSpeciesTypeID = speciesTypeRow.SpeciesTypeID
                selSpeciesTypeDefaultID = speciesTypeRow.DefaultSpeciesTypeID
                rowSpeciesTypeDefault = ArchiveIndexDataset.SpeciesTypeDefaultForm.Table.FindBySpeciesTypeID(selSpeciesTypeDefaultID)

                ' A species type without a matching default row gets no lookup row, and a failed
                ' AddRow is logged without stopping the remaining species.
                If Not rowSpeciesTypeDefault Is Nothing Then
                    Try
                        worked = GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.AddRow(bioTurnId, CShort(selSpeciesTypeID), rowSpeciesTypeDefault.BranchesToBranchSnag, _
                                                                                 rowSpeciesTypeDefault.CoarseRootTurnProp, rowSpeciesTypeDefault.FineRootTurnPropIntercept, _
                                                                                 rowSpeciesTypeDefault.FineRootTurnPropSlope, rowSpeciesTypeDefault.HwoodDecayMultiplier, rowSpeciesTypeDefault.InterceptRootToTotal, rowSpeciesTypeDefault.SlopeRootToTotal, False)
                    Catch ex As Exception
                        Logger.Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
                    End Try

                End If
            Next
            ' The lookup dataset is written once after all rows are added.
            GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.GetInstance().UpdateDataSet()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Duplicates every lookup row of the source set under the new set's ID, species by species,
    ''' then writes the dataset once.
    ''' </summary>
    Private Sub copyBioTurnoverParas(ByVal lastSelBioTurnId As Short, ByVal bioTurnId As Short)
        Try
            Dim row As GeneratedDataset.RunBiomassTurnoverScenarioLookupData.tblRunBiomassTurnoverScenarioLookupRow
            Dim i As Integer

            ' The filter is built from the numeric ID, for example RunBiomassTurnoverScenarioID =
            ' 4.
            Dim rows As DataRow() = GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.Table.Select("RunBiomassTurnoverScenarioID = " & lastSelBioTurnId)


            For i = 0 To rows.Length - 1
                ' Each untyped DataRow from Select is implicitly cast to the typed lookup row to
                ' reach its named columns.
                row = rows(i)
                ' A row that fails to copy is logged and skipped, so the copy can end with fewer
                ' species than the source.
                Try
                    GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.AddRow(bioTurnId, row.SpeciesID, row.BranchesToBranchSnag, _
                                                                                          row.CoarseRootTurnProp, row.FineRootTurnPropIntercept, _
                                                                                          row.FineRootTurnPropSlope, row.HwoodDecayMultiplier, _
                                                                                          row.InterceptRootToTotal, row.SlopeRootToTotal, False)
                Catch ex As Exception
                    Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
                End Try
            Next
            GeneratedDataset.RunBiomassTurnoverScenarioLookupForm.GetInstance().UpdateDataSet()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the name and description into edit mode and locks Add, Copy, Edit and Delete so only
    ''' Save or Cancel can end it; the Cancel button is relabelled Cancel.
    ''' </summary>
    Private Sub enableEditBioTurn()
        Try
            txtName.ReadOnly = False
            txtDesc.ReadOnly = False
            btnAdd.Enabled = False
            btnCopy.Enabled = False
            btnEdit.Enabled = False
            btnDelete.Enabled = False
            btnSave.Enabled = True
            txtName.Focus()
            btnCancel.Text = [Global].StringUtilities.GetStringResource("Cancel")

            ' For a new set the boxes are emptied so the user does not start from the shown set's
            ' text.
            If addingNew Then
                txtName.Text = Nothing
                txtDesc.Text = Nothing
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Leaves name and description edit mode; relabelling Cancel to Close matches btnCancel_Click,
    ''' which closes the composer when no add or edit flag is set.
    ''' </summary>
    Private Sub disableEditBioTurn()
        Try
            txtName.ReadOnly = True
            txtDesc.ReadOnly = True
            btnAdd.Enabled = True
            btnDelete.Enabled = True
            btnCopy.Enabled = True
            btnEdit.Enabled = True
            btnSave.Enabled = False
            btnCancel.Text = [Global].StringUtilities.GetStringResource("Close")

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Makes the seven parameter boxes editable; btnUpdate is enabled separately by
    ''' btnEditPar_Click.
    ''' </summary>
    Private Sub enableEditParas()
        Try
            CoarseRootTurnProp.ReadOnly = False
            FineRootTurnPropIntercept.ReadOnly = False
            FineRootTurnPropSlope.ReadOnly = False
            HwoodDecayMultiplier.ReadOnly = False
            SlopeRootToTotal.ReadOnly = False
            InterceptRootToTotal.ReadOnly = False
            BranchesToBranchSnag.ReadOnly = False

        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try

    End Sub

    ''' <summary>
    ''' Locks the parameter boxes and also disables btnUpdate, so a new parameter edit needs
    ''' btnEditPar again.
    ''' </summary>
    Private Sub disableEditParas()
        Try
            CoarseRootTurnProp.ReadOnly = True
            FineRootTurnPropIntercept.ReadOnly = True
            FineRootTurnPropSlope.ReadOnly = True
            HwoodDecayMultiplier.ReadOnly = True
            SlopeRootToTotal.ReadOnly = True
            InterceptRootToTotal.ReadOnly = True
            BranchesToBranchSnag.ReadOnly = True

            btnUpdate.Enabled = False
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try

    End Sub


    ''' <summary>
    ''' Each tip fills a per-action template with a record-type word, using RunBioConvert for the
    ''' set buttons and BiomassTurnover for the parameter buttons.
    ''' </summary>
    Private Sub setToolTips()
        Try
            AssumptionUtils.setToolTip(tips, btnAdd, String.Format([Global].StringUtilities.GetStringResource("AddNewTip"), [Global].StringUtilities.GetStringResource("RunBioConvert")))
            AssumptionUtils.setToolTip(tips, btnCopy, String.Format([Global].StringUtilities.GetStringResource("CopyTip"), [Global].StringUtilities.GetStringResource("RunBioConvert")))
            AssumptionUtils.setToolTip(tips, btnEdit, String.Format([Global].StringUtilities.GetStringResource("EditTip"), [Global].StringUtilities.GetStringResource("RunBioConvert")))
            AssumptionUtils.setToolTip(tips, btnDelete, String.Format([Global].StringUtilities.GetStringResource("DeleteTip"), [Global].StringUtilities.GetStringResource("RunBioConvert")))
            AssumptionUtils.setToolTip(tips, btnSave, String.Format([Global].StringUtilities.GetStringResource("SaveTip"), [Global].StringUtilities.GetStringResource("RunBioConvert")))
            AssumptionUtils.setToolTip(tips, btnCancel, String.Format([Global].StringUtilities.GetStringResource("CancelTip"), [Global].StringUtilities.GetStringResource("RunBioConvert")))
            AssumptionUtils.setToolTip(tips, btnEditPar, String.Format([Global].StringUtilities.GetStringResource("EnableEditPars"), [Global].StringUtilities.GetStringResource("BiomassTurnover")))
            AssumptionUtils.setToolTip(tips, btnUpdate, String.Format([Global].StringUtilities.GetStringResource("UpdatePars"), [Global].StringUtilities.GetStringResource("BiomassTurnover")))
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub


#Region "Events"

#Region "For Data Grid Control"

    Private Sub lstBioTurn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstBioTurn.SelectedIndexChanged
        Try
            ' With nothing selected (a project without biomass turnover assumptions) there is no
            ' row to show.
            If okToHandleIndexChanges AndAlso lstBioTurn.SelectedIndex <> -1 Then
                ' SelectedValue is narrowed to Short implicitly.
                selBioTurnId = lstBioTurn.SelectedValue
                ' FindByRunBiomassTurnoverScenarioID returns Nothing for an ID not in the table,
                ' and reading Name then throws; the Catch logs it and nothing further is shown.
                txtName.Text = GeneratedDataset.RunBiomassTurnoverScenarioForm.Table.FindByRunBiomassTurnoverScenarioID(selBioTurnId).Name
                txtDesc.Text = GeneratedDataset.RunBiomassTurnoverScenarioForm.Table.FindByRunBiomassTurnoverScenarioID(selBioTurnId).Description
                displayBioTurnoverParameters(selBioTurnId)
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

#End Region


#Region "For btnAdd"

    ''' <summary>
    ''' No row is created here; the set is only inserted when Save is pressed.
    ''' </summary>
    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        addingNew = True
        enableEditBioTurn()
    End Sub

#End Region

#Region "for btnCopy"

    ''' <summary>
    ''' A copy is saved at once from the shown set's name and description, with no edit step, and
    ''' both flags are reset afterwards.
    ''' </summary>
    Private Sub btnCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        addingNew = True
        doingCopy = True
        addOrUpdateRunBioTurnRecord()
        addingNew = False
        doingCopy = False
    End Sub

#End Region

#Region "for btnEdit"

    Private Sub btnEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEdit.Click
        Dim isEditable As Boolean
        ' Editing a set that ProjectStatus marks as not editable needs confirmation; No, the
        ' default button, stops here, while Yes raises EventResetSimulation and goes on to edit.
        isEditable = ProjectStatus.ProjectStatus.isBiomassTurnoverAssumptionEditable(selBioTurnId)
        If Not isEditable Then
            Dim StrMsg As String = String.Format([Global].StringUtilities.GetStringResource("NonEditableRecord"), [Global].StringUtilities.GetStringResource("RunBioTurnover"))
            Dim StrTitle As String = [Global].StringUtilities.GetStringResource("AddUpdateMsgBoxTitleRunBioTurnover")

            If MessageBox.Show(StrMsg, StrTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
            RaiseEvent EventResetSimulation()
        End If
        doingEdit = True
        enableEditBioTurn()
    End Sub

#End Region

#Region "for btnDelete"

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            ' The ID is captured first because rebinding the list after a delete can change
            ' selBioTurnId through the list handler.
            Dim selID As Short = selBioTurnId
            Dim isEditable As Boolean
            isEditable = ProjectStatus.ProjectStatus.isBiomassTurnoverAssumptionEditable(selID)
            ' Both branches delete the same way and differ only in the confirmation text; a
            ' DeleteRow that returns False is reported as blocked by a foreign key constraint.
            If Not isEditable Then
                Dim StrMsg As String = String.Format([Global].StringUtilities.GetStringResource("ConfirmDeleteProcessedRecord"), [Global].StringUtilities.GetStringResource("RunBioTurnover"))
                Dim StrTitle As String = [Global].StringUtilities.GetStringResource("DeleteConfirmTitleRunBioTurnover")

                If MessageBox.Show(StrMsg, StrTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then Exit Sub
                If (GeneratedDataset.RunBiomassTurnoverScenarioForm.DeleteRow(selID)) Then
                    ' After a delete the dataset is refreshed, the list is rebound, and the set is
                    ' removed from Options and saved.
                    GeneratedDataset.RefreshAll.RefreshBiomassTurnoverDs()
                    UpdateBindingAfterDeleting()
                    Dim opt As [Global].Options = [Global].Options.getInstance("", True)
                    opt.delAssumptionValue(DbXmlUtilities.XmlUtil.BIOMASS_TURNOVER, selID)
                    opt.save()
                Else
                    MessageBox.Show([Global].StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), String.Format([Global].StringUtilities.GetStringResource("FailedToDelete"), [Global].StringUtilities.GetStringResource("RunBioTurnover")), MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Log.WriteLine([Global].StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), EnumModule.LogIcons.Information)
                End If
            Else
                If MessageBox.Show(String.Format([Global].StringUtilities.GetStringResource("ConfirmDeleteUnProcessedRecord"), [Global].StringUtilities.GetStringResource("RunBioTurnover")), [Global].StringUtilities.GetStringResource("DeleteConfirmTitleRunBioTurnover"), System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                    If (GeneratedDataset.RunBiomassTurnoverScenarioForm.DeleteRow(selID)) Then
                        GeneratedDataset.RefreshAll.RefreshBiomassTurnoverDs()
                        UpdateBindingAfterDeleting()
                        Dim opt As [Global].Options = [Global].Options.getInstance("", True)
                        opt.delAssumptionValue(DbXmlUtilities.XmlUtil.BIOMASS_TURNOVER, selID)
                        opt.save()
                    Else
                        MessageBox.Show([Global].StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), String.Format([Global].StringUtilities.GetStringResource("FailedToDelete"), [Global].StringUtilities.GetStringResource("RunBioTurnover")), MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Log.WriteLine([Global].StringUtilities.GetStringResource("RecordDeleteFailedDuetoForeignKeyConstraint"), EnumModule.LogIcons.Information)
                    End If
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

#End Region

#Region "for btnSave"

    ''' <summary>
    ''' A new set is saved without asking; an edit is saved only after a Yes, but edit mode ends
    ''' either way.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If addingNew Then
                addOrUpdateRunBioTurnRecord()
                addingNew = False
            Else
                Dim strText As String
                strText = String.Format([Global].StringUtilities.GetStringResource("ConfirmUpdateRecord"), [Global].StringUtilities.GetStringResource("ACrunBiomassTurnover"))
                Dim strCaption As String = [Global].StringUtilities.GetStringResource("AddUpdateMsgBoxTitleACrunBiomassTurnover")

                Dim result As DialogResult = MessageBox.Show(strText, strCaption, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
                If result = System.Windows.Forms.DialogResult.Yes Then
                    addOrUpdateRunBioTurnRecord()
                End If
                doingEdit = False
            End If
            disableEditBioTurn()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

#End Region

#Region "for btnCancel"

    Private Sub btnCancel_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            Dim selID As Short
            selID = selBioTurnId
            ' Setting -1 then the saved ID forces a reselect, so the list handler reloads the
            ' stored name and description over any typed text.
            lstBioTurn.SelectedIndex = -1
            lstBioTurn.SelectedValue = selID
            err.SetError(txtName, "")
            disableEditBioTurn()

            ' Cancel first ends an add or an edit; only when neither is in progress does it close
            ' the composer.
            If addingNew Then
                addingNew = False
            ElseIf doingEdit Then
                doingEdit = False
            Else
                RaiseEvent CloseBioTurnoverAssumptionComposer()
            End If


        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

#End Region

#Region "for cbSpecies"

    Private Sub cbSpecies_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        displayBioTurnoverParameters(selBioTurnId)
    End Sub

#End Region

#Region "for btnUpdate"

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try
            ' No is the default button; the update runs only on Yes.
            If MessageBox.Show(String.Format([Global].StringUtilities.GetStringResource("UpdateParameters"), [Global].StringUtilities.GetStringResource("ACbiomassTurnover")), String.Format([Global].StringUtilities.GetStringResource("UpdateParametersTitle"), [Global].StringUtilities.GetStringResource("ACbiomassTurnover")), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                updateBioTurnParameters()
            End If
            ' Editing is turned off whether or not the update was confirmed, but stays on when the
            ' update fails. Declined text stays
            ' on screen until the set or species changes.
            disableEditParas()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

#End Region

#Region "for btnEditPar"

    Private Sub btnEditPar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditPar.Click
        Dim selID As Short = selBioTurnId
        Dim isEditable As Boolean
        ' Same editability check as btnEdit_Click, but here any answer other than No goes on,
        ' raising EventResetSimulation first.
        isEditable = ProjectStatus.ProjectStatus.isBiomassTurnoverAssumptionEditable(selID)
        If Not isEditable Then
            Dim StrMsg As String = String.Format([Global].StringUtilities.GetStringResource("NonEditableRecord"), [Global].StringUtilities.GetStringResource("RunBioTurnover"))
            Dim StrTitle As String = [Global].StringUtilities.GetStringResource("AddUpdateMsgBoxTitleRunBioTurnover")

            If MessageBox.Show(StrMsg, StrTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.No Then
                RaiseEvent EventResetSimulation()
            Else : Exit Sub
            End If
        End If
        enableEditParas()
        btnUpdate.Enabled = True
    End Sub

#End Region

#Region "Validating"

    ''' <summary>
    ''' An empty name only shows an error and does not cancel, so focus can leave the box;
    ''' addOrUpdateRunBioTurnRecord later replaces an empty name with a default.
    ''' </summary>
    Private Sub txtName_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtName.Validating
        Try
            If Len(txtName.Text.Trim()) = 0 Then
                err.SetError(txtName, [Global].StringUtilities.GetStringResource("EnterRecordName"))
            Else
                err.SetError(txtName, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub


    ''' <summary>
    ''' IsNumeric on the trimmed text decides; setting Cancel keeps focus in the box until it holds
    ''' a number, and the error clears once it does.
    ''' </summary>
    Private Sub CoarseRootTurnProp_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles CoarseRootTurnProp.Validating
        Try
            If Not IsNumeric(CoarseRootTurnProp.Text.Trim()) Then
                err.SetError(CoarseRootTurnProp, [Global].StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(CoarseRootTurnProp, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric rule as CoarseRootTurnProp, for the fine-root slope box.
    ''' </summary>
    Private Sub FineRootTurnPropSlope_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FineRootTurnPropSlope.Validating
        Try
            If Not IsNumeric(FineRootTurnPropSlope.Text.Trim()) Then
                err.SetError(FineRootTurnPropSlope, [Global].StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(FineRootTurnPropSlope, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric rule, for the fine-root intercept box.
    ''' </summary>
    Private Sub FineRootTurnPropIntercept_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles FineRootTurnPropIntercept.Validating
        Try
            If Not IsNumeric(FineRootTurnPropIntercept.Text.Trim()) Then
                err.SetError(FineRootTurnPropIntercept, [Global].StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(FineRootTurnPropIntercept, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric rule, for the root-to-total intercept box.
    ''' </summary>
    Private Sub InterceptRootToTotal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles InterceptRootToTotal.Validating
        Try
            If Not IsNumeric(InterceptRootToTotal.Text.Trim()) Then
                err.SetError(InterceptRootToTotal, [Global].StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(InterceptRootToTotal, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric rule, for the root-to-total slope box.
    ''' </summary>
    Private Sub SlopeRootToTotal_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles SlopeRootToTotal.Validating
        Try
            If Not IsNumeric(SlopeRootToTotal.Text.Trim()) Then
                err.SetError(SlopeRootToTotal, [Global].StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(SlopeRootToTotal, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric rule, for the branches-to-branch-snag box.
    ''' </summary>
    Private Sub BranchesToBranchSnag_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles BranchesToBranchSnag.Validating
        Try
            If Not IsNumeric(BranchesToBranchSnag.Text.Trim()) Then
                err.SetError(BranchesToBranchSnag, [Global].StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(BranchesToBranchSnag, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Same numeric rule, for the decay multiplier box.
    ''' </summary>
    Private Sub HwoodDecayMultiplier_Validating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles HwoodDecayMultiplier.Validating
        Try
            If Not IsNumeric(HwoodDecayMultiplier.Text.Trim()) Then
                err.SetError(HwoodDecayMultiplier, [Global].StringUtilities.GetStringResource("NumericOnly"))
                e.Cancel = True
            Else
                err.SetError(HwoodDecayMultiplier, "")
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
        End Try
    End Sub

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' Holds a close permission value for the host to set and read; this class only stores it.
    ''' </summary>
    Public Property AllowClose() As Boolean
        Get
            Return okToClose
        End Get

        Set(ByVal value As Boolean)
            okToClose = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' While the form is hidden, list and species changes no longer load parameters; showing it
    ''' again brings it to the front and turns that handling back on.
    ''' </summary>
    Private Sub FrmBioTurnoverComposer_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible Then
            Me.BringToFront()
            okToHandleIndexChanges = True
        Else
            okToHandleIndexChanges = False
        End If
    End Sub

    ''' <summary>
    ''' Clearing the shared field lets getInstance build a new form after this one is disposed.
    ''' </summary>
    Private Sub FrmBioTurnoverComposer_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        FrmBioTurnoverComposer._theInstance = Nothing
    End Sub

    Private Sub cbSpecies_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSpecies.SelectedIndexChanged
        ' Since we prevent the event from occuring if the form is not visible we must set the selected item here because the event will not fire.
        selBioTurnId = lstBioTurn.SelectedValue
        displayBioTurnoverParameters(selBioTurnId)
    End Sub

End Class
