' Transition-rule search and editor (source forest types, age ranges, target options) on the input DB.
Imports NUnit.Framework
Imports TRE

''' <summary>
''' Every test starts from the seeded scenario 1: set Spruce,Forest with the 0 to 100 age range
''' (option 1), holding a single rule of proportion 1.
''' </summary>
<TestFixture()> Public Class TransitionRulesTests
    Inherits ProjectDbFixture

    ''' <summary>
    ''' Drives the search as a user would: filter by SPU group, search, pick the only scenario, then
    ''' Edit. The lambda captures the ID raised by TRClicked. The test checks it is 1 and that the
    ''' search hid itself, then hosts a new editor for that ID.
    ''' </summary>
    Private Function OpenEditor() As ucTREditor
        Dim search As New frmTRSearch
        Dim picked As Short = -1
        AddHandler search.TRClicked, Sub(id) picked = id
        search.Show()
        Find(Of CheckBox)(search, "chkSPUGroup").Checked = True
        Click(search, "btnSearch")
        Dim lst = Find(Of ListBox)(search, "lstSpuGrpTr")
        Assert.AreEqual("Fire transitions", lst.GetItemText(lst.Items(0)))
        lst.SelectedIndex = 0
        Click(search, "btnEdit")
        Assert.AreEqual(1S, picked)
        Assert.IsFalse(search.Visible)
        Dim editor As New ucTREditor(picked)
        Host(editor)
        Return editor
    End Function

    Private Function Rules(ByVal optionID As Integer) As DataTable
        ' Ordered by OptionNumber, so Rows(0) is the seeded rule and Rows(1) the first rule added
        ' by a test.
        Return Query("SELECT * FROM tblTransitionRuleOptionsLookup WHERE OptionID = " & optionID & " ORDER BY OptionNumber")
    End Function

    Private Shared Sub Raise(ByVal ctrl As Control, ByVal method As String, ByVal args As EventArgs)
        ' Calls the protected On... method of Control through reflection, so the event fires as it
        ' would on real input; the control offers no public way to raise it.
        GetType(Control).GetMethod(method, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(ctrl, New Object() {args})
        Application.DoEvents()
    End Sub

    <Test()> Public Sub EditSourceForestTypeAgeRangesAndTargetOptions()
        Dim editor = OpenEditor()
        Dim forestTypes = Find(Of ListBox)(editor, "lstForestTypes")
        Assert.AreEqual("Spruce,Forest", forestTypes.GetItemText(forestTypes.Items(0)))
        Dim ranges = DirectCast(Find(Of DataGrid)(editor, "dgTrOptions").DataSource, DataTable)
        Assert.AreEqual("0 to 100", ranges.Rows(0)("SoftwoodAges"))
        Assert.AreEqual(1, Find(Of ListBox)(editor, "lstTROptionLookups").Items.Count)

        ' Adds a second rule of 0.5 to a rule that already has 1. After the Yes answer, the saved
        ' proportions are 0.5 and 0.5, so the seeded rule is lowered and the total stays 1.
        Picker(editor, "pnlTransitionalForestTypeClassifiers").selFT = "Spruce,Forest"
        Find(Of TextBox)(editor, "txtProp").Text = "0.5"
        Find(Of TextBox)(editor, "txtRegDelay").Text = "3"
        AnswerMessageBox(DialogResult.Yes)
        Click(editor, "btnAddTRRule")
        Dim r = Rules(1)
        Assert.AreEqual(2, r.Rows.Count)
        ' Proportions are rounded to 6 places before the exact array comparison, because they come
        ' back as floating point.
        Assert.AreEqual(New Double() {0.5, 0.5}, r.Rows.Cast(Of DataRow).Select(Function(x) Math.Round(CDbl(x("Proportion")), 6)).ToArray())
        Assert.AreEqual(1, r.Rows(1)("ClassifierSetID"))
        Assert.AreEqual(3, r.Rows(1)("RegenDelay"))

        Dim lookups = Find(Of ListBox)(editor, "lstTROptionLookups")
        ' Index 0 is the seeded rule; setting it to 0.25 leaves a total of 0.75, which is not over
        ' 1, so the update is saved.
        lookups.SelectedIndex = 0
        Find(Of TextBox)(editor, "txtProp").Text = "0.25"
        Click(editor, "btnUpdateTrRule")
        Assert.AreEqual(0.25, CDbl(Rules(1).Rows(0)("Proportion")), 0.000001)

        ' The callback is registered before the click that opens the modal dialog. The range 101
        ' to 150 does not overlap the seeded 0 to 100.
        WhenModalOpens(Sub(dlg)
                           Find(Of NumericUpDown)(dlg, "numSwMin").Value = 101
                           Find(Of NumericUpDown)(dlg, "numSwMax").Value = 150
                           Find(Of NumericUpDown)(dlg, "numHwMin").Value = 101
                           Find(Of NumericUpDown)(dlg, "numHwMax").Value = 150
                           Click(dlg, "btnAdd")
                       End Sub)
        Click(editor, "btnAddAgeRange")
        Dim added = Query("SELECT * FROM tblSPUGroupTRScenarioLookup WHERE SPUGroupTRScenarioID = 1 AND ClassifierSetID = 1 AND BeginSWAge = 101 AND EndSWAge = 150")
        Assert.AreEqual(1, added.Rows.Count)
        ' The new range gets its own option, and the asserts below show it starts with one rule of
        ' proportion 1.
        Dim newOption As Integer = CInt(added.Rows(0)("OptionID"))
        Assert.AreEqual(1, Query("SELECT * FROM tblTransitionRuleOptions WHERE OptionID = " & newOption & " AND BeginHWAge = 101 AND EndHWAge = 150").Rows.Count)
        Assert.AreEqual(1.0, CDbl(Rules(newOption).Rows(0)("Proportion")))
        Assert.AreEqual(2, DirectCast(Find(Of DataGrid)(editor, "dgTrOptions").DataSource, DataTable).Rows.Count)

        ' Adds Pine,Forest as a second source type with both maximum ages set to 60 and the
        ' minimums left at the dialog's defaults.
        WhenModalOpens(Sub(dlg)
                           PickForestType(Picker(dlg, "pnlTransitionalForestTypeClassifiers"), "Pine", "Forest")
                           Find(Of NumericUpDown)(dlg, "numSwMax").Value = 60
                           Find(Of NumericUpDown)(dlg, "numHwMax").Value = 60
                           Click(dlg, "btnAdd")
                       End Sub)
        Click(editor, "btnAddForestType")
        Assert.AreEqual(2, forestTypes.Items.Count)
        Assert.AreEqual("Pine,Forest", forestTypes.GetItemText(forestTypes.SelectedItem))
        Assert.AreEqual(1, Query("SELECT * FROM tblSPUGroupTRScenarioLookup WHERE SPUGroupTRScenarioID = 1 AND ClassifierSetID = 2 AND EndSWAge = 60").Rows.Count)
    End Sub

    ''' <summary>
    ''' The range 50 to 150 overlaps the seeded 0 to 100 of the same set and scenario. The dialog
    ''' stays open after Add, the conflict message is shown, and tblSPUGroupTRScenarioLookup keeps
    ''' its single seeded row.
    ''' </summary>
    <Test()> Public Sub OverlappingAgeRangeIsRefused()
        Dim editor = OpenEditor()
        WhenModalOpens(Sub(dlg)
                           Find(Of NumericUpDown)(dlg, "numSwMin").Value = 50
                           Find(Of NumericUpDown)(dlg, "numSwMax").Value = 150
                           Find(Of NumericUpDown)(dlg, "numHwMax").Value = 150
                           ' The answer is queued inside the callback because the message box
                           ' opens during the dialog's own Add click.
                           AnswerMessageBox(DialogResult.OK)
                           Click(dlg, "btnAdd")
                           Assert.IsTrue(dlg.Visible)
                           Click(dlg, "btnCancel")
                       End Sub)
        Click(editor, "btnAddAgeRange")
        Assert.AreEqual(GetStringResource("TREConflictAgeRange"), Messages(Messages.Count - 1))
        Assert.AreEqual(1, Query("SELECT * FROM tblSPUGroupTRScenarioLookup").Rows.Count)
    End Sub

    ''' <summary>
    ''' Adding a 0.0 rule keeps the total at 1. Raising it to 0.4 would give 1.4, so the update is
    ''' refused with TRESumExceeds and the saved value stays 0.
    ''' </summary>
    <Test()> Public Sub UpdateOverOneInTotalIsRefusedAndDeleteKeyRemovesARule()
        Dim editor = OpenEditor()
        Picker(editor, "pnlTransitionalForestTypeClassifiers").selFT = "Spruce,Forest"
        Find(Of TextBox)(editor, "txtProp").Text = "0.0"
        Click(editor, "btnAddTRRule")
        Dim lookups = Find(Of ListBox)(editor, "lstTROptionLookups")
        lookups.SelectedIndex = 1
        Find(Of TextBox)(editor, "txtProp").Text = "0.4"
        AnswerMessageBox(DialogResult.OK)
        Click(editor, "btnUpdateTrRule")
        Assert.AreEqual(GetStringResource("TRESumExceeds"), Messages(Messages.Count - 1))
        Assert.AreEqual(0.0, CDbl(Rules(1).Rows(1)("Proportion")))

        lookups.SelectedIndex = 1
        AnswerMessageBox(DialogResult.Yes)
        ' A Delete key press on the list, answered Yes, removes the selected rule from both the DB
        ' and the list.
        Raise(lookups, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.AreEqual(1, Rules(1).Rows.Count)
        Assert.AreEqual(1, lookups.Items.Count)
    End Sub

    <Test()> Public Sub ProportionOverOneIsFlaggedOnLeavingTheBox()
        Dim editor = OpenEditor()
        Dim prop = Find(Of TextBox)(editor, "txtProp")
        ' ErrorProvider1 is not public, so it is read through reflection.
        Dim errors = DirectCast(GetType(ucTREditor).GetProperty("ErrorProvider1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(editor), ErrorProvider)
        prop.Text = "1.5"
        ' Validating is raised directly, since no focus change happens in the test; 1.5 is above 1
        ' and gets TREProportionValue.
        Raise(prop, "OnValidating", New ComponentModel.CancelEventArgs())
        Assert.AreEqual(GetStringResource("TREProportionValue"), errors.GetError(prop))
        prop.Text = "0.5"
        Raise(prop, "OnValidating", New ComponentModel.CancelEventArgs())
        ' An empty string from GetError means the error was cleared once 0.5 was entered.
        Assert.AreEqual("", errors.GetError(prop))
    End Sub

    <Test()> Public Sub EditingAnAgeRangeSavesTheEditedDescription()
        Dim editor = OpenEditor()
        WhenModalOpens(Sub(dlg)
                           Find(Of TextBox)(dlg, "txtDescription").Text = "Spruce stands"
                           Click(dlg, "btnAdd")
                       End Sub)
        ' Edit opens the dialog for the current age range; the description typed there is saved on
        ' option 1 in tblTransitionRuleOptions.
        Click(editor, "btnEditAgeRange")
        Assert.AreEqual("Spruce stands", Query("SELECT Description FROM tblTransitionRuleOptions WHERE OptionID = 1").Rows(0)(0))
    End Sub

    ''' <summary>
    ''' The text 'half' is refused with NumericOnly and nothing is written. Then four rules of 0.0
    ''' are added, which keeps the total at 1, and together with the seeded rule that makes five.
    ''' </summary>
    <Test()> Public Sub ATextProportionIsRefusedAndFiveRulesCanStillBeAdded()
        Dim editor = OpenEditor()
        Picker(editor, "pnlTransitionalForestTypeClassifiers").selFT = "Spruce,Forest"
        Find(Of TextBox)(editor, "txtProp").Text = "half"
        AnswerMessageBox(DialogResult.OK)
        Click(editor, "btnAddTRRule")
        Assert.AreEqual(GetStringResource("NumericOnly"), Messages(Messages.Count - 1))
        Assert.AreEqual(1, Rules(1).Rows.Count)

        Find(Of TextBox)(editor, "txtProp").Text = "0.0"
        For i As Integer = 2 To 5
            Click(editor, "btnAddTRRule")
        Next
        Assert.AreEqual(5, Rules(1).Rows.Count)
    End Sub
End Class
