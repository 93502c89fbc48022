''' <summary>
''' Adds default species types to every SPU in the chosen group, fresh or once for each chosen
''' conversion and turnover run pair.
''' </summary>
Public Class FrmAddingSpeciesOption
    Dim defaultSpecies As ArrayList
    Public Sub New(ByRef DefaultSpeciesIDs As ArrayList)
        ' Set before InitializeComponent so the resource manager loads text for this culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        defaultSpecies = DefaultSpeciesIDs
        Try
            'Populate the SPU Groups
            cbSPUGrp.DataSource = GeneratedDataset.SPUGroupForm.Table
            cbSPUGrp.DisplayMember = "Description"
            cbSPUGrp.ValueMember = "SPUGroupID"

            'Populate the list of available Run Biomass Converstion Scenarios
            lstRunBioConv.DataSource = GeneratedDataset.RunBiomassConversionScenarioForm.Table
            lstRunBioConv.DisplayMember = "Name"
            lstRunBioConv.ValueMember = "RunBiomassConversionScenarioID"

            'Populate the list of available Run Biomass Turnover Scenarios
            lstRunBioTurnover.DataSource = GeneratedDataset.RunBiomassTurnoverScenarioForm.Table
            lstRunBioTurnover.DisplayMember = "Name"
            lstRunBioTurnover.ValueMember = "RunBiomassTurnoverScenarioID"

        Catch e As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Also runs when InitializeComponent checks rdiNew, so both run lists start disabled.
    ''' </summary>
    Private Sub rdiNew_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdiNew.CheckedChanged
        If rdiNew.Checked Then
            lstRunBioConv.Enabled = False
            lstRunBioTurnover.Enabled = False
        End If
    End Sub

    Private Sub rdiOld_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdiOld.CheckedChanged
        If rdiOld.Checked Then
            lstRunBioConv.Enabled = True
            lstRunBioTurnover.Enabled = True
        End If
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Dim spuGroup As Short = CType(cbSPUGrp.SelectedValue, Short)
        Dim spuList As ArrayList = GeneratedDataset.SPUGroupLookupForm.GetSpuIdsBySpuGrpId(spuGroup)
        If rdiNew.Checked Then
            'Add a species for each spu in the spuGroup
            For Each spuId As Short In spuList
                GeneratedDataset.SpeciesTypeForm.AddSpeciesTypeByCopyingDefault(spuId, defaultSpecies, 0, 0, False)
            Next
        End If
        If rdiOld.Checked Then
            Dim runBioConvSelected As New ArrayList
            Dim runBioTurnOverSelected As New ArrayList
            'get the list of selections
            Dim rowView As System.Data.DataRowView
            ' The lists are bound to DataTables, so each selected item is a DataRowView.
            For Each rowView In lstRunBioConv.SelectedItems
                runBioConvSelected.Add(rowView.Row.Item("RunBiomassConversionScenarioID"))
            Next
            For Each rowView In lstRunBioTurnover.SelectedItems
                runBioTurnOverSelected.Add(rowView.Row.Item("RunBiomassTurnoverScenarioID"))
            Next

            ' Both lists need a selection, or the dialog stays open and nothing is added.
            If (runBioConvSelected.Count = 0) Or (runBioTurnOverSelected.Count = 0) Then
                Exit Sub
            Else
                'Add a species for each spu in the spuGroup... Only need to pass it one pair of runs.  
                For Each spuId As Short In spuList
                    For Each runBioConvId As Short In runBioConvSelected
                        For Each runBioTurnOverId As Short In runBioTurnOverSelected
                            GeneratedDataset.SpeciesTypeForm.AddSpeciesTypeByCopyingDefault(spuId, defaultSpecies, runBioConvId, runBioTurnOverId, False)
                        Next
                    Next
                Next
            End If
        End If

        ' An SPU group with no SPUs adds nothing and still closes.
        Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub
End Class
