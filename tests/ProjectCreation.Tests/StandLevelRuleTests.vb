' Rules of the wizard's steps: Back takes back what the step before wrote (undo per step through 036, the data layer's own adds too), optional classifiers reach the stands' forest types, a species added to a curve gets its age-volume table, step 7 keeps its totals and its updates undoable, step 3 refuses undefined values, reviews its stands and writes each stand once, step 4's copies of a type get that type's matrices, step 5 deletes a scheduled event from any of its repetitions.
Imports NUnit.Framework

<TestFixture()> Public Class StandLevelRuleTests
    Inherits StandLevelFixture

    ''' <summary>
    ''' Two stands are in tblInventory after step 3's Next. Back from step 4 must bring the count to
    ''' 0.
    ''' </summary>
    <Test()> Public Sub BackFromStep4TakesBackTheStandsOfStep3()
        Dim written, afterBack As Integer
        WhenModalOpens(Sub(main)
                           Steps1To3(main)
                           written = Query("SELECT * FROM tblInventory").Rows.Count
                           Dim s4 As Form = WizardStep("frmStep4")
                           Click(s4, "btnBackStep4")
                           afterBack = Query("SELECT * FROM tblInventory").Rows.Count
                           ' Cancelling from step 3 makes RunTemplate return False, so nothing
                           ' past this point counts as a finished project.
                           CancelWizard(WizardStep("frmStep3"))
                       End Sub)
        Assert.IsFalse(RunTemplate())
        Assert.AreEqual(2, written)
        Assert.AreEqual(0, afterBack)
    End Sub

    <Test()> Public Sub BackTakesBackTheRowsTheDataLayerWroteForTheStepBefore()
        Dim afterBack6, afterBack5, afterBack2 As String
        ' count turns a comma-separated list of tables into their row counts joined the same way.
        ' For example, "tblA,tblB" with both tables empty gives "0,0", which the assertions
        ' compare as one string.
        Dim count As Func(Of String, String) = Function(tables) String.Join(",", tables.Split(","c).Select(Function(t) Query("SELECT COUNT(*) FROM " & t).Rows(0)(0).ToString()))
        WhenModalOpens(Sub(main)
                           Steps1To3(main)
                           Step4(WizardStep("frmStep4"))
                           Dim s5 As Form = WizardStep("frmStep5")
                           AddClearcutEvents(s5, 1)
                           Click(s5, "btnNextStep5")
                           ' Back from step 6 must remove the events and the disturbance scenario
                           ' link that step 5's Next wrote. Back from step 5 must remove the
                           ' matrix associations of step 4.
                           Click(WizardStep("frmStep6"), "btnBackStep6")
                           afterBack6 = count("tblDisturbanceEvents,tblRunDisturbanceScenarioLookup")
                           Click(WizardStep("frmStep5"), "btnBackStep5")
                           afterBack5 = count("tblDMAssociation,tblSPUGroupDMScenario")
                           Click(WizardStep("frmStep4"), "btnBackStep4")
                           Click(WizardStep("frmStep3"), "btnBackStep3")
                           ' As elsewhere in these tests, Answer comes before the click whose
                           ' message box it answers. Here that click is Back from step 2.
                           Answer(DialogResult.Yes)
                           Click(WizardStep("frmStep2"), "btnBackStep2")
                           ' All listed tables except tblSpeciesType must be empty after Back from
                           ' step 2. tblSpeciesType keeps its 2 rows, the last figure in
                           ' "0,0,0,0,0,2".
                           afterBack2 = count("tblSPUGroup,tblBioTotalStemwood,tblRunBiomassTurnoverScenarioLookup,tblRunGrowthTopStumpProportion,tblSPUGroupClimateScenario,tblSpeciesType")
                           ' Next from step 1 writes step 1's rows again. The check on
                           ' tblSPUGroupClimateScenario below expects exactly one row, not a
                           ' doubled one.
                           Click(WizardStep("frmStep1"), "btnNextStep1")
                           CancelWizard(WizardStep("frmStep2"))
                       End Sub)
        Assert.IsFalse(RunTemplate())
        Assert.AreEqual("0,0", afterBack6)
        Assert.AreEqual("0,0", afterBack5)
        Assert.AreEqual("0,0,0,0,0,2", afterBack2)
        ' One row here means Back had removed the earlier row before the second Next wrote it.
        Assert.AreEqual(1, Query("SELECT * FROM tblSPUGroupClimateScenario").Rows.Count)
    End Sub

    ''' <summary>
    ''' Step 4's Next writes matrix values, Back from step 5 must remove every one of them, and a
    ''' second Next must write the same number again.
    ''' </summary>
    <Test()> Public Sub BackFromStep5TakesStep4sMatrixValuesAndNextCopiesThemAgain()
        Dim written, afterBack, afterNext As Integer
        WhenModalOpens(Sub(main)
                           Steps1To3(main)
                           Step4(WizardStep("frmStep4"))
                           written = Query("SELECT * FROM tblDMValuesLookup").Rows.Count
                           Click(WizardStep("frmStep5"), "btnBackStep5")
                           afterBack = Query("SELECT * FROM tblDMValuesLookup").Rows.Count
                           ' The second pass through step 4 uses the same choices as the first, so
                           ' any other row count would mean stale or missing rows.
                           Step4(WizardStep("frmStep4"))
                           afterNext = Query("SELECT * FROM tblDMValuesLookup").Rows.Count
                           CancelWizard(WizardStep("frmStep5"))
                       End Sub)
        Assert.IsFalse(RunTemplate())
        Assert.Greater(written, 0)
        Assert.AreEqual(0, afterBack)
        Assert.AreEqual(written, afterNext)
    End Sub

    ''' <summary>
    ''' Adds a classifier named "Site" with the single value "Good" in step 2. It then checks that
    ''' step 3's forest type control accepts that value as a fourth position.
    ''' </summary>
    <Test()> Public Sub AnOptionalClassifierOfStep2JoinsTheStandsForestTypes()
        Dim forestType As String = Nothing
        WhenModalOpens(Sub(main)
                           Click(main, "btnNext")
                           Click(WizardStep("frmStep1"), "btnNextStep1")
                           Dim s2 As Form = WizardStep("frmStep2")
                           ' Registered before btnAddClassifiers, which opens the classifier
                           ' dialog. Inside, Answer(OK) is queued before Save for the confirmation
                           ' that Save shows.
                           WhenModalOpens(Sub(dialog)
                                              Click(dialog, "btnAddNew")
                                              Find(Of TextBox)(dialog, "txtNewClassifier").Text = "Site"
                                              CType(Find(Of DataGrid)(dialog, "dgClassifierValues").DataSource, DataTable).Rows.Add("Good", "Good site")
                                              Answer(DialogResult.OK)
                                              Click(dialog, "btnSave")
                                              Click(dialog, "btnClose")
                                          End Sub)
                           Click(s2, "btnAddClassifiers")
                           Click(s2, "btnNextStep2")
                           Dim s3 As Form = WizardStep("frmStep3")
                           ' The three "?" leave the first classifiers undefined. The fourth
                           ' position holds the new optional classifier's value.
                           Find(Of ucFTC.clucFTC)(s3, "clucFTC").selFT = "?,?,?,Good"
                           forestType = Find(Of ucFTC.clucFTC)(s3, "clucFTC").selFT
                           CancelWizard(s3)
                       End Sub)
        Assert.IsFalse(RunTemplate())
        Assert.AreEqual("?,?,?,Good", forestType)
        ' Messages(0) is the first message box shown, the OptionalClassifierAdded confirmation
        ' raised when the dialog saved.
        Assert.AreEqual(StringUtilities.GetStringResource("OptionalClassifierAdded"), Messages(0))
    End Sub

    ''' <summary>
    ''' On step 7's non-forest tab a pool value "-" is refused, the biomass total follows the typed
    ''' pools, and the DOM turnover update goes to the database. Back from step 7 must restore that
    ''' update.
    ''' </summary>
    <Test()> Public Sub Step7KeepsTheBiomassTotalRefusesAPoolThatIsNoNumberAndBackTakesItsUpdateBack()
        Dim total As String = Nothing
        Dim updated, afterBack As Single
        WhenModalOpens(Sub(main)
                           Steps1To3(main)
                           Step4(WizardStep("frmStep4"))
                           Answer(DialogResult.Yes)
                           Click(WizardStep("frmStep5"), "btnNextStep5")
                           Click(WizardStep("frmStep6"), "btnNextStep6")
                           Dim s7 As Form = WizardStep("frmStep7")
                           Dim tabs As TabControl = Find(Of TabControl)(s7, "tabCtrlParameters")
                           tabs.SelectedTab = Find(Of TabPage)(s7, "tpNonForestData")
                           Click(s7, "btnSvoEdit")
                           ' "-" is not a number, so Update shows the SimpleDEEIsNumericError
                           ' message. The queued OK closes it, and the assertion below looks for
                           ' it among Messages.
                           Find(Of TextBox)(s7, "MSoilPoolC").Text = "-"
                           Answer(DialogResult.OK)
                           Click(s7, "btnSvoUpdate")
                           Find(Of TextBox)(s7, "MSoilPoolC").Text = "5"
                           Find(Of TextBox)(s7, "SW_MerchantableBiomassCarbon").Text = "4"
                           Find(Of TextBox)(s7, "HW_FineRootBiomassCarbon").Text = "1.25"
                           ' The total is read after typing: 4 + 1.25 = 5.25. MSoilPoolC's 5 is
                           ' not part of it.
                           total = Find(Of TextBox)(s7, "TotalBiomassCarbon").Text
                           Click(s7, "btnSvoUpdate")
                           tabs.SelectedTab = Find(Of TabPage)(s7, "tpDomTurnOver")
                           Click(s7, "btnEditDOMTurn")
                           ' 80 replaces the AverageAge of 100 that the project started with, as
                           ' the value after Back shows.
                           Find(Of TextBox)(s7, "AverageAge").Text = "80"
                           Click(s7, "btnUpdateDomTurn")
                           updated = CSng(Query("SELECT AverageAge FROM tblRunDOMTurnoverScenarioLookup").Rows(0)(0))
                           ' Back from step 7 must return AverageAge in
                           ' tblRunDOMTurnoverScenarioLookup to 100.
                           Click(s7, "btnBackStep7")
                           afterBack = CSng(Query("SELECT AverageAge FROM tblRunDOMTurnoverScenarioLookup").Rows(0)(0))
                           CancelWizard(WizardStep("frmStep6"))
                       End Sub)
        Assert.IsFalse(RunTemplate())
        ' Compared with (5.25).ToString() so the decimal separator follows the current culture, as
        ' the text box's does.
        Assert.AreEqual((5.25).ToString(), total)
        CollectionAssert.Contains(Messages, StringUtilities.GetStringResource("SimpleDEEIsNumericError"))
        Assert.AreEqual(80, updated)
        Assert.AreEqual(100, afterBack)
    End Sub

    ''' <summary>
    ''' Adding Hardwood to the growth curve in step 6 must list it beside the curve's first species
    ''' and give it its own age-volume rows.
    ''' </summary>
    <Test()> Public Sub Step6AddsASpeciesToACurveWithAnAgeVolumeTable()
        Dim speciesOnCurve As Integer
        WhenModalOpens(Sub(main)
                           Steps1To3(main)
                           Step4(WizardStep("frmStep4"))
                           Answer(DialogResult.Yes)
                           Click(WizardStep("frmStep5"), "btnNextStep5")
                           Dim s6 As Form = WizardStep("frmStep6")
                           Pick(Find(Of ComboBox)(s6, "cbSpecies"), "Hardwood")
                           Click(s6, "btnAddGCSpecies")
                           ' Two species on the list: the curve's first species plus Hardwood.
                           speciesOnCurve = Find(Of ListBox)(s6, "lstSpeciesTypes").Items.Count
                           CancelWizard(s6)
                       End Sub)
        Assert.IsFalse(RunTemplate())
        Assert.AreEqual(2, speciesOnCurve)
        ' Groups yield rows by curve type for species type 2. The test expects one group, curve
        ' type 1, with 21 ages.
        Dim added As DataTable = Query("SELECT s.GCType, COUNT(y.Age) FROM tblGCSpecies s INNER JOIN tblYieldLookup y ON s.GCSpeciesID = y.GCSpeciesID WHERE s.SpeciesTypeID = 2 GROUP BY s.GCType")
        Assert.AreEqual(1, CInt(added.Rows(0)(0)))
        Assert.AreEqual(21, CInt(added.Rows(0)(1)))
    End Sub

    ''' <summary>
    ''' A stand whose forest type still holds "?" values stops Next in step 3, shows one message and
    ''' writes no stand.
    ''' </summary>
    <Test()> Public Sub Step3RefusesAStandWithAnUndefinedValue()
        Dim stillThere As Boolean
        WhenModalOpens(Sub(main)
                           Dim s3 As Form = ToStep3(main)
                           ' Two "?" values leave the stand's classifiers undefined, which is what
                           ' step 3 refuses.
                           SetStand(s3, 0, "?,?," & ForestOnly, 20, 100)
                           Answer(DialogResult.OK)
                           Click(s3, "btnNextStep3")
                           ' WizardStep finds the step 3 form still open, meaning Next did not
                           ' move on to step 4.
                           stillThere = WizardStep("frmStep3") IsNot Nothing
                           CancelWizard(s3)
                       End Sub)
        Assert.IsFalse(RunTemplate())
        Assert.IsTrue(stillThere)
        Assert.AreEqual(StringUtilities.GetStringResource("SLPCDefineAllLandCoverValues"), Messages(0))
        ' A refused Next must not leave any partial stand in tblInventory.
        Assert.AreEqual(0, Query("SELECT * FROM tblInventory").Rows.Count)
    End Sub

    ''' <summary>Step 3, reached with steps 1 and 2 as they open (one stand).</summary>
    Private Shared Function ToStep3(ByVal main As Form) As Form
        Click(main, "btnNext")
        Click(WizardStep("frmStep1"), "btnNextStep1")
        Click(WizardStep("frmStep2"), "btnNextStep2")
        Return WizardStep("frmStep3")
    End Function

    <Test()> Public Sub Step3ReviewListsTheStands()
        Dim listed As Integer
        WhenModalOpens(Sub(main)
                           Dim s3 As Form = ToStep3(main)
                           ' Index 1 is the review tab listing the stands.
                           Find(Of TabControl)(s3, "TabControl1").SelectedIndex = 1
                           ' Lets pending window messages run so the grid on the newly shown tab
                           ' has its rows laid out before VisibleRowCount is read.
                           Application.DoEvents()
                           listed = Find(Of DataGrid)(s3, "dgStandAttributes").VisibleRowCount
                           CancelWizard(s3)
                       End Sub)
        Assert.IsFalse(RunTemplate())
        Assert.AreEqual(1, listed)
    End Sub

    ''' <summary>Step 3, reached with Spruce chosen in step 1 and the given number of stands.</summary>
    Private Shared Function ToStep3WithSpruce(ByVal main As Form, ByVal stands As Integer) As Form
        Click(main, "btnNext")
        Dim s1 As Form = WizardStep("frmStep1")
        Pick(Find(Of ListBox)(s1, "lbDefaultSpecies"), "Spruce")
        Click(s1, "btnSelectSpecies")
        Click(s1, "btnNextStep1")
        Dim s2 As Form = WizardStep("frmStep2")
        ' Sets how many stand rows step 3 offers.
        Find(Of NumericUpDown)(s2, "udNumberOfStands").Value = stands
        Click(s2, "btnNextStep2")
        Return WizardStep("frmStep3")
    End Function

    ''' <summary>
    ''' Stand 0 is valid and stand 1 is not, so the first Next is refused; after stand 1 is fixed
    ''' the second Next succeeds. Two inventory rows, not three, show that stand 0 was not written
    ''' once per Next.
    ''' </summary>
    <Test()> Public Sub AStandRefusedAtNextIsWrittenOnceWhenNextThenSucceeds()
        Dim written As Integer
        WhenModalOpens(Sub(main)
                           Dim s3 As Form = ToStep3WithSpruce(main, 2)
                           SetStand(s3, 0, "?,Spruce," & ForestOnly, 20, 100)
                           SetStand(s3, 1, "?,?," & ForestOnly, 30, 50)
                           Answer(DialogResult.OK)
                           ' Refused because stand 1 still has an undefined species value; the
                           ' queued OK closes the message.
                           Click(s3, "btnNextStep3")
                           SetStand(s3, 1, "?,Spruce," & ForestOnly, 30, 50)
                           Click(s3, "btnNextStep3")
                           ' Read after the successful Next, while step 4 is open.
                           written = Query("SELECT * FROM tblInventory").Rows.Count
                           CancelWizard(WizardStep("frmStep4"))
                       End Sub)
        Assert.IsFalse(RunTemplate())
        Assert.AreEqual(2, written)
    End Sub

    ''' <summary>
    ''' Wildfire chosen as historic and last-pass type, then selected again from the defaults, gives
    ''' a second copy named "Wildfire(1)". That copy must carry the same matrices as Wildfire.
    ''' </summary>
    <Test()> Public Sub ASecondCopyOfADisturbanceTypeGetsTheMatricesOfItsType()
        Dim byType As New Dictionary(Of String, String)
        WhenModalOpens(Sub(main)
                           Steps1To3(main)
                           Dim s4 As Form = WizardStep("frmStep4")
                           ' Choosing Wildfire here makes it a type of the project before it is
                           ' selected again from the default list.
                           Pick(Find(Of ComboBox)(s4, "cbHistoricDistType"), "Wildfire")
                           Pick(Find(Of ComboBox)(s4, "cbLastPassDistType"), "Wildfire")
                           Pick(Find(Of ListBox)(s4, "lbDefaultDisturbanceTypes"), "Clearcut harvesting")
                           Click(s4, "btnSelect")
                           ' Selecting Wildfire a second time is what creates the "Wildfire(1)"
                           ' copy.
                           Pick(Find(Of ListBox)(s4, "lbDefaultDisturbanceTypes"), "Wildfire")
                           Click(s4, "btnSelect")
                           Click(s4, "btnNextStep4")
                           For Each r As DataRow In Query("SELECT t.DistTypeName, a.DMID FROM tblDMAssociation a INNER JOIN tblDisturbanceType t ON a.DistTypeID = t.DistTypeID ORDER BY a.AnnualOrder, a.DMID").Rows
                               ' byType maps each type name to its matrix IDs joined by commas, in
                               ' AnnualOrder then DMID order. For example, DMIDs 3 and 7 give
                               ' "3,7", so equal strings mean the same matrices in the same order.
                               byType(CStr(r(0))) = If(byType.ContainsKey(CStr(r(0))), byType(CStr(r(0))) & ",", "") & CStr(r(1))
                           Next
                           CancelWizard(WizardStep("frmStep5"))
                       End Sub)
        Assert.IsFalse(RunTemplate())
        Assert.IsTrue(byType.ContainsKey("Wildfire(1)"))
        ' Comparing the joined ID strings checks both which matrices the copy got and their order.
        Assert.AreEqual(byType("Wildfire"), byType("Wildfire(1)"))
    End Sub

    ''' <summary>
    ''' Step 5 gets the clearcut events from AddClearcutEvents(s5, 2), then a single delete
    ''' confirmed with Yes. No row may remain in tblDisturbanceEvents afterwards.
    ''' </summary>
    <Test()> Public Sub DeletingTheLastRepetitionOfAScheduledEventDeletesTheEvent()
        ' Starts at -1 so a count that was never taken cannot pass as 0.
        Dim left As Integer = -1
        WhenModalOpens(Sub(main)
                           Steps1To3(main)
                           Step4(WizardStep("frmStep4"))
                           Dim s5 As Form = WizardStep("frmStep5")
                           AddClearcutEvents(s5, 2)
                           Answer(DialogResult.Yes)
                           ' The Yes queued above confirms this delete.
                           Click(s5, "btnDeleteEvent")
                           left = Query("SELECT * FROM tblDisturbanceEvents").Rows.Count
                           CancelWizard(s5)
                       End Sub)
        Assert.IsFalse(RunTemplate())
        ' 0 rows means the event went with its last repetition.
        Assert.AreEqual(0, left)
    End Sub
End Class
