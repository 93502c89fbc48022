''' <summary>
''' Lets the user change which disturbance matrix (DM) is assigned to each combination of
''' disturbance type, location and annual order. It works either on the project's generated tables
''' or on the archive index defaults, as chosen by targetProject at construction. Selection flows
''' down a chain: the type combo filters the locations to those with associations for that type, a
''' location fills lstOrder with those associations' AnnualOrder values, and an order selects its
''' current DM in lstDms. UpdateMappingButton enables btnMap and lstDms only when all four
''' selections exist. Mapping rewrites the association's DMID and, in project mode, first seeds
''' values for a DM that has none, then saves both tables.
''' </summary>
Public Class frmDMAssociation


    ''' <summary>
    ''' Kept private so every instance goes through the public constructor, which binds the controls
    ''' after the designer has created them.
    ''' </summary>
    Private Sub New()

        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Binds the type combo, location list and DM list to the tables of the chosen dataset,
    ''' preselects the type whose DistTypeID is disturbanceTypeID, and applies that type's location
    ''' filter.
    ''' </summary>
    Public Sub New(ByVal dmId As Short, ByVal disturbanceTypeID As Integer, Optional ByVal targetProject As Boolean = True)

        ' InitializeComponent has to run before any of the controls below are touched, or they
        ' would still be Nothing.
        Me.New()
        Me.targetProject = targetProject
        SelectedDistTypeID = CShort(disturbanceTypeID)
        If targetProject Then
            cbDistType.DataSource = GeneratedDataset.DisturbanceTypeForm.Table
            cbDistType.DisplayMember = "DistTypeName"
            ' The filter on this view decides which locations appear; because it is the table's
            ' DefaultView, the filter applies to any other binding that uses the same DefaultView.
            LocationDataView = GeneratedDataset.SPUGroupDMScenarioForm.Table.DefaultView
            lstLocations.DataSource = LocationDataView
            lstLocations.DisplayMember = "Name"
            lstDms.DataSource = GeneratedDataset.DMForm.Table.DefaultView
            lstDms.DisplayMember = "Name"
            ' With no matching row the combo keeps whatever item binding selected by default.
            Dim rows As DataRow() = GeneratedDataset.DisturbanceTypeForm.Table.Select("DistTypeID = " & disturbanceTypeID)

            If rows.Length > 0 Then
                Dim distType As String = CType(rows(0).Item("DistTypeName"), String)
                ' FindStringExact matches the first item whose whole text equals the name,
                ' ignoring case.
                cbDistType.SelectedIndex = cbDistType.FindStringExact(distType)
            End If
        Else
            cbDistType.DataSource = ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table
            cbDistType.DisplayMember = "DistTypeName"
            LocationDataView = ArchiveIndexDataset.EcoBoundaryDefaultForm.Table.DefaultView
            lstLocations.DataSource = LocationDataView
            lstLocations.DisplayMember = "EcoBoundaryName"
            lstDms.DataSource = ArchiveIndexDataset.DMForm.Table.DefaultView
            lstDms.DisplayMember = "Name"
            ' Indexing the result with (0) requires the archive's default table to contain the
            ' type; with no match this line throws instead of leaving the selection alone.
            Dim distType As String = CType(ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table.Select("DistTypeID = " & disturbanceTypeID)(0).Item("DistTypeName"), String)
            cbDistType.SelectedIndex = cbDistType.FindStringExact(distType)
        End If
        ' Called directly because setting SelectedIndex raises the event only when the index
        ' changes, for example when the matching type is already the first item, so the location
        ' filter would otherwise not be applied.
        cbDistType_SelectedIndexChanged(Me, New System.EventArgs)
        UpdateMappingButton()
    End Sub

    ''' <summary>
    ''' Set from the constructor argument, narrowed to Short.
    ''' </summary>
    Private SelectedDistTypeID As Short
    ''' <summary>
    ''' Stays Nothing until the constructor binds it, so the type handler skips filtering if the
    ''' event fires during setup.
    ''' </summary>
    Private LocationDataView As DataView = Nothing
    ''' <summary>
    ''' Picks, for every handler, whether GeneratedDataset (True) or ArchiveIndexDataset (False) is
    ''' read and written.
    ''' </summary>
    Private targetProject As Boolean

    ''' <summary>
    ''' Any type change resets the downstream state: orders are cleared and mapping is disabled
    ''' until a location and order are chosen again.
    ''' </summary>
    Private Sub cbDistType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDistType.SelectedIndexChanged

        btnMap.Enabled = False
        lstDms.Enabled = False
        lstOrder.Items.Clear()
        If Not (cbDistType.SelectedItem Is Nothing) And Not (LocationDataView Is Nothing) Then
            Dim selectedDistTypeRow As DataRowView = CType(cbDistType.SelectedItem, DataRowView)
            Dim selectedDistTypeID As Integer = CType(selectedDistTypeRow("DistTypeID"), Integer)

            If targetProject Then
                Dim dmAssociationRows As DataRow() = GeneratedDataset.DMAssociationForm.Table.Select("DistTypeID = " & selectedDistTypeID)
                ' The IN list is built from the association rows of the selected type; with rows
                ' for scenarios 3 and 7 it grows to "SPUGroupDMScenarioID in (3,7," and the
                ' trailing comma is then cut to give "SPUGroupDMScenarioID in (3,7)".
                Dim filter As String = "SPUGroupDMScenarioID in ("
                ' With no association rows for this disturbance type, RowFilter is set so that
                ' no locations are listed.
                If dmAssociationRows.Length > 0 Then
                    For Each dmAssociationRow As DataRow In dmAssociationRows
                        filter = filter & dmAssociationRow.Item("SPUGroupDMScenarioID").ToString & ","
                    Next
                    filter = filter.Substring(0, filter.Length - 1) & ")"
                    LocationDataView.RowFilter = filter
                Else
                    LocationDataView.RowFilter = "SPUGroupDMScenarioID IS NULL"
                End If
            Else
                ' Archive associations use DefaultDisturbanceTypeID and DefaultEcoBoundaryID, so
                ' locations are filtered by eco boundary in the same way as the project branch.
                Dim dmAssociationRows As DataRow() = ArchiveIndexDataset.DMAssociationDefaultForm.Table.Select("DefaultDisturbanceTypeID = " & selectedDistTypeID)
                Dim filter As String = "EcoBoundaryID in ("
                If dmAssociationRows.Length > 0 Then
                    For Each dmAssociationRow As DataRow In dmAssociationRows
                        filter = filter & dmAssociationRow.Item("DefaultEcoBoundaryID").ToString & ","
                    Next
                    filter = filter.Substring(0, filter.Length - 1) & ")"
                    LocationDataView.RowFilter = filter
                Else
                    LocationDataView.RowFilter = "EcoBoundaryID IS NULL"
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lists the AnnualOrder of every association for the chosen location and type, in the order
    ''' Select returns them; a repeated order value appears once per row.
    ''' </summary>
    Private Sub lstLocations_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstLocations.SelectedIndexChanged
    
        btnMap.Enabled = False
        lstDms.Enabled = False
        ' Neither VB's And evaluates both sides, but both sides only test for Nothing here, so
        ' nothing is dereferenced before the check.
        If Not (cbDistType.SelectedItem Is Nothing) And Not (lstLocations.SelectedItem Is Nothing) Then
            Dim selectedDistTypeRow As DataRowView = CType(cbDistType.SelectedItem, DataRowView)
            Dim selectedDistTypeID As Integer = CType(selectedDistTypeRow("DistTypeID"), Integer)
            Dim selectedLocationRow As DataRowView = CType(lstLocations.SelectedItem, DataRowView)

            If targetProject Then
                Dim selectedSPUGroupDMScenarioID As Integer = CType(selectedLocationRow("SPUGroupDMScenarioID"), Integer)
                Dim dmAssociationRows() As DataRow = GeneratedDataset.DMAssociationForm.Table.Select("SPUGroupDMScenarioID = " & selectedSPUGroupDMScenarioID & " AND DistTypeID = " & selectedDistTypeID)
                lstOrder.Items.Clear()
                For Each dmAssociationRow As DataRow In dmAssociationRows
                    Dim order As Integer = Convert.ToInt32(dmAssociationRow("AnnualOrder"))
                    lstOrder.Items.Add(order)
                Next
            Else
                Dim selectedEcoBoundaryID As Integer = CType(selectedLocationRow("EcoBoundaryID"), Integer)
                Dim dmAssociationRows() As DataRow = ArchiveIndexDataset.DMAssociationDefaultForm.Table.Select("DefaultEcoBoundaryID = " & selectedEcoBoundaryID & " AND DefaultDisturbanceTypeID = " & selectedDistTypeID)
                lstOrder.Items.Clear()
                For Each dmAssociationRow As DataRow In dmAssociationRows
                    Dim order As Integer = Convert.ToInt32(dmAssociationRow("AnnualOrder"))
                    lstOrder.Items.Add(order)
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the DM currently assigned to the chosen location, type and order by selecting its name
    ''' in lstDms.
    ''' </summary>
    Private Sub lstOrder_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstOrder.SelectedIndexChanged

        UpdateMappingButton()
        If Not (cbDistType.SelectedItem Is Nothing) And Not (lstLocations.SelectedItem Is Nothing) And Not (lstOrder.SelectedItem Is Nothing) Then
            Dim selectedDistTypeRow As DataRowView = CType(cbDistType.SelectedItem, DataRowView)
            Dim selectedDistTypeID As Integer = CType(selectedDistTypeRow("DistTypeID"), Integer)
            Dim selectedLocationRow As DataRowView = CType(lstLocations.SelectedItem, DataRowView)
            Dim selectedOrder As Integer = Convert.ToInt32((lstOrder.SelectedItem))

            If targetProject Then
                Dim selectedSPUGroupDMScenarioID As Integer = CType(selectedLocationRow("SPUGroupDMScenarioID"), Integer)
                ' Location, type and order are treated as identifying one association; only the
                ' first matching row is used, and an empty result throws here.
                Dim dmAssociationRow As DataRow = GeneratedDataset.DMAssociationForm.Table.Select("SPUGroupDMScenarioID = " & selectedSPUGroupDMScenarioID & " AND DistTypeID = " & selectedDistTypeID & " AND AnnualOrder = " & selectedOrder)(0)
                Dim selectedDMID As Integer = Convert.ToInt32(dmAssociationRow("DMID"))
                Dim selectedDMName As String = GeneratedDataset.DMForm.Table.Select("DMID = " & selectedDMID)(0).Item("Name").ToString
                ' Setting SelectedIndex raises lstDms_SelectedIndexChanged, which runs
                ' UpdateMappingButton again. That is what enables btnMap and lstDms once the
                ' current DM is shown. With no match, FindStringExact returns -1 and the selection is
                ' cleared.
                lstDms.SelectedIndex = lstDms.FindStringExact(selectedDMName)
            Else
                Dim selectedEcoBoundaryID As Integer = CType(selectedLocationRow("EcoBoundaryID"), Integer)
                Dim dmAssociationRow As DataRow = ArchiveIndexDataset.DMAssociationDefaultForm.Table.Select("DefaultEcoBoundaryID = " & selectedEcoBoundaryID & " AND DefaultDisturbanceTypeID = " & selectedDistTypeID & " AND AnnualOrder = " & selectedOrder)(0)
                Dim selectedDMID As Integer = Convert.ToInt32(dmAssociationRow("DMID"))
                Dim selectedDMName As String = ArchiveIndexDataset.DMForm.Table.Select("DMID = " & selectedDMID)(0).Item("Name").ToString
                lstDms.SelectedIndex = lstDms.FindStringExact(selectedDMName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reassigns the association for the current location, type and order to the DM selected in
    ''' lstDms.
    ''' </summary>
    Private Sub btnMap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMap.Click
        If Not (cbDistType.SelectedItem Is Nothing) And Not (lstLocations.SelectedItem Is Nothing) And Not (lstOrder.SelectedItem Is Nothing) Then
            Dim selectedDistTypeRowview As DataRowView = CType(cbDistType.SelectedItem, DataRowView)
            Dim selectedDistTypeID As Integer = CType(selectedDistTypeRowview("DistTypeID"), Integer)
            Dim selectedLocationRowview As DataRowView = CType(lstLocations.SelectedItem, DataRowView)
            Dim selectedOrder As Integer = Convert.ToInt32((lstOrder.SelectedItem))
            If targetProject Then
                Dim selectedSPUGroupDMScenarioID As Integer = CType(selectedLocationRowview("SPUGroupDMScenarioID"), Integer)
                Dim dmAssociationrow As DataRow = GeneratedDataset.DMAssociationForm.Table.Select("SPUGroupDMScenarioID = " & selectedSPUGroupDMScenarioID & " AND DistTypeID = " & selectedDistTypeID & " AND AnnualOrder = " & selectedOrder)(0)
                Dim selectedDMRow As DataRowView = CType(lstDms.SelectedItem, DataRowView)
                Dim selectedDMID As Integer = Convert.ToInt32(selectedDMRow("DMID"))
                ' A DM with no cells in the project's values table gets them copied from the
                ' archive's default DM for the same default disturbance type and eco boundary.
                If GeneratedDataset.DMValuesLookupForm.Table.Select("DMID = " & selectedDMID).Length = 0 Then
                    ' The default eco boundary is reached through a chain: location row to its SPU
                    ' group, the group's first SPU, that SPU's eco boundary, and its
                    ' DefaultEcoBoundaryID.
                    Dim SPUGroupLookupRows() As DataRow = GeneratedDataset.SPUGroupLookupForm.Table.Select("SPUGroupID = " & selectedLocationRowview("SPUGroupID"))
                    Dim SPURows() As DataRow = GeneratedDataset.SPUForm.Table.Select("SPUID = " & SPUGroupLookupRows(0)("SPUID"))
                    Dim selectedSPU As Integer = Convert.ToInt32(SPURows(0).Item("DefaultSPUID"))
                    Dim ecoBoundaryRows() As DataRow = GeneratedDataset.EcoBoundaryForm.Table.Select("EcoBoundaryID = " & SPURows(0)("EcoBoundaryID"))
                    Dim selectedEcoBoundary As Integer = Convert.ToInt32(ecoBoundaryRows(0)("DefaultEcoBoundaryID"))
                    Dim selectedDefaultDistID As Integer = Convert.ToInt32(selectedDistTypeRowview("DefaultDistTypeID"))
                    Dim selectedDefaultDMID As Integer = 0
                    ' AnnualOrder is not part of this filter, so the first default association for
                    ' the type and eco boundary supplies the source DM; no match makes indexing
                    ' the result throw.
                    Dim selectedDefaultDMRows() As DataRow = ArchiveIndexDataset.DMAssociationDefaultForm.Table.Select("DefaultDisturbanceTypeID = " & selectedDefaultDistID & " AND DefaultEcoBoundaryID = " & selectedEcoBoundary)
                    selectedDefaultDMID = Convert.ToInt32(selectedDefaultDMRows(0)("DMID"))

                    Dim defaultDMValueRows() As DataRow = ArchiveIndexDataset.DMValuesLookupForm.Table.Select("DMID = " & selectedDefaultDMID)
                    For Each defaultDMValueRow As DataRow In defaultDMValueRows
                        ' Each default cell is copied under the selected DMID; DMRow and DMColumn
                        ' must fit in a Byte and DMID in a Short, or the conversions throw.
                        GeneratedDataset.DMValuesLookupForm.AddRow(CType(selectedDMID, Short), Convert.ToByte(defaultDMValueRow("DMRow")), Convert.ToByte(defaultDMValueRow("DMColumn")), Convert.ToSingle(defaultDMValueRow("Proportion")), True, True)
                    Next


                End If
                ' Passes the new DMID together with the association's current DMID, so the row to
                ' update is identified by its old DM plus type, scenario and order.
                GeneratedDataset.DMAssociationForm.UpdateAssociationDMID(CType(selectedDMID, Short), Convert.ToInt16(dmAssociationrow("DMID")), CType(selectedDistTypeID, Short), selectedSPUGroupDMScenarioID, CType(selectedOrder, Short), selectedDMRow("Name").ToString, selectedDMRow("Description").ToString, True, True)
                ' The values table is saved and its form disposed before the association table, so
                ' the copied cells are committed before the association that points to them.
                GeneratedDataset.DMValuesLookupForm.GetInstance.UpdateDataSet()
                GeneratedDataset.DMValuesLookupForm.DisposeFrm()
                GeneratedDataset.DMAssociationForm.GetInstance.UpdateDataSet()
                GeneratedDataset.DMAssociationForm.DisposeFrm()
            Else
                Dim selectedEcoBoundaryID As Integer = CType(selectedLocationRowview("EcoBoundaryID"), Integer)
                Dim dmAssociationrow As DataRow = ArchiveIndexDataset.DMAssociationDefaultForm.Table.Select("DefaultEcoBoundaryID = " & selectedEcoBoundaryID & " AND DefaultDisturbanceTypeID = " & selectedDistTypeID & " AND AnnualOrder = " & selectedOrder)(0)
                Dim selectedDMRow As DataRowView = CType(lstDms.SelectedItem, DataRowView)
                Dim selectedDMID As Integer = Convert.ToInt32(selectedDMRow("DMID"))
                ' In archive mode only the in-memory row is changed; nothing in this handler
                ' writes it to storage.
                dmAssociationrow("DMID") = selectedDMID
            End If
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Shared by both menu items; comparing sender with menuSelectAll decides whether each item is
    ''' selected or cleared, and only the ListBox that opened the menu is affected.
    ''' </summary>
    Private Sub menuSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuSelectAll.Click, menuDeselectAll.Click
        Dim lst As ListBox = TryCast(ContextMenu1.SourceControl, ListBox)
        If lst Is Nothing Then Exit Sub
        For i As Integer = 0 To lst.Items.Count - 1
            lst.SetSelected(i, sender Is menuSelectAll)
        Next
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click


    End Sub

    ''' <summary>
    ''' True only when type, location, order and DM are all selected.
    ''' </summary>
    Private Function MappingReady() As Boolean
        Return (Not (cbDistType.SelectedItem Is Nothing) And Not (lstLocations.SelectedItem Is Nothing) And Not (lstOrder.SelectedItem Is Nothing) And Not (lstDms.SelectedItem Is Nothing))
    End Function

    ''' <summary>
    ''' lstDms is enabled together with btnMap, so a DM can be changed only after choosing an order
    ''' has shown that order's existing DM.
    ''' </summary>
    Private Sub UpdateMappingButton()

        If MappingReady() Then
            btnMap.Enabled = True
            lstDms.Enabled = True
        Else
            btnMap.Enabled = False
            lstDms.Enabled = False
        End If
    End Sub

    Private Sub lstDms_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDms.SelectedIndexChanged
        UpdateMappingButton()
    End Sub

    ''' <summary>
    ''' Disposes the association form instance of whichever dataset this window was editing,
    ''' including when no mapping was made.
    ''' </summary>
    Private Sub frmDMAssociation_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        If targetProject Then
            GeneratedDataset.DMAssociationForm.DisposeFrm()
        Else
            ArchiveIndexDataset.DMAssociationDefaultForm.DisposeFrm()

        End If
    End Sub
End Class
