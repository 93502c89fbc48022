' Disturbance events (search, summary chart and list, delete; rules generation; single-event editor) on the input DB.
Imports NUnit.Framework
Imports ucDEE

<TestFixture()> Public Class DisturbanceEventsTests
    Inherits ProjectDbFixture

    ''' <summary>
    ''' Opens the search form, runs the search, selects exactly the listed groups by their displayed
    ''' text and shows the summary control the form hands over. The summary stays Nothing if the
    ''' form never raises ViewEventsSummaryClicked.
    ''' </summary>
    Private Function OpenSummary(ByVal ParamArray groupNames() As String) As ctrGraphSummary
        Dim search As New frmDistInfoSearch
        Dim summary As ctrGraphSummary = Nothing
        AddHandler search.ViewEventsSummaryClicked, Sub(s) summary = s
        search.Show()
        Click(search, "btnSearch")
        Dim lst = Find(Of ListBox)(search, "lstDistGrp")
        ' The selection is cleared first so only the named groups are passed on; a name with no
        ' match is skipped.
        lst.ClearSelected()
        For i As Integer = 0 To lst.Items.Count - 1
            ' GetItemText compares the text the list shows, not the item object.
            If Array.IndexOf(groupNames, lst.GetItemText(lst.Items(i))) >= 0 Then lst.SetSelected(i, True)
        Next
        Click(search, "btnViewEvents")
        Host(summary)
        Return summary
    End Function

    ''' <summary>
    ''' The chart table's row index is the time step: row 1 holds the 50 from the time-step-1 event,
    ''' row 3 holds the 70 event, and row 2 is 0 because no event falls there.
    ''' </summary>
    <Test()> Public Sub SummaryChartsAreaPerTimeStepListsEventsAndDeletes()
        Dim summary = OpenSummary("Fire events")
        Dim chart = Find(Of SoftwareFX.ChartFX.Chart)(summary, "chartAreaToDisturb")
        Dim area = DirectCast(chart.DataSource, DataTable)
        Assert.AreEqual(50.0F, area.Rows(1)("Fire events"))
        Assert.AreEqual(0.0F, area.Rows(2)("Fire events"))
        Assert.AreEqual(70.0F, area.Rows(3)("Fire events"))

        Dim grid = Find(Of DataGrid)(summary, "dgDisturbanceEventsSummary")
        Dim events = DirectCast(grid.DataSource, DataView)
        Assert.AreEqual(2, events.Count)
        Assert.AreEqual(CShort(1), events(0)("Time Step"))
        Assert.AreEqual("Spruce,Forest", events(0)("Forest Type"))

        ' The first row is the time-step-1 event. Deleting it must leave one database row, one
        ' grid row and a 0 at chart row 1, so both the grid and the chart must be refreshed after
        ' the delete.
        grid.CurrentRowIndex = 0
        grid.Select(0)
        AnswerMessageBox(DialogResult.Yes)
        Click(summary, "btnDelete")
        Assert.AreEqual(1, Query("SELECT * FROM tblDisturbanceEvents WHERE DisturbanceGroupScenarioID = 1").Rows.Count)
        Assert.AreEqual(1, DirectCast(grid.DataSource, DataView).Count)
        Assert.AreEqual(0.0F, DirectCast(chart.DataSource, DataTable).Rows(1)("Fire events"))
    End Sub

    <Test()> Public Sub EachGroupsAreaIsChartedUnderItsOwnName()
        ' Fire events are deleted first and the data refreshed, so the Fire column is all zeros
        ' while Harvest events shows its 30 at row 2 under its own name.
        Execute("DELETE FROM tblDisturbanceEvents WHERE DisturbanceGroupScenarioID = 1")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        Dim summary = OpenSummary("Fire events", "Harvest events")
        Dim area = DirectCast(Find(Of SoftwareFX.ChartFX.Chart)(summary, "chartAreaToDisturb").DataSource, DataTable)
        Assert.AreEqual(30.0F, area.Rows(2)("Harvest events"))
        Assert.AreEqual(0.0F, area.Rows(2)("Fire events"))
    End Sub

    ''' <summary>
    ''' Generating with start 2, interval 5 and 3 iterations gives events at time steps 2, 7 and 12
    ''' (2 + 5k for k = 0, 1, 2), each of area 100, so chart row 12 shows 100.
    ''' </summary>
    <Test()> Public Sub GenerateRepeatsEventsWithOverridingTransitionOptions()
        Dim summary = OpenSummary("Empty group")
        Dim grid = Find(Of DataGrid)(summary, "dgDisturbanceEventsSummary")
        Click(summary, "btnAddNew")
        Dim rules = Application.OpenForms.OfType(Of frmDisturbanceRules)().Single()
        Find(Of TextBox)(rules, "txtDisturbanceAmount").Text = "100"
        Find(Of TextBox)(rules, "txtEfficiency").Text = "0.9"
        Find(Of TextBox)(rules, "txtTimeStepStart").Text = "2"
        Find(Of TextBox)(rules, "txtInterval").Text = "5"
        Find(Of TextBox)(rules, "txtIterations").Text = "3"
        PickForestType(Picker(rules, "pnlTargetForestTypeClassifiers"), "Spruce", "Forest")
        Find(Of NumericUpDown)(rules, "numMaxSWAge").Value = 80
        Find(Of NumericUpDown)(rules, "numMaxHWAge").Value = 80
        Find(Of CheckBox)(rules, "chkOverrideStaticTR").Checked = True
        PickForestType(Picker(rules, "pnlTransitionalForestTypeClassifiers"), "Pine", "Forest")
        ' The first proportion is typed as 60 and stored as 0.6, the second as 0.4, so the two
        ' options together come to 1.
        Find(Of TextBox)(rules, "txtProportion").Text = "60"
        Click(rules, "btnAddTROption")
        PickForestType(Picker(rules, "pnlTransitionalForestTypeClassifiers"), "Spruce", "Forest")
        Find(Of TextBox)(rules, "txtProportion").Text = "0.4"
        Find(Of TextBox)(rules, "txtRegenDelay").Text = "2"
        Click(rules, "btnAddTROption")
        Assert.AreEqual(2, Find(Of ListBox)(rules, "lstTROptions").Items.Count)

        ' The OK answer is for the message reporting how many events were made, which is then read
        ' as the last message.
        AnswerMessageBox(DialogResult.OK)
        Click(rules, "btnGenerate")
        StringAssert.Contains("3 disturbance events are created", Messages(Messages.Count - 1))
        Assert.AreEqual(3, DirectCast(grid.DataSource, DataView).Count)
        Dim area = DirectCast(Find(Of SoftwareFX.ChartFX.Chart)(summary, "chartAreaToDisturb").DataSource, DataTable)
        Assert.AreEqual(100.0F, area.Rows(12)("Empty group"))

        Dim added = Query("SELECT * FROM tblDisturbanceEvents WHERE DisturbanceGroupScenarioID = 3 ORDER BY TimeStepStart")
        Assert.AreEqual(3, added.Rows.Count)
        Assert.AreEqual(New Short() {2, 7, 12}, added.Rows.Cast(Of DataRow).Select(Function(r) CShort(r("TimeStepStart"))).ToArray())
        Dim e1 = added.Rows(0)
        Assert.AreEqual(100.0, e1("DistArea"))
        Assert.AreEqual(0.9F, e1("Efficiency"))
        ' DistFormat 1 and SortingCondition 3 are the values expected when the rules form's target
        ' and sort are not set.
        Assert.AreEqual(1S, e1("DistFormat"))
        Assert.AreEqual(3S, e1("SortingCondition"))
        ' Classifier set 1 is Spruce,Forest and set 2 is Pine,Forest in this database, matching
        ' the target and the two transition options below.
        Assert.AreEqual(1, e1("ClassifierSetID"))
        Assert.IsTrue(CBool(e1("OverrideStaticTR")))

        ' Sorting by OptionNumber returns the options in the order they were added.
        Dim options = Query("SELECT * FROM tblTransitionRuleOptionsLookup WHERE OptionID = " & CInt(e1("OptionID")) & " ORDER BY OptionNumber")
        Assert.AreEqual(2, options.Rows.Count)
        Assert.AreEqual(2, options.Rows(0)("ClassifierSetID"))
        Assert.AreEqual(0.6, CDbl(options.Rows(0)("Proportion")), 0.000001)
        Assert.AreEqual(1, options.Rows(1)("ClassifierSetID"))
        Assert.AreEqual(2, options.Rows(1)("RegenDelay"))
        ' Both age limits were set to 80, so the two values are compared without regard to which
        ' criteria type each row carries.
        Dim ages = Query("SELECT * FROM tblDisturbanceEventCriteriaLookup WHERE CriteriaID = " & CInt(e1("CriteriaID")) & " AND CriteriaTypeID IN (18, 30)")
        Assert.AreEqual(New Double() {80, 80}, ages.Rows.Cast(Of DataRow).Select(Function(r) CDbl(r("CRValue"))).ToArray())
    End Sub

    <Test()> Public Sub EditOneEventAndAddOne()
        ' The Integer argument picks the constructor that edits existing event 2, while the Short
        ' argument below picks the one that adds a new event to group 2.
        Dim editor As New frmIndividualDistEventEditor(2)
        editor.Show()
        Assert.AreEqual("70", Find(Of TextBox)(editor, "txtDisturbanceAmount").Text)
        Find(Of TextBox)(editor, "txtDisturbanceAmount").Text = "75.5"
        Find(Of TextBox)(editor, "txtTimeStepStart").Text = "4"
        ' Combo index 4 is stored as SortingCondition 6, so the index and the stored code differ.
        Find(Of ComboBox)(editor, "cbSortingCondition").SelectedIndex = 4
        Find(Of NumericUpDown)(editor, "numMaxSWAge").Value = 80
        Click(editor, "btnSave")
        Dim row = Query("SELECT * FROM tblDisturbanceEvents WHERE DisturbanceEventID = 2").Rows(0)
        Assert.AreEqual(75.5, row("DistArea"))
        Assert.AreEqual(4S, row("TimeStepStart"))
        Assert.AreEqual(6S, row("SortingCondition"))

        Dim adder As New frmIndividualDistEventEditor(CShort(2))
        adder.Show()
        Find(Of TextBox)(adder, "txtDisturbanceAmount").Text = "0.5"
        Find(Of TextBox)(adder, "txtTimeStepStart").Text = "9"
        ' Target index 2 is stored as DistFormat 3; with it the amount may be the fraction 0.5,
        ' and the sort falls back to index 0, stored as 1.
        Find(Of ComboBox)(adder, "cbDistTarget").SelectedIndex = 2
        ' The forest type is set on the picker as one comma-joined text, in the same form the
        ' summary grid shows.
        Picker(adder, "pnlTargetForestTypeClassifiers").selFT = "Pine,Forest"
        Find(Of NumericUpDown)(adder, "numMaxSWAge").Value = 90
        Click(adder, "btnSave")
        Dim added = Query("SELECT * FROM tblDisturbanceEvents WHERE DisturbanceGroupScenarioID = 2 AND TimeStepStart = 9")
        Assert.AreEqual(1, added.Rows.Count)
        Assert.AreEqual(0.5, added.Rows(0)("DistArea"))
        Assert.AreEqual(3S, added.Rows(0)("DistFormat"))
        Assert.AreEqual(1S, added.Rows(0)("SortingCondition"))
        Assert.AreEqual(2, added.Rows(0)("ClassifierSetID"))
        ' Each new criteria set gets its own ID.
        Assert.AreNotEqual(row("CriteriaID"), added.Rows(0)("CriteriaID"))
        ' Both criteria IDs must have their own criteria row.
        Assert.AreEqual(2, Query("SELECT * FROM tblDisturbanceEventCriteria WHERE CriteriaID IN (" & CStr(row("CriteriaID")) & "," & CStr(added.Rows(0)("CriteriaID")) & ")").Rows.Count)
    End Sub

    <Test()> Public Sub ToolbarNewAndEditOpenTheEventEditors()
        Dim summary As Interfaces.IToolBarButtons = OpenSummary("Harvest events")
        ' Through the toolbar interface, New and Edit are enabled and Save is not. EditHandler
        ' opens the editor on the listed harvest event (area 30), and NewHandler opens the rules
        ' form titled with the group name.
        Assert.IsTrue(summary.New AndAlso summary.Edit AndAlso Not summary.Save)
        summary.EditHandler(Nothing, EventArgs.Empty)
        Dim editor = Application.OpenForms.OfType(Of frmIndividualDistEventEditor)().Single()
        Assert.AreEqual("30", Find(Of TextBox)(editor, "txtDisturbanceAmount").Text)
        editor.Close()
        summary = OpenSummary("Empty group")
        summary.NewHandler(Nothing, EventArgs.Empty)
        StringAssert.EndsWith("Empty group", Application.OpenForms.OfType(Of frmDisturbanceRules)().Single().Text)
    End Sub

    <Test()> Public Sub OptionsOverOneInTotalAreRefused()
        ' 0.7 plus 0.5 is 1.2, which is above 1, so the second option is refused with the resource
        ' message and the list keeps one item.
        Dim rules As New frmDisturbanceRules(1)
        rules.Show()
        Find(Of CheckBox)(rules, "chkOverrideStaticTR").Checked = True
        PickForestType(Picker(rules, "pnlTransitionalForestTypeClassifiers"), "Pine", "Forest")
        Find(Of TextBox)(rules, "txtProportion").Text = "0.7"
        Click(rules, "btnAddTROption")
        Find(Of TextBox)(rules, "txtProportion").Text = "0.5"
        AnswerMessageBox(DialogResult.OK)
        Click(rules, "btnAddTROption")
        Assert.AreEqual(GetStringResource("DEEproportionEnteredExceeds100percent"), Messages(Messages.Count - 1))
        Assert.AreEqual(1, Find(Of ListBox)(rules, "lstTROptions").Items.Count)
    End Sub

    <Test()> Public Sub ADeletedOptionLeavesTheOthersInTheTotal()
        Dim rules As New frmDisturbanceRules(1)
        rules.Show()
        Find(Of CheckBox)(rules, "chkOverrideStaticTR").Checked = True
        PickForestType(Picker(rules, "pnlTransitionalForestTypeClassifiers"), "Pine", "Forest")
        Dim options = Find(Of ListBox)(rules, "lstTROptions")
        Find(Of TextBox)(rules, "txtProportion").Text = "0.5"
        Click(rules, "btnAddTROption")
        Find(Of TextBox)(rules, "txtProportion").Text = "0.3"
        Click(rules, "btnAddTROption")
        options.SelectedIndex = 0
        ' OnKeyDown is protected, so it is invoked through reflection to deliver a Delete key to
        ' the list. That removes the 0.5 option and leaves 0.3, so adding 0.8 then totals 1.1 and
        ' is refused.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(options, New Object() {New KeyEventArgs(Keys.Delete)})
        Find(Of TextBox)(rules, "txtProportion").Text = "0.8"
        AnswerMessageBox(DialogResult.OK)
        Click(rules, "btnAddTROption")
        Assert.AreEqual(1, options.Items.Count)
        Assert.AreEqual(GetStringResource("DEEproportionEnteredExceeds100percent"), Messages(Messages.Count - 1))
    End Sub

    <Test()> Public Sub AHardwoodAgeEditAloneIsSaved()
        Dim editor As New frmIndividualDistEventEditor(2)
        editor.Show()
        ' Only the hardwood age changes, and it must still be saved, as criteria type 30 with
        ' value 90.
        Find(Of NumericUpDown)(editor, "numMaxHWAge").Value = 90
        Click(editor, "btnSave")
        Dim criteria = CInt(Query("SELECT CriteriaID FROM tblDisturbanceEvents WHERE DisturbanceEventID = 2").Rows(0)(0))
        Assert.AreEqual(90.0, CDbl(Query("SELECT CRValue FROM tblDisturbanceEventCriteriaLookup WHERE CriteriaTypeID = 30 AND CriteriaID = " & criteria).Rows(0)(0)))
    End Sub

    <Test()> Public Sub ZeroIterationsGenerateNoEvent()
        Dim rules As New frmDisturbanceRules(2)
        rules.Show()
        Find(Of TextBox)(rules, "txtDisturbanceAmount").Text = "10"
        ' Zero iterations must produce no success message and leave group 2 with its one existing
        ' event.
        Find(Of TextBox)(rules, "txtIterations").Text = "0"
        AnswerMessageBox(DialogResult.OK)
        Click(rules, "btnGenerate")
        StringAssert.DoesNotContain("created", Messages(Messages.Count - 1))
        Assert.AreEqual(1, Query("SELECT * FROM tblDisturbanceEvents WHERE DisturbanceGroupScenarioID = 2").Rows.Count)
    End Sub

    <Test()> Public Sub ProportionTargetTakesNoSortAndAmountsUpToOne()
        Dim editor As New frmIndividualDistEventEditor(3)
        editor.Show()
        ' Choosing target index 2 resets a sort index of 2 back to 0.
        Find(Of ComboBox)(editor, "cbSortingCondition").SelectedIndex = 2
        Find(Of ComboBox)(editor, "cbDistTarget").SelectedIndex = 2
        Assert.AreEqual(0, Find(Of ComboBox)(editor, "cbSortingCondition").SelectedIndex)
        Dim amount = Find(Of TextBox)(editor, "txtDisturbanceAmount")
        ' errProvider is not public, so the form's ErrorProvider is read through reflection.
        ' OnValidating is likewise invoked directly to run the amount's validation without moving
        ' focus.
        Dim errors = DirectCast(GetType(frmIndividualDistEventEditor).GetProperty("errProvider", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(editor), ErrorProvider)
        amount.Text = "1.5"
        GetType(Control).GetMethod("OnValidating", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(amount, New Object() {New ComponentModel.CancelEventArgs()})
        Assert.AreEqual(GetStringResource("ucGVenteredProportionValueNotValid"), errors.GetError(amount))
        ' An amount of 1.5 is refused for a proportion, so saving after the OK answer leaves
        ' DistArea at 30; 0.25 then saves with format 3 and sort 1.
        AnswerMessageBox(DialogResult.OK)
        Click(editor, "btnSave")
        Assert.AreEqual(30.0, Query("SELECT DistArea FROM tblDisturbanceEvents WHERE DisturbanceEventID = 3").Rows(0)(0))
        amount.Text = "0.25"
        Click(editor, "btnSave")
        Dim row = Query("SELECT * FROM tblDisturbanceEvents WHERE DisturbanceEventID = 3").Rows(0)
        Assert.AreEqual(3S, row("DistFormat"))
        Assert.AreEqual(1S, row("SortingCondition"))
        Assert.AreEqual(0.25, row("DistArea"))
    End Sub
End Class
