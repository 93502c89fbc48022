Imports ArchiveIndexDataset
Imports GeneratedDataset
Imports GeneratedDataSetWrapper
Imports RefreshAll.UserInterface
Imports StringUtilities

Friend Class frmStep1
    Inherits System.Windows.Forms.Form

    Dim dvEcoBoundary As DataView

    Dim defAdminBoundary As Short
    Dim defEcoBoundary As Short


    ''' <summary>
    ''' Shared, so every instance sees the view most recently created by InitBindAll.
    ''' </summary>
    Public Shared dvSelectedSpecies As DataView
    Dim dvDefaultSpecies As DataView
    Dim aryLstSelectedSpecies As ArrayList
    Dim aryLstDefaultSpecies As ArrayList

    Public Shared dvSelectedAffPreType As DataView
    Dim dvDefaultAffPreType As DataView
    Dim aryLstSelectedAffPreType As ArrayList
    Dim aryLstDefaultAffPreType As ArrayList

    Public Shared step1Done As Boolean
    Public Shared stepInBackStatus As Boolean

    Public Event EventBackClicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event EventNextClicked(sender As Object, e As System.EventArgs)
    Public Event EventCancelClicked(sender As Object, e As System.EventArgs)

    Public Sub New()
        MyBase.New()

        ' Set before InitializeComponent, because ApplyResources loads localized text for the
        ' current UI culture.
        System.Threading.Thread.CurrentThread. _
            CurrentUICulture = ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call.
        aryLstSelectedSpecies = New ArrayList
        aryLstDefaultSpecies = New ArrayList

        aryLstSelectedAffPreType = New ArrayList
        aryLstDefaultAffPreType = New ArrayList

        ' Bindings must exist before InitRaiseListIndexChangeEvent, since its handlers read
        ' dvEcoBoundary and the bound combo values.
        InitBindAll()

        getalldefaultspeciestypes()

        InitRaiseListIndexChangeEvent()

        '--------------------------------
        SetToolTips()
        '----------------------------

    End Sub

    Public Sub RefreshDataBindings()
        ' dvDefaultSpecies is the table's DefaultView, which outlives rebinding. Its old filter
        ' would hide species that the rebuilt default list holds again.
        dvDefaultSpecies.RowFilter = ""
        If Not dvDefaultAffPreType Is Nothing Then dvDefaultAffPreType.RowFilter = ""

        ' rebuild the array lists for selected and default species
        ' and afforestaion typese
        aryLstSelectedSpecies = New ArrayList
        aryLstDefaultSpecies = New ArrayList

        aryLstSelectedAffPreType = New ArrayList
        aryLstDefaultAffPreType = New ArrayList

        InitBindAll()

        getalldefaultspeciestypes()
        '------------------
        SetToolTips()
        '-----------------
    End Sub

    Private Sub InitBindAll()
        ' ----- BIND admin boundary -----
        With cbAdminBoundary
            .DataSource = AdminBoundaryDefaultForm.Table.DefaultView
            .DisplayMember = "AdminBoundaryName"
            .ValueMember = "AdminBoundaryID"
            AdminBoundaryDefaultForm.Table.DefaultView.Sort = "AdminBoundaryName ASC "
        End With

        ' ----- BIND eco-boundary -----
        '     through dvEcoBoundary dataview object,
        '     gain flexibility to filter default eco based on admin selected
        '       --as dvEcoBoundary.RowFilter = ....
        dvEcoBoundary = EcoBoundaryDefaultForm.Table.DefaultView
        dvEcoBoundary.ApplyDefaultSort = True
        With cbEcoBoundary
            .DataSource = dvEcoBoundary
            .DisplayMember = "EcoBoundaryName"
            .ValueMember = "EcoBoundaryID"
            EcoBoundaryDefaultForm.Table.DefaultView.Sort = "EcoBoundaryName ASC"

        End With

        ' ----- BIND default species -----
        dvDefaultSpecies = SpeciesTypeDefaultForm.Table.DefaultView
        With lbDefaultSpecies
            .DataSource = dvDefaultSpecies
            .DisplayMember = "SpeciesTypeName"
            .ValueMember = "SpeciesTypeID"

            SpeciesTypeDefaultForm.Table.DefaultView.Sort = "SpeciesTypeName ASC"
        End With

        ' ----- BIND selected species -----
        dvSelectedSpecies = New DataView(SpeciesTypeDefaultForm.Table)
        With lbSelectedSpecies
            .DataSource = dvSelectedSpecies
            .DisplayMember = "SpeciesTypeName"
            .ValueMember = "SpeciesTypeID"

            dvSelectedSpecies.RowFilter = "[SpeciesTypeID] = " & Util.UN_DEFINED
            dvSelectedSpecies.Sort = "SpeciesTypeName ASC"
        End With

        ' BIND default afforestation preType
        UpdateDefaultAfforestationPreTypes()

        ' ----- BIND selected afforestation PreType -----
        dvSelectedAffPreType = New DataView(AfforestationPreTypeDefaultForm.Table)
        With lbSelectedPreTypes
            .DataSource = dvSelectedAffPreType
            .DisplayMember = "Name"
            .ValueMember = "PreTypeID"

            dvSelectedAffPreType.RowFilter = "[PreTypeID] = " & Util.UN_DEFINED
            dvSelectedAffPreType.Sort = "Name ASC"
        End With
    End Sub


    Private Sub InitRaiseListIndexChangeEvent()
        'To initialize the lists, and generate default filters.
        cbAdminBoundary.SelectedIndex = -1
        cbAdminBoundary.SelectedIndex = 0

        cbEcoBoundary.SelectedIndex = -1
        cbEcoBoundary.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills the default list with every species ID in the table. With the filter cleared, all
    ''' species start out in the default box.
    ''' </summary>
    Private Sub getalldefaultspeciestypes()
        Dim tblRecord As SpeciesTypeDefaultData.tblSpeciesTypeDefaultRow
        ' read from default species type table
        For Each tblRecord In SpeciesTypeDefaultForm.Table.Rows
            aryLstDefaultSpecies.Add(tblRecord.SpeciesTypeID)
        Next
    End Sub

    Private Sub UpdateDefaultAfforestationPreTypes()
        ' clear binding
        lbDefaultPreTypes.DataSource = Nothing
        lbDefaultPreTypes.Items.Clear()
        aryLstDefaultAffPreType.Clear()

        ' The same guard as the province handler. This also runs from InitBindAll while the combo
        ' boxes are still being bound.
        If Not cbEcoBoundary.SelectedValue Is Nothing And _
            Not cbEcoBoundary.ValueMember = "" Then

            ' update default data from the afforestation attributes default form
            SVLAttributesDefaultAfforestationForm.GetAfforestationPretypes(CInt(cbAdminBoundary.SelectedValue), CInt(cbEcoBoundary.SelectedValue), aryLstDefaultAffPreType)
            If aryLstDefaultAffPreType.Count > 0 Then
                dvDefaultAffPreType = AfforestationPreTypeDefaultForm.Table.DefaultView
                With lbDefaultPreTypes
                    .DataSource = dvDefaultAffPreType
                    .DisplayMember = "Name"
                    .ValueMember = "PreTypeID"

                    dvDefaultAffPreType.RowFilter = SetDataviewRowFilterStr("PreTypeID", aryLstDefaultAffPreType)
                End With
            Else
                lbDefaultPreTypes.Items.Add(GetStringResource("NoLandPreTypeDefined"))
            End If

            ' Selected pre-types were picked from the previous location's defaults, so they are
            ' dropped whenever the province or ecoregion changes.
            ResetSelectedSpeciesAndAfforestationTypes()

        End If

    End Sub


    Private Sub ResetSelectedSpeciesAndAfforestationTypes()
        ' both list for species and pretypes are affected whent admin changed
        '--------
        If Not IsNothing(aryLstSelectedAffPreType) And Not IsNothing(dvSelectedAffPreType) Then
            aryLstSelectedAffPreType.Clear()
            dvSelectedAffPreType.RowFilter = SetDataviewRowFilterStr("PreTypeID", aryLstSelectedAffPreType)
        End If

    End Sub


    Private Sub SetProjectStandInfo()
        ' setup project record for project stands
        SelectedAfforestationPreTypes = aryLstSelectedAffPreType
        SelectedSpecies = aryLstSelectedSpecies
        DefaultAdmin = CShort(cbAdminBoundary.SelectedValue)
        DefaultEco = CShort(cbEcoBoundary.SelectedValue)

    End Sub

    Private Sub SetToolTips()
        SetToolTip(tips, cbAdminBoundary, GetStringResource("tipAdmin"))
        SetToolTip(tips, cbEcoBoundary, GetStringResource("tipEco"))
        SetToolTip(tips, btnSelectSpecies, GetStringResource("tipAddSpecies"))
        SetToolTip(tips, btnRemoveSpecies, GetStringResource("tipRemoveSpecies"))

        SetToolTip(tips, btnSelectPreType, GetStringResource("tipAddPreAffor"))
        SetToolTip(tips, btnRemovePreType, GetStringResource("tipRemovePreAffor"))

        SetToolTip(tips, btnNextStep1, GetStringResource("tipNextStep"))
        SetToolTip(tips, btnCancel, GetStringResource("tipCancelStep"))

    End Sub


#Region "Events"

    '---------------
    Private Sub cbAdminBoundary_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAdminBoundary.SelectedIndexChanged

        ' Binding the DataSource in InitBindAll raises this event before dvEcoBoundary is assigned
        ' and before ValueMember is set. Until ValueMember is set, SelectedValue is the
        ' DataRowView, which CShort cannot convert.
        If Not cbAdminBoundary.SelectedValue Is Nothing And _
            Not dvEcoBoundary Is Nothing And _
            Not cbAdminBoundary.ValueMember = "" Then

            defAdminBoundary = CShort(cbAdminBoundary.SelectedValue)

            Dim aryLstDefaultEcoBoundaryIDs As ArrayList
            ' retrieve all ecoID in default setting with given adminID
            aryLstDefaultEcoBoundaryIDs = SPUDefaultForm.GetDefaultEcoBoundarysByAdminBoundaryID(defAdminBoundary)
            ' Narrows the ecoregion box to the ecoregions that have defaults for the chosen
            ' province.
            dvEcoBoundary.RowFilter = SetDataviewRowFilterStr("EcoBoundaryID", aryLstDefaultEcoBoundaryIDs)

            ' update available afforestation pre-types
            UpdateDefaultAfforestationPreTypes()
        End If


    End Sub

    '-------------------
    Private Sub cbEcoBoundary_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbEcoBoundary.SelectedIndexChanged

        If Not cbEcoBoundary.SelectedValue Is Nothing And _
        Not cbEcoBoundary.ValueMember = "" Then

            defEcoBoundary = CShort(cbEcoBoundary.SelectedValue)

            ' update available afforestation pre-types
            UpdateDefaultAfforestationPreTypes()
        End If
    End Sub

#End Region ' Events

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectSpecies.Click
        Dim selList As System.Windows.Forms.ListBox.SelectedObjectCollection = _
           lbDefaultSpecies.SelectedItems
        Dim item As DataRowView

        If selList.Count = 0 Then
            ' inform user to select from list
            MessageBox.Show(GetStringResource("SelectDefaultSpeciesForAdding"), GetStringResource("AddSpecies"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' remove all selected elements from the default list and 
        ' add to the selected list
        ' update selected list in listbox, 
        ' and update both default and selected sourcing filter
        For Each item In selList
            ' remove the selected from default and move to selected
            aryLstDefaultSpecies.Remove(item.Row.Item("SpeciesTypeID"))
            aryLstSelectedSpecies.Add(item.Row.Item("SpeciesTypeID"))
        Next

        ' update the listbox datasource
        dvSelectedSpecies.RowFilter = SetDataviewRowFilterStr("SpeciesTypeID", aryLstSelectedSpecies)
        dvDefaultSpecies.RowFilter = SetDataviewRowFilterStr("SpeciesTypeID", aryLstDefaultSpecies)

        'Enable the DONE button when an species is added to the SelectedSpecies list box
        If btnNextStep1.Enabled = False Then
            btnNextStep1.Enabled = True
        End If

    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, _
                                      ByVal e As System.EventArgs) Handles btnRemoveSpecies.Click

        Dim selList As System.Windows.Forms.ListBox.SelectedObjectCollection = _
           lbSelectedSpecies.SelectedItems
        Dim item As DataRowView

        If selList.Count = 0 Then
            ' inform user to select from list
            MessageBox.Show(GetStringResource("SelectSpeciesForRemoving"), GetStringResource("RemoveSpecies"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' remove all selected elements from the selected list and 
        ' add to the default list
        For Each item In selList
            ' add back to default
            ' remove the selected from selected
            aryLstDefaultSpecies.Add(item.Row.Item("SpeciesTypeID"))
            aryLstSelectedSpecies.Remove(item.Row.Item("SpeciesTypeID"))
        Next

        ' update the listbox datasource
        dvSelectedSpecies.RowFilter = SetDataviewRowFilterStr("SpeciesTypeID", aryLstSelectedSpecies)
        dvDefaultSpecies.RowFilter = SetDataviewRowFilterStr("SpeciesTypeID", aryLstDefaultSpecies)
    End Sub


    Private Sub btnSelectPreType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectPreType.Click

        Dim selList As System.Windows.Forms.ListBox.SelectedObjectCollection = _
           lbDefaultPreTypes.SelectedItems
        Dim item As DataRowView
        If selList.Count = 0 Then
            MessageBox.Show(GetStringResource("SelectDefaultAfforestionTypeForAdding"), GetStringResource("AddAfforestaionType"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The list holds only a placeholder text when the location has no default pre-types.
        If lbDefaultPreTypes.DataSource Is Nothing Then Exit Sub

        ' remove all selected elements from the default list and 
        ' add to the selected list
        For Each item In selList
            ' remove the selected from default and move to selected
            ' remove from default
            ' add to selected
            aryLstDefaultAffPreType.Remove(item.Row.Item("PreTypeID"))
            aryLstSelectedAffPreType.Add(item.Row.Item("PreTypeID"))
        Next

        ' update the listbox datasource
        dvSelectedAffPreType.RowFilter = SetDataviewRowFilterStr("PreTypeID", aryLstSelectedAffPreType)
        dvDefaultAffPreType.RowFilter = SetDataviewRowFilterStr("PreTypeID", aryLstDefaultAffPreType)
    End Sub

    Private Sub btnRemovePreType_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRemovePreType.Click
        Dim selList As System.Windows.Forms.ListBox.SelectedObjectCollection = _
           lbSelectedPreTypes.SelectedItems
        Dim item As DataRowView
        If selList.Count = 0 Then
            MessageBox.Show(GetStringResource("SelectDefaultAfforestionTypeForRemoving"), GetStringResource("RemoveAfforestionType"), _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' remove the selected pre-types from the selected list and
        ' move to the default list.
        For Each item In selList
            ' adding back to default
            ' removing from selected
            aryLstDefaultAffPreType.Add(item.Row.Item("PreTypeID"))
            aryLstSelectedAffPreType.Remove(item.Row.Item("PreTypeID"))
        Next

        ' update the listbox datasource
        dvSelectedAffPreType.RowFilter = SetDataviewRowFilterStr("PreTypeID", aryLstSelectedAffPreType)
        dvDefaultAffPreType.RowFilter = SetDataviewRowFilterStr("PreTypeID", aryLstDefaultAffPreType)
    End Sub

    Private Sub btnAddClassifiers_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim frmOptional As frmOptionalClassifiers
        frmOptional = frmOptionalClassifiers.GetInstance
        frmOptional.ShowDialog()
    End Sub


    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextStep1.Click
        Windows.Forms.Cursor.Current = Cursors.WaitCursor
        Dim retBool As Boolean = True

        ' update record in project form based on selected items
        SetProjectStandInfo()

        '*****************************'
        ' if this is called the second time, -- in the case the user clicked on other pre-types
        ' the first time step1 was completed,
        ' delete all project records created in step 1 first then add again
        If stepInBackStatus = True Then
            DeleteForStep1()
            AddMandatoryClassifierAndValues()
            ' Cleared so a later Next does not delete again unless the flag is set once more.
            stepInBackStatus = False
        End If
        '************************'

        ' add project records
        retBool = retBool AndAlso CBool(AddLocationRelatedRecords(DefaultAdmin, DefaultEco))

        ' add default records, soft and hardwood spu groups and assumption
        retBool = retBool AndAlso AddDefaultSPUGroupAssumptionAndLookupRecords()

        ' add related records for default softwood and hardwood species
        retBool = retBool AndAlso AddDefaultSoftHardWoodSpeciesData()

        ' add other species and related records
        retBool = retBool AndAlso AddNewSpeciesAndRelatedRecords(aryLstSelectedSpecies)

        ' add afforestation types
        retBool = retBool AndAlso GeneratedDataSetWrapper.AfforestationPreTypeForm.AddRow(dvSelectedAffPreType)

        ' update climate records
        retBool = retBool AndAlso CBool(CopyDefaultClimateInfo())

        If Not retBool Then
            ' Records may be partly added, so the next attempt deletes them first.
            stepInBackStatus = True
            Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' btnBackStep1_Click clears this flag again when the user goes back.
        step1Done = True
        btnBackStep1.Enabled = True
        Me.Visible = False


        ' The cursor is restored before the next step is raised, so it does not keep the wait
        ' cursor.
        Windows.Forms.Cursor.Current = Cursors.Default
        RaiseEvent EventNextClicked(sender, e)

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        RaiseEvent EventCancelClicked(sender, e)

    End Sub

    Private Sub btnBackStep1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackStep1.Click

        step1Done = False

        Me.Visible = False

        RaiseEvent EventBackClicked(sender, e)

    End Sub


End Class
