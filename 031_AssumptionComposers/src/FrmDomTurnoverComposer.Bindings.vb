' Manages the data side of a user control that edits DOM turnover scenarios. It binds the scenario
' list and the eco-boundary and soil-pool combos, shows the stored parameters for the selected
' scenario, and writes edits back through the generated dataset forms. Each scenario owns child
' rows keyed by its ID: turnover lookup rows per eco boundary, DOM parameter rows per soil pool,
' and peat rows. A new scenario's main row is written first, and its ID then keys child rows
' copied from the selected scenario or filled from archive defaults. The enable/disable pairs
' switch boxes and buttons between viewing and editing.
Option Strict Off
Option Explicit On

Imports [Global]

Partial Public Class FrmDomTurnoverComposer
    Inherits UserControl
    ''Raised when the simulation should be reset
    ''' <summary>
    ''' Index-change handlers check okToHandleIndexChanges, so it stays False while the lists are
    ''' bound. Otherwise each DataSource and SelectedIndex assignment would run the handlers against
    ''' half-built lists.
    ''' </summary>
    Private Sub New()
        ' BindingControls sets SelectedIndex on the list, which would otherwise raise the
        ' index-change handler during construction; the flag makes the handler skip those calls.
        okToHandleIndexChanges = False
        ' Set before InitializeComponent so that resource lookups made while the controls are
        ' built use this culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        'Code to initialize the component
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        BindingControls()
        okToHandleIndexChanges = True
        setToolTips()

        ' The handler skipped the selections made during binding, so it is called once here, with
        ' no sender or event args, to fill the fields for the scenario now selected.
        Call lstDoms_SelectedIndexChanged(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' The constructor is private, so this is the only way to get the control; the first call
    ''' builds it and later calls return that same shared instance.
    ''' </summary>
    Public Shared Function getInstance() As FrmDomTurnoverComposer
        If _theInstance Is Nothing Then
            _theInstance = New FrmDomTurnoverComposer()
        End If

        Return _theInstance
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components holds designer-created resources; it is only disposed on an explicit Dispose,
        ' not when called from a finalizer.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    ''' <summary>
    ''' Binds the three selectors in order: eco boundaries, soil pools from the archive database,
    ''' then the scenario list. Any exception is logged and the remaining bindings are skipped, so a
    ''' failure early on can leave later controls unbound.
    ''' </summary>
    Private Sub BindingControls()
        Dim strSQL As String
        Dim dt As DataTable

        Try
            'get dataset for combo

            cbEco.DataSource = GeneratedDataset.EcoBoundaryForm.Table

            ' DisplayMember and ValueMember are set after DataSource, so SelectedValue on this
            ' combo returns the EcoBoundaryID that the lookup-row searches use.
            cbEco.DisplayMember = "EcoBoundaryName"
            cbEco.ValueMember = "EcoBoundaryID"
            ' A project without eco boundaries leaves the combo empty.
            If cbEco.Items.Count > 0 Then cbEco.SelectedIndex = 0

            ' Only source-name rows numbered above 12 with DMStructureID 2 are listed, and each
            ' gets SoilPoolID = Row - 13; for example Row 13 gives SoilPoolID 0 and Row 20 gives
            ' 7.
            strSQL = "SELECT tblSourceName.Description As SoilPoolName, [Row]-13 AS SoilPoolID FROM(tblSourceName) WHERE (((tblSourceName.Row)>12) AND ((tblSourceName.DMStructureID)=2));"


            ' This list comes from the archive index database, not from the project's generated
            ' dataset, so it is the same for every scenario.
            dt = ArchiveIndexDataset.Utilities.ExecuteQuery(strSQL)

            cbSoil.DataSource = dt
            cbSoil.DisplayMember = "SoilPoolName"
            cbSoil.ValueMember = "SoilPoolID"
            ' Selecting the first soil pool gives displayDomPeatParameters a key to search with
            ' before the user picks one.
            If cbSoil.Items.Count > 0 Then cbSoil.SelectedIndex = 0


            lstDoms.DataSource = GeneratedDataset.RunDOMTurnoverScenarioForm.Table

            lstDoms.DisplayMember = "Name"
            lstDoms.ValueMember = "RunDOMTurnoverScenarioID"
            If lstDoms.Items.Count > 0 Then
                ' Setting -1 first makes the next assignment a real change, so selecting index 0
                ' raises the index-change event even if it was already 0.
                lstDoms.SelectedIndex = -1 'First just to select something different.
                lstDoms.SelectedIndex = 0
            End If

        Catch ex As Exception
            ' Errors are only logged; the constructor goes on to enable handlers and fill the
            ' fields with whatever got bound.
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the scenario list to the table after a delete so the list shows the table's current
    ''' rows; the combos are left as they are.
    ''' </summary>
    Private Sub UpdateBindingAfterDeleting()
        Try

            lstDoms.DataSource = GeneratedDataset.RunDOMTurnoverScenarioForm.Table

            lstDoms.DisplayMember = "Name"
            lstDoms.ValueMember = "RunDOMTurnoverScenarioID"

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Picks, in the eco combo, the eco boundary of the first lookup row found for the given
    ''' scenario, so the turnover fields shown belong to a boundary that has data for it.
    ''' </summary>
    Private Sub setFirstAssociatedEco(ByVal selDomId As Int16)
        Dim aRows() As DataRow
        Try
            ' The filter is built by string concatenation of a numeric ID, e.g.
            ' "RunDOMTurnoverScenarioID = 5"; the parameter here shadows the class field of the
            ' same name.
            aRows = CType(GeneratedDataset.RunDOMTurnoverScenarioLookupForm.Table, DataTable).Select("RunDOMTurnoverScenarioID = " & selDomId)
            ' UBound of an empty result is -1, so the combo is left unchanged when the scenario
            ' has no lookup rows.
            If UBound(aRows) >= 0 Then
                cbEco.SelectedValue = CShort(aRows(0).Item("EcoBoundaryID"))
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Like setFirstAssociatedEco, but points the soil combo at the soil pool of the first peat row
    ''' stored for the scenario, if there is one.
    ''' </summary>
    Private Sub setFirstAssociatedSoil(ByVal selDomId As Int16)
        Dim aRows() As DataRow

        Try
            aRows = CType(GeneratedDataset.PeatForm.Table, DataTable).Select("RunDOMTurnoverScenarioID = " & selDomId)

            If UBound(aRows) >= 0 Then
                cbSoil.SelectedValue = CInt(aRows(0).Item("SoilPoolID"))

            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Looks up the DOM parameter row and the peat row by the pair (scenario ID, selected soil pool
    ''' ID) and copies their values into the text boxes. It also stores the soil pool ID in the
    ''' selSoilId field as a side effect.
    ''' </summary>
    Private Sub displayDomPeatParameters(ByVal selDomId As Int16)

        Dim drDomPara As GeneratedDataset.DOMParametersData.tblDOMParametersRow
        Dim drPeatPara As GeneratedDataset.PeatData.tblPeatRow

        Try
            ' Relies on Option Strict Off to convert the combo's Object value to the field's type;
            ' with no soil pool selected this conversion can throw, and the exception is logged.
            selSoilId = cbSoil.SelectedValue
            drDomPara = GeneratedDataset.DOMParametersForm.Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(selDomId, selSoilId)
            drPeatPara = GeneratedDataset.PeatForm.Table.FindByRunDOMTurnoverScenarioIDSoilPoolID(selDomId, selSoilId)
            ' When no DOM parameter row exists for the pair, the boxes keep the values of the
            ' previous selection rather than being cleared; callers use resetDomParas for
            ' clearing.
            If Not drDomPara Is Nothing Then
                OrganicMatterDecayRate.Text = drDomPara.OrganicMatterDecayRate
                ReferenceTemp.Text = drDomPara.ReferenceTemp
                q10.Text = drDomPara.Q10
                MaxDecayRate_soft.Text = drDomPara.MaxDecayRate_soft
                MaxDecayRate_hard.Text = drDomPara.MaxDecayRate_hard
                PropToAtmosphere.Text = drDomPara.PropToAtmosphere
            End If
            ' The carbon flux group is shown only when a peat row exists for this scenario and
            ' soil pool, so it appears or disappears as the soil combo changes.
            If Not drPeatPara Is Nothing Then
                grpCarbonFlux.Visible = True
                AnnualCarbonAddition.Text = drPeatPara.AnnualCarbonAddition
                AnnualCarbonLossRate.Text = drPeatPara.AnnualCarbonLossRate
            Else
                grpCarbonFlux.Visible = False
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the turnover text boxes from the lookup row keyed by (selected eco boundary, scenario)
    ''' and stores the eco ID in selEcoId; if no row matches, the boxes keep their previous text.
    ''' </summary>
    Private Sub displayDomTurnoverLookupParameters(ByVal selDomId As Int16)

        Dim drRunDomTurnLookup As GeneratedDataset.RunDOMTurnoverScenarioLookupData.tblRunDOMTurnoverScenarioLookupRow

        Try
            selEcoId = cbEco.SelectedValue
            drRunDomTurnLookup = GeneratedDataset.RunDOMTurnoverScenarioLookupForm.Table.FindByEcoBoundaryIDRunDOMTurnoverScenarioID(selEcoId, selDomId)
            If Not drRunDomTurnLookup Is Nothing Then
                AverageAge.Text = drRunDomTurnLookup.AverageAge
                SoftwoodFoliageFallRate.Text = drRunDomTurnLookup.SoftwoodFoliageFallRate
                HardwoodFoliageFallRate.Text = drRunDomTurnLookup.HardwoodFoliageFallRate
                StemAnnualTurnOverRate.Text = drRunDomTurnLookup.StemAnnualTurnOverRate
                SoftwoodBranchTurnOverRate.Text = drRunDomTurnLookup.SoftwoodBranchTurnOverRate
                HardwoodBranchTurnOverRate.Text = drRunDomTurnLookup.HardwoodBranchTurnOverRate
                AverageDOM.Text = drRunDomTurnLookup.AverageDOM
                DecayMult.Text = drRunDomTurnLookup.DecayMult
                SoftwoodStemSnagToDOM.Text = drRunDomTurnLookup.SoftwoodStemSnagToDOM
                HardwoodStemSnagToDOM.Text = drRunDomTurnLookup.HardwoodStemSnagToDOM
                SoftwoodBranchSnagToDOM.Text = drRunDomTurnLookup.SoftwoodBranchSnagToDOM
                HardwoodBranchSnagToDOM.Text = drRunDomTurnLookup.HardwoodBranchSnagToDOM
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Clears every turnover box that displayDomTurnoverLookupParameters fills, so that a boundary
    ''' with no lookup row does not show another boundary's values.
    ''' </summary>
    Private Sub resetTurnoverParas()
        AverageAge.Text = ""
        SoftwoodFoliageFallRate.Text = ""
        HardwoodFoliageFallRate.Text = ""
        StemAnnualTurnOverRate.Text = ""
        SoftwoodBranchTurnOverRate.Text = ""
        HardwoodBranchTurnOverRate.Text = ""
        AverageDOM.Text = ""
        DecayMult.Text = ""
        SoftwoodStemSnagToDOM.Text = ""
        HardwoodStemSnagToDOM.Text = ""
        SoftwoodBranchSnagToDOM.Text = ""
        HardwoodBranchSnagToDOM.Text = ""

    End Sub

    ''' <summary>
    ''' Clears the DOM parameter boxes and both carbon flux boxes; the carbon flux group's
    ''' visibility is not changed here.
    ''' </summary>
    Private Sub resetDomParas()
        OrganicMatterDecayRate.Text = ""
        ReferenceTemp.Text = ""
        q10.Text = ""
        MaxDecayRate_soft.Text = ""
        MaxDecayRate_hard.Text = ""
        PropToAtmosphere.Text = ""
        AnnualCarbonAddition.Text = ""
        AnnualCarbonLossRate.Text = ""
    End Sub

    ''' <summary>
    ''' Saves the scenario's name and description as a new row (addNewDom True) or as an update of
    ''' selDomId, then, on a successful add, creates its child rows. It returns whether the add or
    ''' update succeeded.
    ''' </summary>
    Private Function addOrUpdateRunDomTurnRecord() As Boolean
        Dim addSuccess As Boolean = False
        Dim name As String
        Dim description As String
        Dim selRunDomTurnId As Short

        Try
            name = Me.txtName.Text.Trim
            ' When copying, the prefix is added before the length checks, so the prefixed name is
            ' what gets trimmed and checked.
            If doingcopy Then
                name = StringUtilities.GetStringResource("CopyOf") & " " & name
            End If
            If Len(name) = 0 Then
                name = "New DOM turnover assumption"
            ElseIf Len(name) > 150 Then
                name = name.Substring(0, 149)
            End If
            description = Me.txtDesc.Text.Trim
            If Len(description) = 0 Then
                ' An empty description is replaced by a resource text followed by today's short
                ' date, so a saved record always has one.
                description = StringUtilities.GetStringResource("ACCreatedOnDefaultDescription") & " " & Now.ToShortDateString
            ElseIf Len(description) > 255 Then
                ' Descriptions over 255 characters keep their first 254.
                description = description.Substring(0, 254)
            End If
            ' Starts at 0; on an add it is passed to AddRow, and its value afterwards is the key
            ' used for the child rows, the saved option and the list selection below.
            selRunDomTurnId = 0
            If addNewDom Then
                addSuccess = GeneratedDataset.RunDOMTurnoverScenarioForm.AddRow(selRunDomTurnId, name, description)
            Else
                selRunDomTurnId = selDomId
                addSuccess = GeneratedDataset.RunDOMTurnoverScenarioForm.UpdateRow(selRunDomTurnId, name, description)
            End If
            ' Reports the result to the user before any child rows are created, so a later failure
            ' there is only logged.
            AssumptionUtils.displayAddUpdateMessage(True, addSuccess, addNewDom, "run DOM turnover", "Run DOM Turnover")
            If addSuccess Then
                'With our dataset addition, we can set a few default values if we're 
                'adding a new record - all the lookup table records, for example,
                'can be made from the most recent region and climate data.
                If addNewDom Then
                    ' The main row must exist before this point because each copy or default
                    ' method writes child rows under selRunDomTurnId. When copying, selDomId still
                    ' names the source scenario. doingcopy is cleared only on this path.
                    If doingcopy Then
                        copyDomTurnoverParasForNewDomTurnoverRecord(selDomId, selRunDomTurnId)
                        copyDomParasForNewDomTurnoverRecord(selDomId, selRunDomTurnId)
                        copyPeatForNewDomTurnoverRecord(selDomId, selRunDomTurnId)
                        doingcopy = False
                    Else
                        'Also, we should supply some default DOMParameters and For the peat.
                        setDefaultDomTurnoverParasForNewDomTurnoverRecord(selRunDomTurnId)
                        setDefaultDomParasForNewDomTurnoverRecord(selRunDomTurnId)
                        setDefaultPeatForNewDomTurnoverRecord(selRunDomTurnId)
                    End If
                End If
                ' Every successful add or update records the scenario's ID and name under the DOM
                ' turnover key in the options and saves them at once.
                Dim opts As Options = Options.getInstance("", True)
                opts.addAsummptionValue(DbXmlUtilities.XmlUtil.DOM_TURNOVER, selRunDomTurnId, name)
                opts.save()
            End If

            ' We want to select the newly added or updated record from the list box.
            lstDoms.SelectedValue = selRunDomTurnId

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
        Return addSuccess
    End Function

    ''' <summary>
    ''' Reads the DOM parameter and carbon flux boxes and writes them for the scenario in selDomId
    ''' and the soil pool selected in the combo.
    ''' </summary>
    Private Sub updateDomPeatParameters()
        Dim annCarbonAdd As Single
        Dim annCarbonLossRate As Single
        Dim maxDecayHard As Single
        Dim maxDecaySoft As Single
        Dim orgMatterDecayRate As Single
        Dim propToAtm As Single
        Dim q_10 As Single
        Dim refTemp As Single
        Dim newSelSoilId As Int16

        Try
            ' Each empty box leaves its variable at the Single default of 0, so clearing a box
            ' saves 0. Non-numeric text fails the implicit conversion that Option Strict Off
            ' allows; the failure is logged and nothing is written.
            If cbSoil.SelectedValue = "" Then

            Else
                newSelSoilId = cbSoil.SelectedValue
            End If
            If OrganicMatterDecayRate.Text = "" Then

            Else
                orgMatterDecayRate = OrganicMatterDecayRate.Text
            End If
            If ReferenceTemp.Text = "" Then

            Else
                refTemp = ReferenceTemp.Text
            End If
            If q10.Text = "" Then
            Else
                q_10 = q10.Text
            End If
            If MaxDecayRate_soft.Text = "" Then

            Else
                maxDecaySoft = MaxDecayRate_soft.Text
            End If
            If MaxDecayRate_hard.Text = "" Then

            Else
                maxDecayHard = MaxDecayRate_hard.Text
            End If
            If PropToAtmosphere.Text = "" Then

            Else
                propToAtm = PropToAtmosphere.Text
            End If
            If AnnualCarbonAddition.Text = "" Then

            Else
                annCarbonAdd = AnnualCarbonAddition.Text
            End If
            If AnnualCarbonLossRate.Text = "" Then

            Else
                annCarbonLossRate = AnnualCarbonLossRate.Text
            End If
            Logger.Log.WriteLine(StringUtilities.GetStringResource("ACtryingToModifyDOMturnoverParams"), Logger.EnumModule.LogIcons.Transaction)
            ' The peat row is written only for soil pool ID 12; every other soil pool updates the
            ' DOM parameter row alone.
            If newSelSoilId = 12 Then
                GeneratedDataset.PeatForm.UpdateRow(selDomId, newSelSoilId, annCarbonAdd, annCarbonLossRate)
            End If
            GeneratedDataset.DOMParametersForm.UpdateRow(selDomId, newSelSoilId, maxDecayHard, maxDecaySoft, orgMatterDecayRate, propToAtm, q_10, refTemp)

            Logger.Log.WriteLine(StringUtilities.GetStringResource("ACsuccessfullyModifiedDOMturnoverParams"), Logger.EnumModule.LogIcons.Transaction)
        Catch ex As Exception
            ' The failure resource text is logged first, then the exception details, so the log
            ' shows which step of the transaction failed.
            Logger.Log.WriteLine(StringUtilities.GetStringResource("ACfailedToModifyDOMturoverParams"), Logger.EnumModule.LogIcons.Failure)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Transaction)

        End Try

    End Sub
    ''' <summary>
    ''' Reads all twelve turnover boxes and writes them to the lookup row keyed by the selected eco
    ''' boundary and selDomId.
    ''' </summary>
    Private Sub updateDomTurnParameters()
        Try

            Dim agePer As Single
            Dim averageDomValue As Single
            Dim decayMultValue As Single
            Dim ecoBoundaryId As Short
            Dim hardBranchSnagToDom As Single
            Dim hardStemSnagToDom As Single
            Dim hardwoodBranchTurn As Single
            Dim hardwoodFollageFall As Single
            Dim softBranchSnag As Single
            Dim softBranchTurn As Single
            Dim softFollage As Single
            Dim softStemSnag As Single
            Dim stemAnnualTurn As Single

            ecoBoundaryId = cbEco.SelectedValue
            ' Unlike updateDomPeatParameters, there is no check for empty text here. An empty or
            ' non-numeric box makes the conversion throw, which is logged, and no lookup row is
            ' updated.
            agePer = AverageAge.Text
            softFollage = SoftwoodFoliageFallRate.Text
            hardwoodFollageFall = HardwoodFoliageFallRate.Text
            stemAnnualTurn = StemAnnualTurnOverRate.Text
            softBranchTurn = SoftwoodBranchTurnOverRate.Text
            hardwoodBranchTurn = HardwoodBranchTurnOverRate.Text
            averageDomValue = AverageDOM.Text
            decayMultValue = DecayMult.Text
            softStemSnag = SoftwoodStemSnagToDOM.Text
            hardStemSnagToDom = HardwoodStemSnagToDOM.Text
            softBranchSnag = SoftwoodBranchSnagToDOM.Text
            hardBranchSnagToDom = HardwoodBranchSnagToDOM.Text

            GeneratedDataset.RunDOMTurnoverScenarioLookupForm.UpdateRow(agePer, averageDomValue, decayMultValue, ecoBoundaryId, hardBranchSnagToDom, hardwoodBranchTurn, _
                                            hardwoodFollageFall, hardStemSnagToDom, selDomId, softBranchSnag, _
                                            softBranchTurn, softFollage, softStemSnag, stemAnnualTurn)

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try

    End Sub
    ''' <summary>
    ''' Puts the name and description into edit mode. Add, Edit, Copy and Delete are turned off so
    ''' that only Save or the cancel button can end the edit. The cancel button's text changes from
    ''' Close to Cancel.
    ''' </summary>
    Private Sub enableEditRunDom()
        Try
            txtName.ReadOnly = False
            txtDesc.ReadOnly = False

            btnAdd.Enabled = False
            btnEdit.Enabled = False
            btnCopy.Enabled = False
            btnDelete.Enabled = False
            btnSave.Enabled = True

            txtName.Focus()
            btnCancel.Text = StringUtilities.GetStringResource("Cancel")

            ''If it's a new record, let's empty the text in the data entry box.
            If addNewDom Then
                ' Only a new record starts with empty boxes; editing or copying keeps the current
                ' name and description, so a copy begins from the source's name.
                txtName.Text = Nothing
                txtDesc.Text = Nothing
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reverses enableEditRunDom: the boxes become read-only, the record buttons come back, Save is
    ''' disabled, and the button text returns to Close.
    ''' </summary>
    Private Sub disableEditRunDom()
        Try
            txtName.ReadOnly = True
            txtDesc.ReadOnly = True

            btnAdd.Enabled = True
            btnCopy.Enabled = True
            btnEdit.Enabled = True
            btnDelete.Enabled = True
            btnSave.Enabled = False

            btnCancel.Text = StringUtilities.GetStringResource("Close")

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Unlocks the turnover boxes; the eco combo is not touched, so it must not change before
    ''' updateDomTurnParameters reads it.
    ''' </summary>
    Private Sub enableEditDomTurn()
        AverageAge.ReadOnly = False
        SoftwoodFoliageFallRate.ReadOnly = False
        HardwoodFoliageFallRate.ReadOnly = False
        StemAnnualTurnOverRate.ReadOnly = False
        SoftwoodBranchTurnOverRate.ReadOnly = False
        HardwoodBranchTurnOverRate.ReadOnly = False
        AverageDOM.ReadOnly = False
        DecayMult.ReadOnly = False
        SoftwoodStemSnagToDOM.ReadOnly = False
        HardwoodStemSnagToDOM.ReadOnly = False
        SoftwoodBranchSnagToDOM.ReadOnly = False
        HardwoodBranchSnagToDOM.ReadOnly = False

    End Sub
    Private Sub disableEditDomTurn()
        AverageAge.ReadOnly = True
        SoftwoodFoliageFallRate.ReadOnly = True
        HardwoodFoliageFallRate.ReadOnly = True
        StemAnnualTurnOverRate.ReadOnly = True
        SoftwoodBranchTurnOverRate.ReadOnly = True
        HardwoodBranchTurnOverRate.ReadOnly = True
        AverageDOM.ReadOnly = True
        DecayMult.ReadOnly = True
        SoftwoodStemSnagToDOM.ReadOnly = True
        HardwoodStemSnagToDOM.ReadOnly = True
        SoftwoodBranchSnagToDOM.ReadOnly = True
        HardwoodBranchSnagToDOM.ReadOnly = True

    End Sub

    ''' <summary>
    ''' Unlocks the DOM parameter boxes and locks the soil combo. updateDomPeatParameters reads
    ''' cbSoil.SelectedValue when saving, so the pool being edited cannot change mid-edit.
    ''' </summary>
    Private Sub enableEditDomPar()
        OrganicMatterDecayRate.ReadOnly = False
        ReferenceTemp.ReadOnly = False
        q10.ReadOnly = False
        MaxDecayRate_soft.ReadOnly = False
        MaxDecayRate_hard.ReadOnly = False
        PropToAtmosphere.ReadOnly = False
        AnnualCarbonAddition.ReadOnly = False
        AnnualCarbonLossRate.ReadOnly = False
        cbSoil.Enabled = False
        cbSoil.BackColor = System.Drawing.Color.LightGray


        ' For soil pool IDs 11 and 12 the two maximum decay rates stay read-only and greyed, even
        ' in edit mode.
        If cbSoil.SelectedValue = 11 Or cbSoil.SelectedValue = 12 Then
            MaxDecayRate_soft.ReadOnly = True
            MaxDecayRate_soft.BackColor = System.Drawing.Color.LightGray
            MaxDecayRate_hard.ReadOnly = True
            MaxDecayRate_hard.BackColor = System.Drawing.Color.LightGray
        End If
    End Sub
    ''' <summary>
    ''' Locks every DOM parameter box and re-enables the soil combo; both decay-rate colours are
    ''' reset whether or not enableEditDomPar greyed them.
    ''' </summary>
    Private Sub disableEditDomPar()
        OrganicMatterDecayRate.ReadOnly = True
        ReferenceTemp.ReadOnly = True
        q10.ReadOnly = True
        MaxDecayRate_soft.ReadOnly = True
        MaxDecayRate_hard.ReadOnly = True
        PropToAtmosphere.ReadOnly = True
        AnnualCarbonAddition.ReadOnly = True
        AnnualCarbonLossRate.ReadOnly = True
        cbSoil.Enabled = True
        cbSoil.BackColor = System.Drawing.SystemColors.HighlightText

        MaxDecayRate_soft.BackColor = System.Drawing.SystemColors.HighlightText
        MaxDecayRate_hard.BackColor = System.Drawing.SystemColors.HighlightText
    End Sub
    

    ''' <summary>
    ''' Creates one turnover lookup row for the new scenario for each eco boundary in the project.
    ''' Each row copies values from the archive default row of that boundary's DefaultEcoBoundaryID,
    ''' not of its own ID.
    ''' </summary>
    Private Sub setDefaultDomTurnoverParasForNewDomTurnoverRecord(ByVal runDomId As Int16)
        Dim drClimateDefault As ArchiveIndexDataset.EcoBoundaryDefaultData.tblEcoBoundaryDefaultRow
        Dim ecoBoundaryID As Short
        Dim drEcoBoundary As GeneratedDataset.EcoBoundaryData.tblEcoBoundaryRow
        Dim defaultEcoBoundaryID As Short

        Try
            drClimateDefault = Nothing

            'Now we'll set up live data for all climate regions in the eco-boundary data table.
            For Each drEcoBoundary In CType(GeneratedDataset.EcoBoundaryForm.Table, DataTable).Rows
                ecoBoundaryID = drEcoBoundary.EcoBoundaryID
                defaultEcoBoundaryID = drEcoBoundary.DefaultEcoBoundaryID
                ' If no archive default exists for that ID, reading its fields throws. The
                ' exception is logged, later boundaries get no row, and UpdateDataSet is not
                ' reached.
                drClimateDefault = ArchiveIndexDataset.EcoBoundaryDefaultForm.Table.FindByEcoBoundaryID(defaultEcoBoundaryID)
                GeneratedDataset.RunDOMTurnoverScenarioLookupForm.AddRow(drClimateDefault.AverageAge, drClimateDefault.AverageDOM, drClimateDefault.DecayMult, ecoBoundaryID, drClimateDefault.HardwoodBranchSnagToDOM, drClimateDefault.HardwoodBranchTurnOverRate, _
                                             drClimateDefault.HardwoodFoliageFallRate, drClimateDefault.HardwoodStemSnagToDOM, runDomId, drClimateDefault.SoftwoodBranchSnagToDOM, _
                                             drClimateDefault.SoftwoodBranchTurnOverRate, drClimateDefault.SoftwoodFoliageFallRate, drClimateDefault.SoftwoodStemSnagToDOM, drClimateDefault.StemAnnualTurnOverRate, False)

            Next
            ' Rows are added with the final argument False and pushed to the data store in one
            ' UpdateDataSet call after the loop.
            GeneratedDataset.RunDOMTurnoverScenarioLookupForm.GetInstance.UpdateDataSet()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Duplicates every turnover lookup row of the source scenario under newRunDomId, keeping each
    ''' row's eco boundary and values.
    ''' </summary>
    Private Sub copyDomTurnoverParasForNewDomTurnoverRecord(ByVal selRunDomId As Int16, ByVal newRunDomId As Int16)
        Dim drDomParaLookup As GeneratedDataset.RunDOMTurnoverScenarioLookupData.tblRunDOMTurnoverScenarioLookupRow
        Dim dtCurrentDOMTurnLookUp As DataTable
        Dim drsCurrentDOMTurnLookUp() As DataRow
        Dim strWhere As String

        Try
            strWhere = "RunDOMTurnoverScenarioID = " & selRunDomId
            dtCurrentDOMTurnLookUp = GeneratedDataset.RunDOMTurnoverScenarioLookupForm.Table
            drsCurrentDOMTurnLookUp = dtCurrentDOMTurnLookUp.Select(strWhere)
            'does criteria fit any rows?
            If drsCurrentDOMTurnLookUp Is Nothing Or drsCurrentDOMTurnLookUp.Length = 0 Then
                ' A source scenario with no lookup rows leaves the new scenario without any, and
                ' UpdateDataSet is not called.
                Return
            End If

            'yes, copy each row to the new record.
            For Each drDomParaLookup In drsCurrentDOMTurnLookUp
                GeneratedDataset.RunDOMTurnoverScenarioLookupForm.AddRow(drDomParaLookup.AverageAge, drDomParaLookup.AverageDOM, drDomParaLookup.DecayMult, drDomParaLookup.EcoBoundaryID, drDomParaLookup.HardwoodBranchSnagToDOM, drDomParaLookup.HardwoodBranchTurnOverRate, _
                                            drDomParaLookup.HardwoodFoliageFallRate, drDomParaLookup.HardwoodStemSnagToDOM, newRunDomId, drDomParaLookup.SoftwoodBranchSnagToDOM, _
                                            drDomParaLookup.SoftwoodBranchTurnOverRate, drDomParaLookup.SoftwoodFoliageFallRate, drDomParaLookup.SoftwoodStemSnagToDOM, drDomParaLookup.StemAnnualTurnOverRate, False)
            Next
            GeneratedDataset.RunDOMTurnoverScenarioLookupForm.GetInstance.UpdateDataSet()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Gives the new scenario one DOM parameter row per soil pool found in the archive default
    ''' table, with that pool's default values, then saves them together.
    ''' </summary>
    Private Sub setDefaultDomParasForNewDomTurnoverRecord(ByVal runDomId As Int16)

        Dim drDefaultDom As ArchiveIndexDataset.DOMParametersDefaultData.tblDOMParametersDefaultRow

        Try

            For Each drDefaultDom In CType(ArchiveIndexDataset.DOMParametersDefaultForm.Table, DataTable).Rows
                GeneratedDataset.DOMParametersForm.AddRow(runDomId, drDefaultDom.SoilPoolID, drDefaultDom.MaxDecayRate_hard, _
                                drDefaultDom.MaxDecayRate_soft, drDefaultDom.OrganicMatterDecayRate, drDefaultDom.PropToAtmosphere, _
                                drDefaultDom.Q10, drDefaultDom.ReferenceTemp, False)
            Next
            GeneratedDataset.DOMParametersForm.GetInstance.UpdateDataSet()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try

    End Sub


End Class
