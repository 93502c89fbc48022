' The inventory-grouping dialog the composers open, partitioning the inventory into new groups.
Imports System.Reflection
Imports NUnit.Framework
Imports InventoryGroupTools

''' <summary>
''' Groups are built over the fixture's records 1 (age 30) and 2 (age 60).
''' </summary>
<TestFixture()> Public Class InventoryGroupToolsTests
    Inherits InventoryFixture

    ''' <summary>
    ''' Control.OnClick is protected, so it is invoked through reflection. This raises Click on
    ''' controls such as panels, which have no PerformClick.
    ''' </summary>
    Private Shared Sub RaiseClick(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, New Object() {EventArgs.Empty})
    End Sub

    ''' <summary>Types an expression into a range partition as the user does: click it, type, click the panel.</summary>
    Private Shared Sub SetRanges(ByVal partition As RangePartition, ByVal expression As String)
        ' Clicking the panel's second control opens the text box for the expression, and clicking
        ' the panel itself afterwards ends the edit.
        Dim panel = Find(Of Panel)(partition, "panelRanges")
        RaiseClick(panel.Controls(1))
        panel.Controls.OfType(Of TextBox)().First().Text = expression
        RaiseClick(panel)
    End Sub

    ''' <summary>
    ''' An existing group 1 makes the new groups start at ID 2.
    ''' </summary>
    <Test()> Public Sub PartitionInventoryByAgeIntoNewGroups()
        Execute("INSERT INTO tblInventoryGroup (InventoryGroupID, Name) VALUES (1, 'Existing')")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        ' The empty list excludes no land class.
        Dim dialog As New InventoryGroupDialog(True, "Historic", "Historic groups", New List(Of Integer))
        WhenModalOpens(Sub(f)
                           ' The expression splits ages at 50: record 1 (age 30) falls below and
                           ' record 2 (age 60) at or above. That gives two groups, which the
                           ' label's trailing " 2" reports.
                           SetRanges(Find(Of RangePartition)(f, "rangePartitionAges"), "Age0 < 50 <= Age1")
                           StringAssert.EndsWith(" 2", Find(Of Label)(f, "labelMessage").Text)
                           ' The confirmation handler is queued before OK is pressed, because the
                           ' confirmation opens during that click.
                           AnswerMessageBox(DialogResult.Yes)
                           Find(Of Button)(f, "buttonOK").PerformClick()
                       End Sub)
        Assert.AreEqual(DialogResult.OK, dialog.ShowDialog())
        ' Group 2 is the range below 50 and gets record 1; group 3 gets record 2.
        CollectionAssert.AreEqual(New Integer() {2, 3}, dialog.NewInventoryGroupIDs)
        Assert.AreEqual("Historic", dialog.GroupName)
        Dim groups = Query("SELECT InventoryGroupID, Name FROM tblInventoryGroup WHERE InventoryGroupID > 1 ORDER BY InventoryGroupID")
        Assert.AreEqual(2, groups.Rows.Count)
        StringAssert.Contains("Age <50", groups.Rows(0)("Name").ToString())
        Assert.AreEqual(1, CInt(Query("SELECT InventoryID FROM tblInventoryGroupLookup WHERE InventoryGroupID = 2").Rows(0)(0)))
        Assert.AreEqual(2, CInt(Query("SELECT InventoryID FROM tblInventoryGroupLookup WHERE InventoryGroupID = 3").Rows(0)(0)))
    End Sub

    <Test()> Public Sub ExcludedLandClassesStayOutOfTheSingleAllInventoryGroup()
        ' A project with no inventory groups yet: the first group gets ID 1.
        Execute("UPDATE tblInventory SET LandClass = 1 WHERE InventoryID = 2")
        GeneratedDataset.RefreshAll.DoRefreshAll()
        ' Record 2 now has land class 1 and record 1 keeps class 0. Excluding class 0 therefore
        ' leaves record 2 as the only member of the all-inventory group.
        Dim dialog As New InventoryGroupDialog(True, "Non-forest", "Non-forest land", New List(Of Integer)(New Integer() {0}))
        WhenModalOpens(Sub(f)
                           Assert.AreEqual("0", Find(Of TextBox)(f, "textBoxExcludedLandclasses").Text)
                           AnswerMessageBox(DialogResult.Yes)
                           Find(Of Button)(f, "buttonOK").PerformClick()
                       End Sub)
        Assert.AreEqual(DialogResult.OK, dialog.ShowDialog())
        Assert.AreEqual("All Inventory", Query("SELECT Name FROM tblInventoryGroup WHERE InventoryGroupID = 1").Rows(0)(0))
        Dim members = Query("SELECT InventoryID FROM tblInventoryGroupLookup WHERE InventoryGroupID = 1")
        Assert.AreEqual(1, members.Rows.Count)
        Assert.AreEqual(2, CInt(members.Rows(0)(0)))
    End Sub

    ''' <summary>
    ''' The counter records each raise of ExpressionChangedEvent.
    ''' </summary>
    <Test()> Public Sub EscapeDropsTheTypedRangesAndReopeningCommitsOnce()
        Dim partition As New RangePartition("Age")
        Dim changes As Integer = 0
        AddHandler partition.ExpressionChangedEvent, Sub(s, e) changes += 1
        Dim panel = Find(Of Panel)(partition, "panelRanges")
        RaiseClick(panel.Controls(1))
        Dim box = panel.Controls.OfType(Of TextBox)().First()
        box.Text = "Age0 < 50 <= Age1"
        ' OnKeyUp is protected, so the Escape key is delivered through reflection.
        GetType(Control).GetMethod("OnKeyUp", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(box, New Object() {New KeyEventArgs(Keys.Escape)})
        RaiseClick(panel)
        Assert.AreEqual(0, changes)
        ' After Escape and the panel click, no change has been raised and the panel is back to
        ' three controls. Typing the same expression normally then raises exactly one change.
        Assert.AreEqual(3, panel.Controls.Count)
        SetRanges(partition, "Age0 < 50 <= Age1")
        Assert.AreEqual(1, changes)
    End Sub
End Class
