' Builds a single-instance user control for editing biomass conversion scenarios, with each
' scenario's volume-to-biomass parameters per SPU and species and its biomass-to-carbon
' multipliers. The constructor creates the in-memory grid table first, then binds the list, combo
' boxes and grid, and only after that allows selection changes to fill the parameter text boxes.
' Text boxes are filled from GeneratedDataset tables keyed by the selected scenario, SPU and
' species, and edits are written back through the same dataset forms. The methods share several
' fields: dtBioCarbon, dtSPUDetails, selBioConvId and the addingNew, doingCopy and
' okToHandleIndexChanges flags. Nearly every method catches its own exceptions, logs them and
' continues, so a failure leaves the screen partly filled rather than stopping the application.
Imports Logger
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports DbXmlUtilities
Imports System.Threading
Imports [Global]
Imports [Global].StringUtilities
Imports ArchiveIndexDataset

Partial Public Class FrmBioConvComposer
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The constructor is Private, so getInstance is the only way to create the control. The UI
    ''' culture is set from ci before InitializeComponent so that controls built afterward use that
    ''' culture.
    ''' </summary>
    Private Sub New()
        Thread.CurrentThread.CurrentUICulture = ci
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' dtBioCarbon and its grid table style must exist before BindingControls assigns the table
        ' to dgBioToCarbon.
        addBioToCarbonTable()
        ' Add any initialization after the InitializeComponent() call
        Me.BindingControls()
        ' This flag is set only after binding is complete. Until then displayBioStemParameters
        ' returns without doing anything, so selection changes raised while the controls are being
        ' bound are ignored.
        okToHandleIndexChanges = True
        setToolTips()
        ' The handler is called directly with no sender or event arguments, so the parameter
        ' fields are filled for whatever scenario binding left selected.
        lstBioConver_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Lazy single instance with no locking. The first call builds and binds the whole control, and
    ''' every later call returns that same object, so its fields and selections persist between
    ''' uses.
    ''' </summary>
    Public Shared Function getInstance() As FrmBioConvComposer
        If _theInstance Is Nothing Then
            _theInstance = New FrmBioConvComposer
        End If
        Return _theInstance
    End Function

    ''' <summary>
    ''' Disposes the designer's components container only on an explicit dispose, then lets the base
    ''' UserControl release the child controls.
    ''' </summary>
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private Sub BindingControls()
        Try
            ' Bind combobox with species name
            cbSpecies.DataSource = GeneratedDataset.SpeciesTypeForm.Table
            ' DisplayMember and ValueMember are set after DataSource, so SelectedValue returns the
            ' species ID, which displayBioStemParameters converts to Int16.
            cbSpecies.DisplayMember = "SpeciesTypeName"
            cbSpecies.ValueMember = "SpeciesTypeID"
            ' Bind list box with biomass conversion name
            lstBioConver.DataSource = GeneratedDataset.RunBiomassConversionScenarioForm.Table
            lstBioConver.DisplayMember = "Name"
            lstBioConver.ValueMember = "RunBiomassConversionScenarioID"
            ' Bind spus combobox inside volume to biomass tab
            BuildAndFieldSPUDeatilTable()
            ' dtSPUDetails is rebuilt just before binding, so the SPU combo shows one entry per
            ' SPU row with its combined admin and eco name.
            cbSpus.DataSource = dtSPUDetails
            cbSpus.DisplayMember = "AdminEcoName"
            cbSpus.ValueMember = "SPUID"
            ' Bind bio_to_carbon table
            dgBioToCarbon.DataSource = dtBioCarbon
            ' Load and select the 1st record in the list box, only if there is at least one biocon. records
            If lstBioConver.Items.Count > 0 Then
                ' Unselect all
                lstBioConver.SelectedIndex = -1
                ' Reselect the 1st one
                lstBioConver.SelectedIndex = 0
                ' As with the list box, moving from -1 to 0 forces a selection change even if
                ' index 0 was already selected, so handlers that depend on the species run once.
                ' This only happens when at least one scenario exists.
                cbSpecies.SelectedIndex = -1
                cbSpecies.SelectedIndex = 0
            End If
            ' Disable the possibility to add record in the bio_2_carbon table
            Dim myCurrencyM As CurrencyManager = Me.BindingContext(dgBioToCarbon.DataSource, dgBioToCarbon.DataMember)
            Dim myDataView As DataView = myCurrencyM.List
            myDataView.AllowNew = False
        Catch ex As Exception
            ' A failure anywhere above skips the remaining bindings and the AllowNew change, and
            ' is only logged.
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Joins each SPU to its admin and eco boundary names. For example, admin "North" and eco
    ''' "Plains" give the display text "North - Plains".
    ''' </summary>
    Private Sub BuildAndFieldSPUDeatilTable()
        Dim adminColName As String
        Dim ecoColName As String
        ' Create new datatable that will combine admin and eco names
        dtSPUDetails = New DataTable("SPUDetails")
        dtSPUDetails.Columns.Add("SPUID", System.Type.GetType("System.Int32"))
        dtSPUDetails.Columns.Add("AdminEcoName", System.Type.GetType("System.String"))
        Dim drSPU As DataRow
        Dim myRow As DataRow
        ' Fill the new datatable
        For Each drSPU In GeneratedDataset.SPUForm.Table.Rows
            myRow = dtSPUDetails.NewRow
            myRow("SPUID") = drSPU("SPUID")
            ' Boundary IDs are converted to Int16 before the lookup, so values above 32767 throw
            ' an overflow exception. If a lookup finds no row, reading the name throws, and that
            ' exception reaches the Try in BindingControls.
            adminColName = GeneratedDataset.AdminBoundaryForm.Table.FindByAdminBoundaryID(CType(drSPU("AdminBoundaryID"), Int16)).AdminBoundaryName
            ecoColName = GeneratedDataset.EcoBoundaryForm.Table.FindByEcoBoundaryID(CType(drSPU("EcoBoundaryID"), Int16)).EcoBoundaryName
            myRow("AdminEcoName") = (adminColName + " - " + ecoColName)
            dtSPUDetails.Rows.Add(myRow)
        Next
    End Sub

    ''' <summary>
    ''' Reassigns the data source after a scenario row is deleted so the list box reflects the table
    ''' again. Display and value members are set again to match BindingControls.
    ''' </summary>
    Private Sub UpdateBindingAfterDelte()
        Try
            ' Bind list box with biomass conversion name
            lstBioConver.DataSource = GeneratedDataset.RunBiomassConversionScenarioForm.Table
            lstBioConver.DisplayMember = "Name"
            lstBioConver.ValueMember = "RunBiomassConversionScenarioID"
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The table exists only in memory as an editing surface. It is never bound to a database
    ''' adapter here; displayBioCarbonParameters fills it from the dataset.
    ''' </summary>
    Private Sub addBioToCarbonTable()
        Try
            ' Bio_2_Carbon table
            dtBioCarbon = New DataTable("BioToCarbon")
            ' Columns definition
            ' BiomassID column data type single and is readonly for users.
            Dim colBioID As New DataColumn("BiomassID")
            colBioID.DataType = System.Type.GetType("System.Single")
            colBioID.ReadOnly = True
            ' BiomassComponentName column data type string and is readonly for users.
            Dim colBioName As New DataColumn("BiomassComponentName")
            colBioName.DataType = System.Type.GetType("System.String")
            colBioName.ReadOnly = True
            ' hardwood column data type double, is not read only and has a default value of 0.
            Dim colHard As New DataColumn("HardwoodMultiplier")
            colHard.DataType = System.Type.GetType("System.Double")
            colHard.ReadOnly = False
            ' A default of 0.0 gives a new row a multiplier even if no value is supplied for it.
            colHard.DefaultValue = 0.0
            'softwood column data type double, is not read only and has a default value of 0.
            Dim colSoft As New DataColumn("SoftwoodMultiplier")
            colSoft.DataType = System.Type.GetType("System.Double")
            colSoft.ReadOnly = False
            colSoft.DefaultValue = 0.0
            ' Inserting columns into the tables
            dtBioCarbon.Columns.Add(colBioID)
            dtBioCarbon.Columns.Add(colBioName)
            dtBioCarbon.Columns.Add(colHard)
            dtBioCarbon.Columns.Add(colSoft)
            ' Appearance of tables
            formatGridWithBothTableAndColumnStyles()
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the parameter row for the composite key (scenario, selected SPU, selected species). If
    ''' no row exists, the text boxes keep whatever values they showed before, because nothing is
    ''' cleared here.
    ''' </summary>
    Private Sub displayBioStemParameters(ByVal selBioConvId As Int16)
        Try
            If Me.okToHandleIndexChanges = True Then
                Dim curRow As GeneratedDataset.BioTotalStemwoodData.tblBioTotalStemwoodRow
                Dim selSPUId As Int16
                Dim selSpeciesId As Int16
                ' SelectedValue is converted to Int16. If the combo has no selection, the
                ' conversion can fail, and the catch below logs the error.
                selSPUId = CType(cbSpus.SelectedValue, Int16)
                selSpeciesId = CType(cbSpecies.SelectedValue, Int16)
                curRow = GeneratedDataset.BioTotalStemwoodForm.Table.FindByRunBiomassConversionScenarioIDSPUIDSpeciesTypeID(selBioConvId, selSPUId, selSpeciesId)
                If Not (curRow Is Nothing) Then
                    ' Numeric fields are converted to text implicitly, so the formatting follows
                    ' the current culture.
                    A.Text = curRow.A
                    B.Text = curRow.B
                    min_volume.Text = curRow.min_volume
                    max_volume.Text = curRow.max_volume
                    a_nonmerch.Text = curRow.a_nonmerch
                    b_nonmerch.Text = curRow.b_nonmerch
                    k_nonmerch.Text = curRow.k_nonmerch
                    cap_nonmerch.Text = curRow.cap_nonmerch
                    a_sap.Text = curRow.a_sap
                    b_sap.Text = curRow.b_sap
                    k_sap.Text = curRow.k_sap
                    cap_sap.Text = curRow.cap_sap
                    a1.Text = curRow.a1
                    a2.Text = curRow.a2
                    a3.Text = curRow.a3
                    b1.Text = curRow.b1
                    b2.Text = curRow.b2
                    b3.Text = curRow.b3
                    c1.Text = curRow.c1
                    c2.Text = curRow.c2
                    c3.Text = curRow.c3
                    low_stemwood_prop.Text = curRow.low_stemwood_prop
                    low_stembark_prop.Text = curRow.low_stembark_prop
                    low_branches_prop.Text = curRow.low_branches_prop
                    low_foliage_prop.Text = curRow.low_foliage_prop
                    high_stemwood_prop.Text = curRow.high_stemwood_prop
                    high_stembark_prop.Text = curRow.high_stembark_prop
                    high_branches_prop.Text = curRow.high_branches_prop
                    high_foliage_prop.Text = curRow.high_foliage_prop
                End If
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Clears only the coefficient boxes. The min and max volume boxes and the low and high
    ''' proportion boxes keep their values.
    ''' </summary>
    Private Sub clearBioStemParameters()
        Try
            A.Text = ""
            B.Text = ""
            a_nonmerch.Text = ""
            b_nonmerch.Text = ""
            k_nonmerch.Text = ""
            cap_nonmerch.Text = ""
            a_sap.Text = ""
            b_sap.Text = ""
            k_sap.Text = ""
            cap_sap.Text = ""
            a1.Text = ""
            a2.Text = ""
            a3.Text = ""
            b1.Text = ""
            b2.Text = ""
            b3.Text = ""
            c1.Text = ""
            c2.Text = ""
            c3.Text = ""
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' dtBioCarbon is emptied before the Try, so the grid is blank even if the query below fails.
    ''' </summary>
    Private Sub displayBioCarbonParameters(ByVal selBioConvId As Int16)
        dtBioCarbon.Clear()
        Dim tblBioCarb As GeneratedDataset.BiomassToCarbonData.tblBiomassToCarbonDataTable
        tblBioCarb = GeneratedDataset.BiomassToCarbonForm.Table
        Dim curRow As GeneratedDataset.BiomassToCarbonData.tblBiomassToCarbonRow
        Dim newRow As DataRow
        Dim dtBiomassComponent As DataTable
        Dim theId As Object
        Dim drBiomassComponent As DataRow
        Try
            ' Component names come straight from tblBiomassComponent, while the multipliers come
            ' from the in-memory BiomassToCarbon table.
            dtBiomassComponent = Utilities.ExecuteQuery("SELECT * FROM tblBiomassComponent")
            For Each drBiomassComponent In dtBiomassComponent.Rows
                ' theId is a boxed Int32, so the comparison below is late-bound. For example,
                ' component IDs 1 to 7 produce grid rows only for IDs 1 to 5.
                theId = Convert.ToInt32(drBiomassComponent("BiomassID"))
                ' Ignore Biomass component greater than 5
                If Not theId > 5 Then
                    newRow = dtBioCarbon.NewRow
                    newRow("BiomassID") = theId
                    newRow("BiomassComponentName") = drBiomassComponent("BiomassComponentName")
                    ' Each component has two rows per scenario, told apart by the Softwood flag:
                    ' False gives the hardwood multiplier and True the softwood one. If either row
                    ' is missing, reading Multiplier throws, and the loop stops with only the
                    ' earlier components shown.
                    newRow("HardwoodMultiplier") = GeneratedDataset.BiomassToCarbonForm.Table.FindByBiomassIDRunBiomassConversionScenarioIDSoftwood(CType(theId, Int16), selBioConvId, False).Multiplier
                    newRow("SoftwoodMultiplier") = GeneratedDataset.BiomassToCarbonForm.Table.FindByBiomassIDRunBiomassConversionScenarioIDSoftwood(CType(theId, Int16), selBioConvId, True).Multiplier
                    dtBioCarbon.Rows.Add(newRow)
                End If
            Next
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
            ' Logging the scenario ID helps identify which scenario had an incomplete set of
            ' multiplier rows.
            Log.WriteLine(selBioConvId)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the name and description from the form, either as a new scenario or over the selected
    ''' one. For a new scenario it then seeds or copies the child parameter sets, and on success it
    ''' records the scenario in the user's options file.
    ''' </summary>
    Private Sub addOrUpdateRunBioConvRecord()

        Try
            ' get the user input form run biomass conversion form
            Dim newName As String = txtName.Text.Trim
            If doingCopy Then
                ' The copy prefix is added before the length checks, so it counts toward the
                ' 50-character limit.
                newName = GetStringResource("CopyOf") + " " + newName
            End If
            If Len(newName) = 0 Then '  if the length of the new name is zero
                newName = "New volume to biomass assumption"
            ElseIf Len(newName) > 50 Then ' if the length is greater than 50 chars
                ' Substring(0, 49) keeps 49 characters. For example, a 60-character name is stored
                ' as its first 49 characters.
                newName = newName.Substring(0, 49)
            End If
            Dim newDesc As String = txtDesc.Text.Trim
            If Len(newDesc) = 0 Then ' if the length of the new description is zero
                newDesc = GetStringResource("ACCreatedOnDefaultDescription") + " " + Now.ToShortDateString
            ElseIf Len(newDesc) > 255 Then ' if the length is greater than 255 chars
                ' The description is cut the same way. A 300-character description keeps its first
                ' 254 characters.
                newDesc = newDesc.Substring(0, 254)
            End If

            ' For a new scenario, newId starts at 0 and is passed to AddRow. The value it holds
            ' afterward is used as the key for the default parameters, the options entry and the
            ' final list selection.
            Dim newId As Int16 = 0
            Dim wasSuccessful As Boolean = False
            If addingNew Then
                wasSuccessful = GeneratedDataset.RunBiomassConversionScenarioForm.AddRow(newId, newName, newDesc)
            Else
                newId = selBioConvId
                wasSuccessful = GeneratedDataset.RunBiomassConversionScenarioForm.UpdateRow(newId, newName, newDesc)
            End If
            ' Shows the outcome to the user whether or not the save worked. The wording depends on
            ' the addingNew flag.
            AssumptionUtils.displayAddUpdateMessage(True, wasSuccessful, Me.addingNew, "run biomass conversion", "Run Biomass Conversion")

            ' Child parameters are written only after the scenario row itself was saved. A copy
            ' reads from selBioConvId, the source scenario, and writes under newId.
            If wasSuccessful Then
                If addingNew Then
                    ' Add default value for volume to biomass per new ID
                    If Not doingCopy Then
                        setDefaultVolumeToBiomassParas(newId)
                        setDefaultBiomassToCarbonParas(newId)
                    Else
                        copyVolumeToBiomassParas(selBioConvId, newId)
                        copyBiomassToCarbonParas(selBioConvId, newId)
                    End If
                End If
                ' Save the user assumption
                Dim composer As Options = Options.getInstance("", True)
                composer.addAsummptionValue(XmlUtil.BIOMASS_CONVERSION, newId, newName)
                composer.save()
            End If
            ' Runs even when the save failed. Selecting the ID makes the list follow a new or
            ' renamed scenario.
            lstBioConver.SelectedValue = newId
        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Writes every text box of the stem conversion tab to the BioTotalStemwood row for the
    ''' selected scenario, SPU and species in a single UpdateRow call.
    ''' </summary>
    Private Sub updateBiomassTotalStemwoodRecord()
        Try
            ' get the user input for stem conversion tab and update the tblStemConversions table
            Dim selBioId As Int16 = Me.selBioConvId  '  retrieve the selected bio conver id from the run biomass conver list box
            Dim selectedSpus As Int16 = cbSpus.SelectedValue
            Dim selSpecies As Int16 = cbSpecies.SelectedValue
            Dim pValueA, pValueB, pValuea_nonmerch, pValueb_nonmerch, pValueCap_nomerch As Double
            Dim pValuek_nonmerch, pValuea_sap, pValueb_sap, pValuek_sap, pValueCap_sap As Double
            Dim pValuea1, pValuea2, pValuea3, pValueb1, pValueb2, pValueb3, pValuec1, pValuec2, pValuec3 As Double
            Dim pValueLowStemwood_prop, pValueLowStembark_prop, pValueLowBranches_prop, pValueLowFoliage_prop As Double
            Dim pValueHighStemwood_prop, pValueHighStembark_prop, pValueHighBranches_prop, pValueHighFoliage_prop As Double
            Dim pValueMinVolume, pValueMaxVolume As Double

            Try
                ' Each box is parsed on its own using the current culture. Text that is empty or
                ' cannot be parsed becomes 0.0, so one bad field does not block saving the others.
                pValueA = CType(A.Text, Double)
            Catch
                pValueA = 0.0
            End Try
            Try
                pValueB = CType(B.Text, Double)
            Catch
                pValueB = 0.0
            End Try
            Try
                pValuea_nonmerch = CType(Me.a_nonmerch.Text, Double)
            Catch
                pValuea_nonmerch = 0.0
            End Try
            Try
                pValueb_nonmerch = CType(Me.b_nonmerch.Text, Double)
            Catch
                pValueb_nonmerch = 0.0
            End Try
            Try
                pValuek_nonmerch = CType(Me.k_nonmerch.Text, Double)
            Catch
                pValuek_nonmerch = 0.0
            End Try
            Try
                ' The catch leaves this value unassigned, so a failed parse keeps its initial
                ' value of 0.
                pValueCap_nomerch = CType(Me.cap_nonmerch.Text, Double)
            Catch
            End Try
            Try
                pValuea_sap = CType(Me.a_sap.Text, Double)
            Catch
                pValuea_sap = 0.0
            End Try
            Try
                pValueb_sap = CType(Me.b_sap.Text, Double)
            Catch
                pValueb_sap = 0.0
            End Try
            Try
                pValuek_sap = CType(Me.k_sap.Text, Double)
            Catch
                pValuek_sap = 0.0
            End Try
            Try
                pValueCap_sap = CType(Me.cap_sap.Text, Double)
            Catch
                pValueCap_sap = 0.0
            End Try
            Try
                pValuea1 = CType(Me.a1.Text, Double)
            Catch
                pValuea1 = 0.0
            End Try
            Try
                pValuea2 = CType(Me.a2.Text, Double)
            Catch
                pValuea2 = 0.0
            End Try
            Try
                pValuea3 = CType(Me.a3.Text, Double)
            Catch
                pValuea3 = 0.0
            End Try
            Try
                pValueb1 = CType(Me.b1.Text, Double)
            Catch
                pValueb1 = 0.0
            End Try
            Try
                pValueb2 = CType(Me.b2.Text, Double)
            Catch
                pValueb2 = 0.0
            End Try
            Try
                pValueb3 = CType(Me.b3.Text, Double)
            Catch
                pValueb3 = 0.0
            End Try
            Try
                pValuec1 = CType(Me.c1.Text, Double)
            Catch
                pValuec1 = 0.0
            End Try
            Try
                pValuec2 = CType(Me.c2.Text, Double)
            Catch
                pValuec2 = 0.0
            End Try
            Try
                pValuec3 = CType(Me.c3.Text, Double)
            Catch
                pValuec3 = 0.0
            End Try
            Try
                pValueMinVolume = CType(Me.min_volume.Text, Double)
            Catch
                pValueMinVolume = 0.0
            End Try
            Try
                pValueMaxVolume = CType(Me.max_volume.Text, Double)
            Catch
                pValueMaxVolume = 0.0
            End Try
            Try
                pValueLowStemwood_prop = CType(Me.low_stemwood_prop.Text, Double)
            Catch
                pValueLowStemwood_prop = 0.0
            End Try
            Try
                pValueHighStemwood_prop = CType(Me.high_stemwood_prop.Text, Double)
            Catch
                pValueHighStemwood_prop = 0.0
            End Try
            Try
                pValueLowStembark_prop = CType(Me.low_stembark_prop.Text, Double)
            Catch
                pValueLowStembark_prop = 0.0
            End Try
            Try
                pValueHighStembark_prop = CType(Me.high_stembark_prop.Text, Double)
            Catch
                pValueHighStembark_prop = 0.0
            End Try
            Try
                pValueLowBranches_prop = CType(Me.low_branches_prop.Text, Double)
            Catch
                pValueLowBranches_prop = 0.0
            End Try
            Try
                pValueHighBranches_prop = CType(Me.high_branches_prop.Text, Double)
            Catch
                pValueHighBranches_prop = 0.0
            End Try
            Try
                pValueLowFoliage_prop = CType(Me.low_foliage_prop.Text, Double)
            Catch
                pValueLowFoliage_prop = 0.0
            End Try
            Try
                pValueHighFoliage_prop = CType(Me.high_foliage_prop.Text, Double)
            Catch
                pValueHighFoliage_prop = 0.0
            End Try

            ' The proportion arguments are passed in low/high pairs for each component, not in the
            ' order they are declared above. Any change must keep this order matching UpdateRow's
            ' parameter list.
            GeneratedDataset.BioTotalStemwoodForm.UpdateRow(selBioId, selectedSpus, selSpecies, pValueA, pValueB, _
                                                            pValuea_nonmerch, pValueb_nonmerch, pValuek_nonmerch, _
                                                            pValueCap_nomerch, pValuea_sap, pValueb_sap, pValuek_sap, _
                                                            pValueCap_sap, pValuea1, pValuea2, pValuea3, pValueb1, pValueb2, _
                                                            pValueb3, pValuec1, pValuec2, pValuec3, pValueMinVolume, pValueMaxVolume, _
                                                            pValueLowStemwood_prop, pValueHighStemwood_prop, pValueLowStembark_prop, _
                                                            pValueHighStembark_prop, pValueLowBranches_prop, pValueHighBranches_prop, _
                                                            pValueLowFoliage_prop, pValueHighFoliage_prop, True)

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Defines how dgBioToCarbon displays dtBioCarbon: alternating row colors, a bold header and
    ''' three column styles. BiomassID has no column style, so it stays hidden.
    ''' </summary>
    Private Sub formatGridWithBothTableAndColumnStyles()
        Try
            ' Create the table style
            Dim myDgts1 As New System.Windows.Forms.DataGridTableStyle
            With myDgts1
                .AlternatingBackColor = System.Drawing.Color.GhostWhite
                .HeaderFont = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
                ' This must equal the DataTable name "BioToCarbon", otherwise the grid ignores the
                ' style and shows every column with default settings.
                .MappingName = "BioToCarbon"
                .PreferredColumnWidth = 125
                .PreferredRowHeight = 15
            End With

            ' Create the BiomassComponentName column
            Dim dgcol0 As New System.Windows.Forms.DataGridTextBoxColumn
            With dgcol0
                .HeaderText = GetStringResource("BiomassComponentColHeader")
                .MappingName = "BiomassComponentName"
                ' The component name is read-only both here and in the table, so only the two
                ' multiplier columns can be edited.
                .ReadOnly = True
                .Width = 210
            End With

            ' Create the HardwoodMultiplier column
            Dim dgcol1 As New System.Windows.Forms.DataGridTextBoxColumn
            With dgcol1
                .HeaderText = GetStringResource("HardwoodMultiplierColHeader")
                .MappingName = "HardwoodMultiplier"
                .Width = 120
                .Alignment = HorizontalAlignment.Center
            End With

            ' Create the SoftwoodMultiplier column
            Dim dgcol2 As New System.Windows.Forms.DataGridTextBoxColumn
            With dgcol2
                .HeaderText = GetStringResource("SoftwoodMultiplierColHeader")
                .MappingName = "SoftwoodMultiplier"
                .Width = 120
                .Alignment = HorizontalAlignment.Center
            End With

            ' Add the three columns to the table style
            myDgts1.GridColumnStyles.AddRange(New DataGridColumnStyle() {dgcol0, dgcol1, dgcol2})

            dgBioToCarbon.TableStyles.Add(myDgts1)

        Catch ex As Exception
            Log.WriteLine(ex.ToString)
        End Try
    End Sub

End Class
