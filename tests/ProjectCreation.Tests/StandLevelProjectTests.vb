' A stand-level project built in the 7-step wizard, then the rules the steps rest on (undo per step, the step 7 totals, refused stands).
Imports NUnit.Framework

<TestFixture()> Public Class StandLevelProjectTests
    Inherits StandLevelFixture

    ''' <summary>
    ''' Runs the whole wizard inside the main modal window and then checks the project tables that
    ''' the finished run leaves behind.
    ''' </summary>
    <Test()> Public Sub BuildsAStandLevelProjectInSevenSteps()
        Dim viewed As String = Nothing
        ' Each WhenModalOpens is set up before the click that opens its modal form. A modal form
        ' blocks the click until it closes, so a handler registered afterwards would come too
        ' late.
        WhenModalOpens(Sub(main)
                           Steps1To3(main)
                           Step4(WizardStep("frmStep4"))
                           Dim s5 As Form = WizardStep("frmStep5")
                           AddClearcutEvents(s5, 2)
                           Click(s5, "btnNextStep5")
                           Dim s6 As Form = WizardStep("frmStep6")
                           Dim volumes As DataTable = CType(Find(Of DataGrid)(s6, "dgAgeVolume").DataSource, DataTable)
                           ' Every age in the curve's table gets 1.5 times its age as volume. Age
                           ' 200 therefore holds 300, which the yield lookup check below expects.
                           For Each r As DataRow In volumes.Rows
                               r("Volume") = CShort(r("Age")) * 1.5
                           Next
                           Click(s6, "btnSaveGC")
                           ' The viewer's title is kept and the viewer is closed, so the click on
                           ' btnViewGC returns and step 6 can go on to Next.
                           WhenModalOpens(Sub(view)
                                              viewed = view.Text
                                              view.Close()
                                          End Sub)
                           Click(s6, "btnViewGC")
                           Click(s6, "btnNextStep6")
                           Dim s7 As Form = WizardStep("frmStep7")
                           ' Done on the summary window is what lets Next of step 7 return and the
                           ' wizard finish.
                           WhenModalOpens(Sub(summary) Click(summary, "btnDone"))
                           Click(s7, "btnNextStep7")
                       End Sub)

        ' RunTemplate is True only for this completed wizard; the rule tests cancel and expect
        ' False.
        Assert.IsTrue(RunTemplate())
        StringAssert.EndsWith("Spruce", viewed)

        ' Ordering by InventoryID makes row 0 the first stand. Its classifier set name is the
        ' stand's forest type string: "Stand 1", the species and ForestOnly joined by commas.
        Dim inventory As DataTable = Query("SELECT i.Age, i.Area, s.Name FROM tblInventory i INNER JOIN tblClassifierSets s ON i.ClassifierSetID = s.ClassifierSetID ORDER BY i.InventoryID")
        Assert.AreEqual(2, inventory.Rows.Count)
        Assert.AreEqual("Stand 1,Spruce," & ForestOnly, inventory.Rows(0)("Name"))
        Assert.AreEqual(100, CInt(inventory.Rows(0)("Area")))
        ' Of the two clearcut events added in step 5, exactly one starts at time step 5.
        Assert.AreEqual(1, Query("SELECT * FROM tblDisturbanceEvents WHERE TimeStepStart = 5").Rows.Count)
        Assert.AreEqual(300.0, CDbl(Query("SELECT Volume FROM tblYieldLookup WHERE Age = 200").Rows(0)(0)))
        Assert.AreEqual(1, Query("SELECT * FROM tblStandInitNonForestLookup").Rows.Count)
        Assert.AreEqual(1, Query("SELECT * FROM tblRunDOMTurnoverScenarioLookup").Rows.Count)
        Assert.AreEqual(1, Query("SELECT * FROM tblStandInitDistScenarioLookup WHERE HistoricDistTypeID = 1 AND LastPassDistTypeID = 1").Rows.Count)
        Assert.AreEqual(0, Query("SELECT * FROM tblBioTotalStemwood WHERE A IS NULL OR max_volume IS NULL").Rows.Count)
    End Sub
End Class
