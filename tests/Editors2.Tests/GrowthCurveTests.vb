' Growth curves found, added, edited and deleted; their volume and carbon previews; their assignment to classifier sets.
Imports NUnit.Framework
Imports GeneratedDataset

<TestFixture>
Public Class GrowthCurveTests
    Inherits ProjectFixture

    Private group As Short
    Private assumption As Short
    Private conversion As Short
    Private pineSet As Integer
    Private spruceSet As Integer
    Private curve As Integer
    Private curveSpecies As Integer
    Private spu As Integer
    ''' <summary>
    ''' Volumes at ages 0, 10, ..., 100, one per entry; the curve ends at 188, which is the bound
    ''' used by the default-conversion test.
    ''' </summary>
    Private Shared ReadOnly Volumes() As Single = {0, 0, 10, 40, 80, 120, 150, 170, 180, 185, 188}

    <SetUp>
    Public Sub AddGrowthData()
        Dim species As Short, eco As Short, temperate As Short
        SPUGroupForm.AddRow(temperate, "Temperate", True, True)
        ClassifiersForm.AddRow(species, "Species", 1, 1, 1)
        ClassifierValuesForm.AddRow(species, 1, "Pine", "pine")
        ClassifierValuesForm.AddRow(species, 2, "Spruce", "spruce")
        pineSet = ClassifierSetsForm.AddClassifierSet("Pine", True)
        spruceSet = ClassifierSetsForm.AddClassifierSet("Spruce", True)
        AgeClassForm.AddRowDirect(0, 0, 0, "0", 0, 0)
        For k As Short = 1 To 10
            ' Class k spans 10k-9 to 10k, 10 years wide; for example, k = 3 gives 21 to 30.
            AgeClassForm.AddRowDirect(k, k, 10, CStr(k), 10 * k - 9, 10 * k)
        Next
        ' The rows added with AddRowDirect are written out here, before the rest of the setup.
        AgeClassForm.GetInstance.UpdateDataSet()
        SPUGroupForm.AddRow(group, "Boreal", True, True)
        SPUGroupGrowthScenarioForm.AddRow(assumption, "Boreal growth", "", group)
        RunBiomassConversionScenarioForm.AddRow(conversion, "Default conversion", "")
        EcoBoundaryForm.AddRow(eco, "Boreal Shield", 1)
        SPUForm.AddRow(spu, 1, 1, eco, 0, True, True, True)
        GCForm.AddRow(curve, "Pine curve", pineSet, group, False, 100)
        GCSpeciesForm.AddRow(curveSpecies, curve, 1, 1, -9, -1)
        For i As Short = 0 To 10
            ' Age 10*i gets Volumes(i); for example, i = 5 gives age 50 and volume 120.
            YieldLookupForm.AddRow(curveSpecies, 10 * i, Volumes(i))
        Next
    End Sub

    <Test>
    Public Sub FindAddEditAndDeleteGrowthCurves()
        Dim launched As New List(Of Integer)
        ' The search lists only Pine curve. Ticking the growth assumption, picking Spruce and
        ' clicking Add creates a curve named 'Spruce' on the spruce set with the Boreal group as
        ' its default. Species 2 is then given 11 ages, age 50 is changed to 95 and saved, and
        ' only that new curve is deleted.
        Dim search As ucGCE.frmGCSearch = SearchTheGroup(launched)
        Dim found As ListBox = CType(Field(search, "lbGCNames"), ListBox)
        Assert.AreEqual(New String() {"Pine curve"}, (From item In found.Items Select found.GetItemText(item)).ToArray())

        CType(Field(search, "chkSPUGroupGrowthAssumption"), CheckBox).Checked = True
        CType(Field(search, "userCtrolForestType"), ucFTC.clucFTC).selFT = "Spruce"
        Dim add As LinkLabel = CType(Field(search, "lnkAddGC"), LinkLabel)
        ' LinkLabel has no public click method, so OnLinkClicked is invoked through reflection
        ' with the label's first link.
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(add, New Object() {New LinkLabelLinkClickedEventArgs(add.Links(0))})
        Assert.AreEqual(1, launched.Count)
        Dim added As DataTable = Query(ProjectDb, "SELECT Name, ClassifierSetID, DefaultSPUGroup FROM tblGC WHERE GCID = " & launched(0))
        Assert.AreEqual(New Object() {"Spruce", spruceSet, group}, added.Rows(0).ItemArray)

        Dim detail As New ucGCE.ucGCDetail(launched(0))
        Dim host As New Form
        host.Controls.Add(detail)
        host.Show()
        CType(Field(detail, "cbSpecies"), ComboBox).SelectedValue = 2S
        Click(detail, "btnAddGCSpecies")
        Dim ageVolume As DataTable = CType(Field(detail, "dtAgeVolumeForOneGCSpecies"), DataTable)
        Assert.AreEqual(11, ageVolume.Rows.Count)
        ' Sorted by age 0 to 100, age 50 is at index 5, which is the row the saved query checks.
        ageVolume.Select("Age = 50")(0)("Volume") = 95
        Click(detail, "btnSaveGC")
        Dim saved As DataTable = Query(ProjectDb, "SELECT y.Age, y.Volume FROM tblYieldLookup y INNER JOIN tblGCSpecies s ON y.GCSpeciesID = s.GCSpeciesID WHERE s.GCID = " & launched(0) & " AND s.SpeciesTypeID = 2 ORDER BY y.Age")
        Assert.AreEqual(11, saved.Rows.Count)
        Assert.AreEqual(95.0F, saved.Rows(5)("Volume"))

        ' The selection is cleared first so that only the Spruce curve is selected when Delete
        ' runs; the count that follows shows Pine curve survived.
        found.ClearSelected()
        found.SelectedIndex = found.FindStringExact("Spruce")
        Click(search, "btnDeleteGC")
        Assert.AreEqual(0, Query(ProjectDb, "SELECT GCID FROM tblGC WHERE GCID = " & launched(0)).Rows.Count)
        Assert.AreEqual(2, Query(ProjectDb, "SELECT GCID FROM tblGC").Rows.Count, "only the selected curve is deleted")
    End Sub

    <Test>
    Public Sub APartialForestTypeFindsTheCurvesOfTheForestTypesItCovers()
        Dim stand As Short, standCurve As Integer
        ClassifiersForm.AddRow(stand, "Stand", 1, 1, 1)
        ClassifierValuesForm.AddRow(stand, 1, "Stand 1", "")
        ClassifierValuesForm.AddRow(stand, 2, "Stand 2", "")
        ' AddClassifierSet returns the new set's ID, which is passed straight to the curve.
        GCForm.AddRow(standCurve, "Stand 2 spruce", ClassifierSetsForm.AddClassifierSet("Spruce,Stand 2", True), group, False, 100)
        Dim search As New ucGCE.frmGCSearch()
        search.Show()
        CType(Field(search, "chkForestType"), CheckBox).Checked = True
        ' With '?' for the Stand classifier, only the curve whose set holds Spruce and a Stand
        ' value is listed; Pine curve, on the Pine set, is not.
        CType(Field(search, "userCtrolForestType"), ucFTC.clucFTC).selFT = "Spruce,?"
        Click(search, "btnSearchForGCs")
        Dim found As ListBox = CType(Field(search, "lbGCNames"), ListBox)
        Assert.AreEqual(New String() {"Stand 2 spruce"}, (From item In found.Items Select found.GetItemText(item)).ToArray())
    End Sub

    <Test>
    Public Sub DeletingACurveDeletesItsSpeciesYieldsAndAssociation()
        GCAssociationForm.AddRow(pineSet, curve, assumption)
        Dim launched As New List(Of Integer)
        Dim search As ucGCE.frmGCSearch = SearchTheGroup(launched)
        Dim found As ListBox = CType(Field(search, "lbGCNames"), ListBox)
        found.SelectedIndex = found.FindStringExact("Pine curve")
        Click(search, "btnDeleteGC")
        ' Each string is a table with its condition, appended to SELECT * FROM and also used as
        ' the assert message, so a failure names the table that still has rows.
        For Each dependants As String In {"tblGCSpecies WHERE GCID = " & curve, "tblYieldLookup WHERE GCSpeciesID = " & curveSpecies, "tblGCAssociation WHERE GCID = " & curve}
            Assert.AreEqual(0, Query(ProjectDb, "SELECT * FROM " & dependants).Rows.Count, dependants)
        Next

        ' Once the curve is gone, Pine can get a new curve, named 'Pine', whose ID is the first
        ' one the search launched.
        CType(Field(search, "chkSPUGroupGrowthAssumption"), CheckBox).Checked = True
        CType(Field(search, "userCtrolForestType"), ucFTC.clucFTC).selFT = "Pine"
        Dim add As LinkLabel = CType(Field(search, "lnkAddGC"), LinkLabel)
        GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(add, New Object() {New LinkLabelLinkClickedEventArgs(add.Links(0))})
        Assert.AreEqual(1, Query(ProjectDb, "SELECT * FROM tblGC WHERE Name = 'Pine' AND GCID = " & launched(0)).Rows.Count, "the forest type gets a new curve")
    End Sub

    ' The curve search, with the curves of the test's SPU group found; each curve it opens is added to launched.
    Private Function SearchTheGroup(ByVal launched As List(Of Integer)) As ucGCE.frmGCSearch
        ' Called before the search is shown, so a message box raised during the test is answered
        ' instead of blocking it.
        AnswerMessageBoxes()
        Dim search As New ucGCE.frmGCSearch()
        AddHandler search.GCDetail_Launch, Sub(id As Integer) launched.Add(id)
        search.Show()
        CType(Field(search, "chkSPUGroup"), CheckBox).Checked = True
        ' The group filter is ticked before its SelectedValue is set to the Boreal group's ID, and
        ' the search runs on that.
        CType(Field(search, "cbSPUGroup"), ComboBox).SelectedValue = group
        Click(search, "btnSearchForGCs")
        Return search
    End Function

    ''' <summary>
    ''' Conversion parameters for species 1 on the one SPU. With shippedDefaults True, the stemwood
    ''' row added by the first call is left as it is instead of being overwritten. Each biomass type
    ''' 0 to 2 gets a biomass-to-carbon factor of 0.5.
    ''' </summary>
    Private Sub AddConversionParameters(Optional ByVal shippedDefaults As Boolean = False)
        SpeciesTypeForm.AddBioTotalStemwoodAndRunBiomassTurnoverScenarioLookup(conversion, spu, 1, 1)
        If Not shippedDefaults Then BioTotalStemwoodForm.UpdateRow(conversion, spu, 1, 0.5, 1, 0, 1, 1.2, 2, 0, 1, 1.1, 2, 0, 0, 0, 0, 0, 0, 0, 0, 0, 30, 500, 0.5, 0.5, 0.1, 0.1, 0.2, 0.2, 0.2, 0.2, True)
        RunGrowthTopStumpProportionForm.AddRow(1, assumption, spu, 5, 10, 5, 10, True, True)
        For biomass As Short = 0 To 2
            BiomassToCarbonForm.AddRow(biomass, 0.5, conversion, True, True)
        Next
    End Sub

    Private Shared Function PreviewChart(ByVal preview As Control) As SoftwareFX.ChartFX.Chart
        Return CType(Field(preview, "chPreview"), SoftwareFX.ChartFX.Chart)
    End Function

    ''' <summary>The detail shown in a window of its own, and the carbon chart of the preview that its Graph button opens.</summary>
    Private Shared Function CarbonPreviewOf(ByVal detail As ucGCE.ucGCDetail) As SoftwareFX.ChartFX.Chart
        Dim host As New Form
        host.Controls.Add(detail)
        host.Show()
        ' The preview window is the first form added after this count, so it sits at index before.
        ' Its first control is a SplitContainer, and Panel2 holds the carbon preview.
        Dim before As Integer = Application.OpenForms.Count
        ' Called directly with no sender, as the toolbar's Graph button would.
        detail.GraphHandler(Nothing, EventArgs.Empty)
        Return PreviewChart(CType(Application.OpenForms(before).Controls(0), SplitContainer).Panel2.Controls(0))
    End Function

    <Test>
    Public Sub GraphPreviewsTheVolumeCurveAndTheCarbonCurvesConvertedFromIt()
        AddConversionParameters()
        Dim detail As New ucGCE.ucGCDetail(curve)
        Dim host As New Form
        host.Controls.Add(detail)
        host.Show()
        Dim toolbar As Interfaces.IToolBarButtons = detail
        Assert.IsTrue(toolbar.Graph)
        Dim before As Integer = Application.OpenForms.Count
        toolbar.GraphHandler(Nothing, EventArgs.Empty)
        Assert.AreEqual(before + 1, Application.OpenForms.Count)
        Dim split As SplitContainer = CType(Application.OpenForms(before).Controls(0), SplitContainer)
        Dim volume As DataTable = CType(PreviewChart(split.Panel1.Controls(0)).DataSource, DataTable)
        Dim carbon As DataTable = CType(PreviewChart(split.Panel2.Controls(0)).DataSource, DataTable)
        Assert.AreEqual(11, volume.Rows.Count)
        ' Age is matched as the string '50', and Total Volume at age 50 is the 120 of Volumes(5).
        Assert.AreEqual(120.0, volume.Select("Age = '50'")(0)("Total Volume"))

        ' The expected curves are computed by the converter itself from the same DB, curve and
        ' conversion, so the preview is checked against it rather than against a hand-derived
        ' formula.
        Dim expected As VolumeToBioLib.BiomassConverter.CBMCurveSet = New VolumeToBioLib.BiomassConverter().VolumeToBiomass(ProjectDb, curve, conversion, True)
        Assert.AreEqual(101, carbon.Rows.Count)
        Assert.AreEqual(CSng(expected.SWMerch(50)), carbon.Rows(50)("Merchantable C"))
        Assert.AreEqual(CSng(expected.SWFoliage(50)), carbon.Rows(50)("Foliage C"))
        Assert.AreEqual(51.0F, carbon.Rows(50)("Merchantable C"), 0.001)
    End Sub

    <Test>
    Public Sub TheArchivesDefaultConversionGivesFinitePlausibleCarbon()
        ' With the archive's default parameters, every year's total carbon must be finite and no
        ' more than 188, the curve's last volume. At age 100 it must be above 0.1 * 188 = 18.8.
        AddConversionParameters(True)
        Dim carbon As DataTable = CType(CarbonPreviewOf(New ucGCE.ucGCDetail(curve)).DataSource, DataTable)
        Assert.AreEqual(101, carbon.Rows.Count)
        For age As Integer = 0 To 100
            Dim total As Single = CSng(carbon.Rows(age)("Merchantable C")) + CSng(carbon.Rows(age)("Foliage C")) + CSng(carbon.Rows(age)("Other C"))
            Assert.IsFalse(Single.IsNaN(total) OrElse Single.IsInfinity(total), "carbon at age " & age & " is " & total)
            Assert.LessOrEqual(total, 188.0F, "age " & age & ": no more carbon (tC/ha) than the 188 m3/ha the curve ends at")
        Next
        Dim atEnd As Single = CSng(carbon.Rows(100)("Merchantable C")) + CSng(carbon.Rows(100)("Foliage C")) + CSng(carbon.Rows(100)("Other C"))
        Assert.Greater(atEnd, 0.1F * 188, "about a quarter tonne of carbon per m3 at the end of the curve")
    End Sub

    <Test, Timeout(30000)>
    Public Sub ACarbonPreviewWithValuesBeyondTheChartsRangeIsDrawn()
        AddConversionParameters()
        BioTotalStemwoodForm.UpdateRow(conversion, spu, 1, 0.5, 1, 1, 1, 1, 1.5, 1, 1, 1, 1.5, 1, 1, 1, 1, 1, 1, 1, 1, 1, 0, 500, 0.6, 0.8, 0.1, 0.1, 0.1, 0.1, 0.05, 0.05, True)
        Dim carbonChart As SoftwareFX.ChartFX.Chart = CarbonPreviewOf(New ucGCE.ucGCDetail(curve))
        ' Refresh plus DoEvents makes the chart paint before its plot is copied to a bitmap.
        carbonChart.FindForm().Refresh()
        Application.DoEvents()
        Assert.AreEqual(101, CType(carbonChart.DataSource, DataTable).Rows.Count)
        Dim plot As Control = carbonChart.Controls(0)
        Using drawn As New Drawing.Bitmap(plot.Width, plot.Height)
            plot.DrawToBitmap(drawn, plot.ClientRectangle)
            Dim coloured As Integer = 0
            For x As Integer = 0 To drawn.Width - 1
                For y As Integer = 0 To drawn.Height - 1
                    Dim c As Drawing.Color = drawn.GetPixel(x, y)
                    ' A pixel counts as coloured when its largest and smallest channels differ by
                    ' more than 60. For example, (200,40,40) differs by 160 and counts, while
                    ' grey, black and white text, with near-equal channels, does not.
                    If Math.Max(c.R, Math.Max(c.G, c.B)) - Math.Min(c.R, Math.Min(c.G, c.B)) > 60 Then coloured += 1
                Next
            Next
            Assert.Greater(coloured, 0, "the carbon curves are plotted, not only the titles")
        End Using
    End Sub

    <Test>
    Public Sub SavingNewVolumesRedrawsTheOpenPreviews()
        AddConversionParameters()
        Dim detail As New ucGCE.ucGCDetail(curve)
        Dim carbonChart As SoftwareFX.ChartFX.Chart = CarbonPreviewOf(detail)
        Dim merchAt50 As Single = CSng(CType(carbonChart.DataSource, DataTable).Rows(50)("Merchantable C"))

        ' The species is selected first so that dtAgeVolumeForOneGCSpecies holds its age rows.
        CType(Field(detail, "lstGCSpecies"), ListBox).SelectedIndex = 0
        Dim ageVolume As DataTable = CType(Field(detail, "dtAgeVolumeForOneGCSpecies"), DataTable)
        ageVolume.Select("Age = 50")(0)("Volume") = 60
        Click(detail, "btnSaveGC")

        Dim redrawn As Single = CSng(CType(carbonChart.DataSource, DataTable).Rows(50)("Merchantable C"))
        Assert.Less(redrawn, merchAt50)
        Assert.AreEqual(CSng(New VolumeToBioLib.BiomassConverter().VolumeToBiomass(ProjectDb, curve, conversion, True).SWMerch(50)), redrawn)
    End Sub

    <Test>
    Public Sub AssignGrowthCurvesToClassifierSetsOfAGrowthAssumption()
        AnswerMessageBoxes()
        ' The callback is registered before ShowDialog, which blocks until the callback closes the
        ' dialog. Both filters are unticked so the lists are not limited to the assumption's
        ' group, and Pine curve is assigned to both sets.
        WhenOpen(Of ucGCE.frmGCAssignment)(Sub(dialog)
                                              Dim assignment As ucGCE.ucGcAss = CType(dialog.Controls(0), ucGCE.ucGcAss)
                                              CType(Field(assignment, "chkGCFilteredBySPUGrpAssumption"), CheckBox).Checked = False
                                              Dim curves As ListBox = CType(Field(assignment, "lstGCs"), ListBox)
                                              curves.SelectedIndex = curves.FindStringExact("Pine curve")
                                              CType(Field(assignment, "chkStandsFilterBySPUGrpAssumption"), CheckBox).Checked = False
                                              Dim sets As ListBox = CType(Field(assignment, "lstCSets"), ListBox)
                                              sets.SetSelected(sets.FindStringExact("Pine"), True)
                                              sets.SetSelected(sets.FindStringExact("Spruce"), True)
                                              Click(assignment, "btnUpdateSelected")
                                              dialog.Close()
                                          End Sub)
        Dim assign As New ucGCE.frmGCAssignment(assumption)
        assign.ShowDialog()

        ' commited is Shared, so the flag is read from the class after the dialog has closed.
        Assert.IsTrue(ucGCE.ucGcAss.commited)
        Dim rows As DataTable = Query(ProjectDb, "SELECT ClassifierSetID FROM tblGCAssociation WHERE GCID = " & curve & " AND SPUGroupGrowthScenarioID = " & assumption & " ORDER BY ClassifierSetID")
        Assert.AreEqual(New Object() {pineSet, spruceSet}, (From r As DataRow In rows.Rows Select r(0)).ToArray())
    End Sub

    <Test>
    Public Sub ASpeciesAlreadyOnTheCurveIsNotAddedTwice()
        AnswerMessageBoxes()
        Dim detail As New ucGCE.ucGCDetail(curve)
        Dim host As New Form
        host.Controls.Add(detail)
        host.Show()
        ' Species 1 is already on Pine curve. After the answered message, the curve still has one
        ' species and its 11 yield rows.
        CType(Field(detail, "cbSpecies"), ComboBox).SelectedValue = 1S
        Click(detail, "btnAddGCSpecies")
        Assert.AreEqual(1, Query(ProjectDb, "SELECT GCSpeciesID FROM tblGCSpecies WHERE GCID = " & curve).Rows.Count)
        Assert.AreEqual(11, Query(ProjectDb, "SELECT Age FROM tblYieldLookup WHERE GCSpeciesID = " & curveSpecies).Rows.Count)
    End Sub

    <Test>
    Public Sub RemovingTheSelectedCurvesLinksIsSaved()
        ' An association of Pine curve with the pine set is seeded first, so Remove has a link to
        ' delete.
        GCAssociationForm.AddRow(pineSet, curve, assumption)
        AnswerMessageBoxes()
        WhenOpen(Of ucGCE.frmGCAssignment)(Sub(dialog)
                                              Dim assignment As ucGCE.ucGcAss = CType(dialog.Controls(0), ucGCE.ucGcAss)
                                              Dim curves As ListBox = CType(Field(assignment, "lstGCs"), ListBox)
                                              curves.SelectedIndex = curves.FindStringExact("Pine curve")
                                              Click(assignment, "btnRemoveSelected")
                                              dialog.Close()
                                          End Sub)
        Dim assign As New ucGCE.frmGCAssignment(assumption)
        assign.ShowDialog()

        Assert.IsTrue(ucGCE.ucGcAss.commited)
        Assert.AreEqual(0, Query(ProjectDb, "SELECT * FROM tblGCAssociation WHERE GCID = " & curve).Rows.Count)
    End Sub

    <Test>
    Public Sub DeletingTheLeadingSpeciesHandsTheLeadToTheSpeciesLeft()
        AnswerMessageBoxes()
        Dim spruceSpecies As Integer
        ' Spruce (species 2) is added with twice pine's volume at each age, and the detail then
        ' reports species 2 as leading.
        GCSpeciesForm.AddRow(spruceSpecies, curve, 2, 1, -9, -1)
        For i As Short = 0 To 10
            YieldLookupForm.AddRow(spruceSpecies, 10 * i, 2 * Volumes(i))
        Next
        Dim detail As New ucGCE.ucGCDetail(curve)
        Dim host As New Form
        host.Controls.Add(detail)
        host.Show()
        Assert.AreEqual(2, ucGCE.ucGCDetail.LeadingSpeicesID)

        CType(Field(detail, "lstGCSpecies"), ListBox).SelectedValue = 2S
        ' Deleting the selected species 2 removes its tblGCSpecies row, and the shared
        ' LeadingSpeicesID moves to species 1, the only one left.
        Click(detail, "delItem")
        Assert.AreEqual(0, Query(ProjectDb, "SELECT * FROM tblGCSpecies WHERE GCSpeciesID = " & spruceSpecies).Rows.Count)
        Assert.AreEqual(1, ucGCE.ucGCDetail.LeadingSpeicesID)
    End Sub

End Class
