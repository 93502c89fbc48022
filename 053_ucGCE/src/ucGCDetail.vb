' Hosts the editor for one group growth curve. The constructor stores the curve ID in shared state
' and binds the lists; each later refresh goes through UpdateDgSource. UpdateDgSource rebuilds a
' read-only table with every species' volume by age plus a computed total, and an editable copy of
' the selected species' yield rows. Which of the two the grid shows depends on chkViewAll. Saving
' copies the edited rows back into the yield lookup table by row position, persists them, rebuilds
' the totals and the leading species, and raises GCAgeVolumeModified. Adding or deleting a species
' changes the lookup tables and then triggers the same refresh path.
Imports System.ComponentModel
Imports System.Threading

Public Class ucGCDetail

    Public Sub New(ByVal aGCID As Integer)
        MyBase.New()
        ' The UI culture is set before InitializeComponent so that resources loaded by the
        ' designer code use the application's culture.
        Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        GCID = aGCID
        hstblSpeciesVolume = New Hashtable
        InitBindControls()
        ' The combo's SelectedIndexChanged handler ignores events raised during binding, so the
        ' initial scenario ID is read here explicitly.
        RunBioConversionID = cbRunBiomassConversion.SelectedValue
        ' Show all species volumes as an Demo until we address Issue 126
        chkViewAll.Checked = True
    End Sub

#Region " GC Age Volume Modified Event using delegate, raised by btnSaveGC "

    ''' <summary>
    ''' Both places that raise this event in the code shown pass True.
    ''' </summary>
    Public Delegate Sub GCAgeVolumeModifiedEventHandler(ByVal Modified As Boolean)

    ' The event name and code is put in the form in which the event is being used.
    Public Event GCAgeVolumeModified As GCAgeVolumeModifiedEventHandler

#End Region

    Public Enum GCType As Integer
        AGE_VOLUME = 1
        BIOMASS_EQUATION = 2
        AGE_PERCENT_OF_VOLUME = 3
        TOTAL_VOLUME_AGE = 4
    End Enum

    Dim dvYieldLookup As DataView
    Dim dvSpeciesType As DataView
    Dim aryLstSpecies As ArrayList
    Dim dvSPUGrpGrowths As DataView
    ''' <summary>
    ''' The Shared fields hold one value across all instances. Other code can read DtAgeVolAll,
    ''' RunBioConversionID and LeadingSpeicesID without holding a reference to this control.
    ''' </summary>
    Public Shared GCID As Integer
    ''' <summary>
    ''' Keyed by species type ID as Integer. A placeholder of 1 is stored when a column is added,
    ''' and it is replaced by the column's volume sum in UpdateSpeciesTotalVolumeHashTable.
    ''' </summary>
    Dim hstblSpeciesVolume As Hashtable
    Dim selectedSpecieTypeId As Short
    ''' <summary>
    ''' A detached copy of the selected species' yield rows. Grid edits land here and are only
    ''' written back by btnSaveGC_Click.
    ''' </summary>
    Dim dtAgeVolumeForOneGCSpecies As DataTable
    Dim GCSpeciesID As Short
    Dim InitBindingDone As Boolean
    Public Shared DtAgeVolAll As DataTable
    Public Shared RunBioConversionID As Short
    Public Shared LeadingSpeicesID As Integer

    ''' <summary>
    ''' Binds the species combo to every species type, and binds lstGCSpecies to only the species
    ''' already on this curve, filtered through dvSpeciesType. Later adds and deletes refresh that
    ''' list by rewriting dvSpeciesType.RowFilter.
    ''' </summary>
    Public Sub InitBindControls()
        Me.gbGrowthAndYield.Text = String.Format(Global.StringUtilities.GetStringResource("ucGCEGrowthAndYieldGroupBoxText"), GeneratedDataset.GCForm.Table.FindByGCID(ucGCDetail.GCID).Name)
        Me.cbSpecies.DataSource = New DataView(GeneratedDataset.SpeciesTypeForm.Table)
        ' Each list gets its own BindingContext, so its current position is not shared with other
        ' controls bound to the same table.
        Me.cbSpecies.BindingContext = New BindingContext()
        Me.cbSpecies.DisplayMember = "SpeciesTypeName"
        Me.cbSpecies.ValueMember = "SpeciesTypeID"

        dvSpeciesType = New DataView(GeneratedDataset.SpeciesTypeForm.Table)

        Me.lstGCSpecies.BindingContext = New BindingContext()
        aryLstSpecies = GeneratedDataset.GCSpeciesForm.GetSpeciesIDsForOneGCID(GCID)
        dvSpeciesType.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SpeciesTypeID", aryLstSpecies)
        Me.lstGCSpecies.DataSource = dvSpeciesType
        Me.lstGCSpecies.DisplayMember = "SpeciesTypeName"
        Me.lstGCSpecies.ValueMember = "SpeciesTypeID"

        ' Init lstAssociatedGrowthAssumptions datasource
        dvSPUGrpGrowths = New DataView(GeneratedDataset.SPUGroupGrowthScenarioForm.Table)
        Dim aryLstSPUGrpGrowthAssumptionIDs As ArrayList
        aryLstSPUGrpGrowthAssumptionIDs = GeneratedDataset.GCAssociationForm.GetSPUGroupGrowthAssumptionsByGCID(GCID)
        dvSPUGrpGrowths.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SPUGroupGrowthScenarioID", aryLstSPUGrpGrowthAssumptionIDs)
        lstAssociatedGrowthAssumptions.BindingContext = New BindingContext()
        lstAssociatedGrowthAssumptions.DataSource = dvSPUGrpGrowths
        lstAssociatedGrowthAssumptions.DisplayMember = "Name"
        lstAssociatedGrowthAssumptions.ValueMember = "SPUGroupGrowthScenarioID"

        Me.cbRunBiomassConversion.DataSource = New DataView(GeneratedDataset.RunBiomassConversionScenarioForm.Table)
        Me.cbRunBiomassConversion.DisplayMember = "Name"
        Me.cbRunBiomassConversion.ValueMember = "RunBiomassConversionScenarioID"

        ' This flag is set last. The SelectedIndexChanged handlers that fire while data sources
        ' are assigned above see False and return early.
        InitBindingDone = True
    End Sub

    ''' <summary>
    ''' Going through -1 makes SelectedIndexChanged fire even when item 0 was already selected.
    ''' </summary>
    Private Sub ForceIndexChangeEvent()
        If Me.lstGCSpecies.Items.Count > 0 Then
            Me.lstGCSpecies.SelectedIndex = -1
            Me.lstGCSpecies.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds DtAgeVolAll from scratch: the schema first, then the volumes, then the per-species
    ''' sums and the leading species. Any exception leaves the table as far as it got.
    ''' </summary>
    Private Sub ListAgeVolumeForAllGCSpecies()
        Try
            DtAgeVolAll = New DataTable("AgeVolumeAll")

            ' Init GCSecices collection for one GC
            Dim aryLstGCSpecies As ArrayList
            aryLstGCSpecies = GeneratedDataset.GCSpeciesForm.GetGCSpeciesIDsForOneGCID(GCID)

            ' Group Growth Curve has no child
            If IsNothing(aryLstGCSpecies) Or aryLstGCSpecies.Count = 0 Then
                Exit Sub
            End If

            Dim dv As DataView
            dv = New DataView(GeneratedDataset.YieldLookupForm.Table)
            dv.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("GCSpeciesID", aryLstGCSpecies)

            ' Add table schema
            ' Build the DataTable of Age and Volume for all species
            AddAgeVolumeAllSchema(DtAgeVolAll, aryLstGCSpecies)

            ' Add one row for each row distinct randomly
            ' For removed rows poduce rows based on last row
            FillAgeVolumeAllTable(DtAgeVolAll, dv)

            UpdateSpeciesTotalVolumeHashTable()

        Catch ex As Exception 'Ignore

        End Try
    End Sub

    'Add new column to table for new gc species
    Private Sub AddAgeVolumeAllSchema(ByRef dt As DataTable, ByRef aryLstGCSpecies As ArrayList)
        ' Age is stored as text in this table, unlike the Int32 Age in the single-species table.
        dt.Columns.Add(New DataColumn("Age", System.Type.GetType("System.String")))

        Dim strExpression As String = ""
        For Each gcSpeciesId As Integer In aryLstGCSpecies
            Try
                Dim speciesId As Integer = GeneratedDataset.GCSpeciesForm.Table.FindByGCSpeciesID(gcSpeciesId).SpeciesTypeID
                Dim speciesName As String = GeneratedDataset.SpeciesTypeForm.Table.FindBySpeciesTypeID(speciesId).SpeciesTypeName
                ' For two species A and B the loop builds "[A] +[B] +". TrimEnd then gives "[A]
                ' +[B] ", which is the expression for the Total Volume column.
                strExpression = strExpression & "[" & speciesName & "]" & " +"
                Dim column As DataColumn = New DataColumn(speciesName, System.Type.GetType("System.Double"))
                ' The default of 0 matters because rows are created while the first species is
                ' filled. Every other species column starts at 0 until its own volumes are
                ' written.
                column.DefaultValue = 0
                dt.Columns.Add(column)
                If IsNothing(hstblSpeciesVolume(speciesId)) Then
                    hstblSpeciesVolume.Add(speciesId, 1)
                End If
            Catch edd As Exception
                ' Supress errors for Taiga and Biological Diversity
                Trace.WriteLine(edd.Message)
            End Try
        Next

        ' Add column to TABLE for total volume of all species
        Dim totalVolumeColumn As New DataColumn
        With totalVolumeColumn
            .DataType = System.Type.GetType("System.Double")
            .ColumnName = "Total Volume"
            .Expression = strExpression.TrimEnd("+")
        End With
        dt.Columns.Add(totalVolumeColumn)
    End Sub

    ''' <summary>
    ''' Builds the rows positionally. The first run of rows with the same GCSpeciesID creates one
    ''' row per age, with its volume in column 1. Each later run writes its volumes into the
    ''' existing rows, in order, one column further right.
    ''' </summary>
    Private Sub FillAgeVolumeAllTable(ByRef dt As DataTable, ByRef dv As DataView)
        Dim dvRowYieldLookup As DataRowView = Nothing
        Dim drYieldLookup As DataRow = Nothing

        ' GCSpeciesIDs are grouped in ageVolumeAll
        ' Volumes of one specie are put into one column
        Dim firstGroup As Boolean = True
        Dim gcSpeciesId As Integer = -9
        Dim ageVolumeAllRowIdx As Integer = 0
        Dim ageVolumeAllColumnIdx As Int16 = 1 '0 is occupied by Age Column
        ' dv(0) throws when the view is empty; the caller's Catch handles that.
        Dim groupGCSpeciesId As Integer = dv(0)("GCSpeciesID")

        For Each dvRowYieldLookup In dv
            Try
                gcSpeciesId = dvRowYieldLookup("GCSpeciesID")
                ' Only a change of ID starts a new column. The view's rows must therefore arrive
                ' grouped by GCSpeciesID, in the same order the columns were added.
                If gcSpeciesId <> groupGCSpeciesId Then
                    ' Add another specie
                    groupGCSpeciesId = gcSpeciesId
                    firstGroup = False
                    ageVolumeAllRowIdx = 0
                    ageVolumeAllColumnIdx = ageVolumeAllColumnIdx + 1
                End If
                If firstGroup Then
                    drYieldLookup = dt.NewRow
                    drYieldLookup("Age") = dvRowYieldLookup("Age")
                    drYieldLookup(ageVolumeAllColumnIdx) = dvRowYieldLookup("Volume")
                    dt.Rows.Add(drYieldLookup)
                Else
                    ' Example: species X fills rows 0 to 2 in column 1. Species Y's three volumes
                    ' then go to rows 0, 1 and 2 of column 2. A fourth Y row would index past the
                    ' table; that exception is traced and the loop goes on.
                    dt.Rows(ageVolumeAllRowIdx)(ageVolumeAllColumnIdx) = dvRowYieldLookup("Volume")
                    ageVolumeAllRowIdx = ageVolumeAllRowIdx + 1
                End If
            Catch edd As Exception
                ' Supress errors for Taiga and Biological Diversity
                Trace.WriteLine(edd.ToString)
            End Try
        Next
    End Sub

    ' Fill hashtable of volume total for each specie
    ' Only performed when the current GC is modified
    Private Sub UpdateSpeciesTotalVolumeHashTable()
        Dim strColumnName As String = Nothing
        Dim speciesID As Integer
        Dim columnSum As Single = 0
        speciesID = 0

        ' Start from second columns (remove col 0 of Age columnm )
        ' End before Total Volume and correct index
        Dim currentColumn As Integer
        ' Columns 1 to Count-2 skip Age at index 0 and Total Volume at the end. With columns Age,
        ' A, B and Total, the loop covers 1 and 2.
        For currentColumn = 1 To (DtAgeVolAll.Columns.Count - 2)
            strColumnName = "[" & DtAgeVolAll.Columns(currentColumn).ColumnName & "]"
            columnSum = GeneratedDataset.Utilities.GetColumnSumValue(DtAgeVolAll, strColumnName)
            ' A column is matched to a species type by position in aryLstSpecies, not by name.
            speciesID = aryLstSpecies(currentColumn - 1)
            hstblSpeciesVolume(speciesID) = columnSum
        Next

        GetLeadingSpeciesTypeID(LeadingSpeicesID)
    End Sub

    ' Get leading species id of the current group growth curve
    Private Sub GetLeadingSpeciesTypeID(ByRef leadingSpecies As Integer)
        Dim largestVolume As Single = 0

        Dim hashTableEnumerator As IDictionaryEnumerator
        hashTableEnumerator = hstblSpeciesVolume.GetEnumerator
        While hashTableEnumerator.MoveNext
            ' Example: {5: 120, 7: 300.5} leaves leadingSpecies = 7.
            If hashTableEnumerator.Value > largestVolume Then
                largestVolume = hashTableEnumerator.Value
                leadingSpecies = hashTableEnumerator.Key
            End If
        End While

        ' In case where all speciesvolume is 0
        If largestVolume = 0 Then
            ' If no value is above 0, the result falls back to species type ID 1.
            leadingSpecies = 1
        End If

    End Sub

    'Prompt user for deletion
    'Delete gcspecies record and refresh the GC species combox
    'Update the gcLookup table by removing the gcSpecies from the group growth curve
    'Initialize the ageVolume grid to the first GCSpecies
    Private Sub DelteOneGCSpecies()
        Try
            ' Deletion acts on the species currently selected in lstGCSpecies.
            Dim GcSpeciesTypeID As Short = lstGCSpecies.SelectedValue
            Dim gcSpeciesIdToDelete As Integer = GeneratedDataset.GCSpeciesForm.GetGCSpeciesID(ucGCDetail.GCID, GcSpeciesTypeID)
            ' The default button is No, so pressing Enter does not delete.
            If MessageBox.Show(Global.StringUtilities.GetStringResource("ucGCPromptDeleteGrowthCurve"), Global.StringUtilities.GetStringResource("ucGCTitleDeleteGrowthCurve"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                GeneratedDataset.GCSpeciesForm.DeleteRow(gcSpeciesIdToDelete)
                ' The yield lookup form is disposed once its GC species row is gone.
                GeneratedDataset.YieldLookupForm.DisposeFrm()

                aryLstSpecies.Remove(GcSpeciesTypeID)
                dvSpeciesType.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SpeciesTypeID", aryLstSpecies)

                ' Hashtable keys were added as Integer. A boxed Short would not match one, so the
                ' value is widened first.
                hstblSpeciesVolume.Remove(CInt(GcSpeciesTypeID))
            End If

            ' The refresh and the event run whether or not the user confirmed the deletion.
            UpdateDgSource()
            RaiseEvent GCAgeVolumeModified(True)
        Catch edd As Exception
            ' Supress errors for Taiga and Biological Diversity
        End Try

    End Sub

    ''' <summary>
    ''' Replaces any existing table style with a single new one mapped to tableName. Column styles
    ''' are looked up by name, and a failure in any of this styling is swallowed.
    ''' </summary>
    Private Sub SetDGTableStyle(ByVal tableName As String)
        Try
            With Me.dgAgeVolume
                .BackColor = Color.GhostWhite
                .BorderStyle = BorderStyle.None
                .CaptionBackColor = Color.RoyalBlue
                .Font = New Font("Microsoft Sans Serif", 8.25!)
                .ParentRowsBackColor = Color.Lavender
                .ParentRowsForeColor = Color.MidnightBlue
                .AllowSorting = False
            End With

            Dim myTableStyle As DataGridTableStyle = New DataGridTableStyle()
            Me.dgAgeVolume.TableStyles.Clear()
            Me.dgAgeVolume.TableStyles.Add(myTableStyle)

            With myTableStyle
                .AlternatingBackColor = Color.GhostWhite
                .GridLineColor = Color.LightBlue
                .HeaderFont = New Font("Microsoft Sans Serif", 8.25, FontStyle.Regular)
                .SelectionBackColor = Color.Teal
                .SelectionForeColor = Color.PaleGreen
                .MappingName = tableName
                .PreferredColumnWidth = 100
                .PreferredRowHeight = 15
                .AllowSorting = False
                .GridColumnStyles("Age").ReadOnly = True
                .GridColumnStyles("Age").HeaderText = Global.StringUtilities.GetStringResource("ucGCEAgeDataGridColumnHeader")
                .GridColumnStyles("Total Volume").HeaderText = Global.StringUtilities.GetStringResource("ucGCETotalVolumeDataGridColumnHeader")
            End With
        Catch edd As Exception
            ' Supress errors for Taiga and Biological Diversity
        End Try
    End Sub

    ''' <summary>
    ''' Always rebuilds both tables first, so switching between the two views shows current data.
    ''' </summary>
    Private Sub UpdateDgSource()
        ListAgeVolumeForAllGCSpecies()
        UpdateAgeVolumeViewForSingleSpecies()
        If Me.chkViewAll.Checked Then
            Me.dgAgeVolume.ReadOnly = True
            Me.btnSaveGC.Enabled = False
            ' The all-species table is built from computed totals, so it is shown read-only and
            ' Save is disabled.
            Me.dgAgeVolume.DataSource = DtAgeVolAll.DefaultView
            SetDGTableStyle("AgeVolumeAll")
        Else
            Me.dgAgeVolume.ReadOnly = False
            Me.btnSaveGC.Enabled = True
            Me.dgAgeVolume.DataSource = dtAgeVolumeForOneGCSpecies.DefaultView
            ' New rows, deleted rows and Age edits are blocked. This keeps the copy row-for-row
            ' aligned with dvYieldLookup, which btnSaveGC_Click relies on.
            Me.dtAgeVolumeForOneGCSpecies.DefaultView.AllowNew = False
            Me.dtAgeVolumeForOneGCSpecies.DefaultView.AllowDelete = False
            Me.dtAgeVolumeForOneGCSpecies.Columns("Age").ReadOnly = True
            SetDGTableStyle("tblYieldLookup")
        End If
    End Sub

    ''' <summary>
    ''' Copies the selected species' yield rows into a new detached table. dvYieldLookup is kept
    ''' filtered to the same rows for the later save.
    ''' </summary>
    Private Sub UpdateAgeVolumeViewForSingleSpecies()
        Try
            dtAgeVolumeForOneGCSpecies = New DataTable("tblOptionClassifiers")

            Dim r As DataRow
            dtAgeVolumeForOneGCSpecies.Columns.Add("Age", System.Type.GetType("System.Int32"))
            dtAgeVolumeForOneGCSpecies.Columns.Add("Volume", System.Type.GetType("System.Single"))

            selectedSpecieTypeId = lstGCSpecies.SelectedValue

            GCSpeciesID = GeneratedDataset.GCSpeciesForm.GetGCSpeciesID(ucGCDetail.GCID, selectedSpecieTypeId)

            dvYieldLookup = New DataView(GeneratedDataset.YieldLookupForm.Table)
            ' The filter limits dvYieldLookup to the rows of the selected GC species.
            dvYieldLookup.RowFilter = "GCSpeciesID = " & CInt(GCSpeciesID)

            Dim dvRowYieldLookup As DataRowView
            For Each dvRowYieldLookup In dvYieldLookup

                r = dtAgeVolumeForOneGCSpecies.NewRow()
                r("Age") = dvRowYieldLookup.Row("Age")
                r("Volume") = dvRowYieldLookup.Row("Volume")

                dtAgeVolumeForOneGCSpecies.Rows.Add(r)
            Next

            Dim cmAgeVolume As CurrencyManager
            ' This runs before UpdateDgSource assigns the new source, so it applies to the view
            ' the grid is currently bound to.
            cmAgeVolume = CType(Me.BindingContext(dgAgeVolume.DataSource, dgAgeVolume.DataMember), CurrencyManager)
            CType(cmAgeVolume.List, DataView).AllowNew = False
        Catch edd As Exception
            ' Supress errors for Taiga and Biological Diversity
        End Try

    End Sub

    ''' <summary>
    ''' Writes row i of the edited copy into row i of dvYieldLookup. This holds because both were
    ''' built from the same filtered view and rows cannot be added or removed in between.
    ''' </summary>
    Private Sub btnSaveGC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveGC.Click
        Try
            For dataGridRowNum As Integer = 0 To dtAgeVolumeForOneGCSpecies.Rows.Count - 1
                dvYieldLookup(dataGridRowNum).Row("Age") = dtAgeVolumeForOneGCSpecies.Rows(dataGridRowNum)("Age")
                dvYieldLookup(dataGridRowNum).Row("Volume") = dtAgeVolumeForOneGCSpecies.Rows(dataGridRowNum)("Volume")
            Next

            ' Persists the changes, then rebuilds the all-species table so the totals and the
            ' leading species reflect the new volumes.
            GeneratedDataset.YieldLookupForm.GetInstance.UpdateDataSet()

            ListAgeVolumeForAllGCSpecies()

            RaiseEvent GCAgeVolumeModified(True)
        Catch edd As Exception
            ' Show the error so the user knows the volumes were not saved
            MessageBox.Show(edd.Message, "", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub btnAddGCSpecies_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddGCSpecies.Click
        Try
            ' Add another spices to the GroupGrowthCurve
            ' Init 1yr - 400yrs in # of yrs and 0 m3/ha
            Dim success As Boolean = True
            ' Adding the same species type to the curve twice is refused before any rows are
            ' written.
            Dim newSpeciesTypeID As Short = cbSpecies.SelectedValue
            If GeneratedDataset.GCSpeciesForm.GetSpeciesIDsForOneGCID(ucGCDetail.GCID).Contains(newSpeciesTypeID) Then
                MessageBox.Show(Global.StringUtilities.GetStringResource("ucGCSelectedSpeciesAlready"), Global.StringUtilities.GetStringResource("ucGCAddGCSpecies"), System.Windows.Forms.MessageBoxButtons.OK)
                Exit Sub
            End If

            ' Add one GCSpecies and the Initialized record to the YieldLookup Table
            Dim GCSpeciesID As Integer = 0
            ' The steps run in order: the GC species row, then the group lookup entry, then the
            ' biomass lookup for the current scenario, then the default age and volume rows keyed
            ' by GCSpeciesID.
            success = GeneratedDataset.GCSpeciesForm.AddRow(GCSpeciesID, ucGCDetail.GCID, newSpeciesTypeID, 1, -9, -1.0F)
            success = GeneratedDataset.GCGroupLookupForm.AddRow(1, ucGCDetail.GCID)
            GeneratedDataset.SpeciesTypeForm.AddBioTotalStemwoodAndRunBiomassTurnoverScenarioLookup(RunBioConversionID, 1, newSpeciesTypeID, 1)
            ' The default rows span ages up to the largest EndingAge in the age class table, using
            ' the class size of age class ID 3.
            Dim maxAge As Integer = GeneratedDataset.Utilities.GetColumnMaxValue(GeneratedDataset.AgeClassForm.Table, "EndingAge")
            Dim AgeClassSize As Int16 = CShort(GeneratedDataset.AgeClassForm.Table.FindByAgeClassID(3).AgeClassSize) '3 stands for Ageclass ID which is in years
            success = GeneratedDataset.YieldLookupForm.AddDefaultAgeVolume(GCSpeciesID, maxAge, AgeClassSize)

            ' The species list is reloaded and the list filter is rewritten so the new species
            ' appears in lstGCSpecies.
            aryLstSpecies = GeneratedDataset.GCSpeciesForm.GetSpeciesIDsForOneGCID(ucGCDetail.GCID)
            dvSpeciesType.RowFilter = GeneratedDataset.Utilities.SetDataviewRowFilterStr("SpeciesTypeID", aryLstSpecies)

            If chkViewAll.Checked Then
                ' Unchecking fires chkViewAll_CheckedChanged, which refreshes the grid. Only the
                ' Else branch needs to call UpdateDgSource itself, so either way the grid
                ' refreshes once.
                chkViewAll.Checked = False
            Else

                UpdateDgSource()
            End If
        Catch edd As Exception
            ' Supress errors for Taiga and Biological Diversity
        End Try
    End Sub

    Private Sub lstGCSpecies_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstGCSpecies.SelectedIndexChanged
        ' Ignores the deselect step, and events raised while InitBindControls is still binding.
        If Me.lstGCSpecies.SelectedIndex = -1 Or Not InitBindingDone Then
            Exit Sub
        Else
            If chkViewAll.Checked Then
                ' Switching to the single-species view triggers the refresh through
                ' CheckedChanged; returning here avoids a second refresh.
                chkViewAll.Checked = False
                Exit Sub
            Else
                ' Unchecked
                UpdateDgSource()
            End If
        End If
    End Sub

    Private Sub chkViewAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkViewAll.CheckedChanged
        ' Both views share this refresh, which rebuilds both tables and rebinds the grid to the
        ' one the checkbox selects.
        UpdateDgSource()
    End Sub

    Private Sub delItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles delItem.Click
        DelteOneGCSpecies()
    End Sub

    Private Sub lstGCSpecies_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstGCSpecies.KeyDown
        Try
            ' The Delete key works only while a species is selected; it goes through the same
            ' confirmation as the menu item.
            If e.KeyCode = System.Windows.Forms.Keys.Delete And Me.lstGCSpecies.SelectedIndex <> -1 Then
                DelteOneGCSpecies()
            End If
        Catch edd As Exception
            ' Supress errors for Taiga and Biological Diversity
            Trace.WriteLine(edd.ToString)
        End Try
    End Sub

    Private Sub cbRunBiomassConversion_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRunBiomassConversion.SelectedIndexChanged
        If Not InitBindingDone Then
            Exit Sub
        End If
        Try
            ' The stored scenario ID is used when biomass lookups are added for a new species.
            RunBioConversionID = cbRunBiomassConversion.SelectedValue
        Catch edd As Exception
            ' Supress errors for Taiga and Biological Diversity
        End Try
    End Sub

#Region " Copy and Paste "

    'Copying/pasting an individual table through a copy and paste popup menu
    'clicking on the copy will copy the whole table into the clipboard with its
    ''schema and colunm names.
    'Paste operation will always replace the table in the clipboard (clear it out
    'and paste everything from the table in the memory
    Private Sub copyMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles copyMenu.Click

        ' Copy and paste work only on the editable single-species table.
        If chkViewAll.Checked Then
            MessageBox.Show(Global.StringUtilities.GetStringResource("ucGCUncheckViewSpecies"), Global.StringUtilities.GetStringResource("ucGCCopyPasteGrowthCurveTitle"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            ' Clone gives the Age and Volume schema without rows. Only the grid's selected rows
            ' are imported and placed on the clipboard as a DataTable.
            Dim dt As DataTable = dtAgeVolumeForOneGCSpecies.Clone()
            Dim dr As DataRow

            For Each dr In GeneratedDataset.Utilities.GetSelectedRows(dgAgeVolume)
                dt.ImportRow(dr)
            Next

            System.Windows.Forms.Clipboard.SetDataObject(dt)
        Catch edd As Exception
            ' Supress errors for Taiga and Biological Diversity
        End Try

    End Sub


    'Paste the table in the clipboard to
    Private Sub pasteMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pasteMenu.Click

        If chkViewAll.Checked Then
            MessageBox.Show(Global.StringUtilities.GetStringResource("ucUnChekViewall"), Global.StringUtilities.GetStringResource("ucGCcopyPasteGrowthCurve"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim myDataObject As IDataObject = Clipboard.GetDataObject()
        If IsNothing(myDataObject) Then
            MessageBox.Show(Global.StringUtilities.GetStringResource("ucNoDataInClipboard"), Global.StringUtilities.GetStringResource("ucGCcopyPasteGrowthCurve"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim dt As DataTable = Nothing
        ' A DataTable copied from this editor is read first in the persistent-object format, then
        ' in the DataTable format. Otherwise CSV data, as from a spreadsheet, is parsed into a
        ' table.
        If myDataObject.GetDataPresent("System.Data.Datatable", True) Then
            ' paste from Genus
            dt = myDataObject.GetData("WindowsForms10PersistentObject", True)
            If IsNothing(dt) Then
                dt = myDataObject.GetData("System.Data.DataTable", True)
            End If
        ElseIf myDataObject.GetDataPresent(DataFormats.CommaSeparatedValue) Then
            ' paste from Excel
            dt = GeneratedDataset.Utilities.GetExcelTableFromClipboard()
        End If

        If Not IsNothing(dt) AndAlso dt.Rows.Count > 0 Then
            Dim startRow As Integer = dgAgeVolume.CurrentRowIndex
            Dim selectedColumn As Integer ' process which column
            ' A two-column table is taken to be Age and Volume, so its second column is used. Any
            ' other shape uses the first column as the volume values.
            If dt.Columns.Count = 2 Then
                selectedColumn = 1 ' volume
            Else
                selectedColumn = 0 ' age
            End If

            Dim i As Integer
            Try
                For i = 0 To dt.Rows.Count - 1
                    ' Pasting starts at the grid's current row. With the cursor on row 5 and 3
                    ' rows pasted, rows 5, 6 and 7 change. A row past the end throws, and the
                    ' writes already made stay. Changes stay local until Save.
                    Me.dtAgeVolumeForOneGCSpecies.Rows(i + startRow)("Volume") = dt.Rows(i)(selectedColumn)
                Next
            Catch edd As Exception
                ' Supress errors for Taiga and Biological Diversity
            End Try
        End If

    End Sub

#End Region


End Class
