Imports NUnit.Framework
Imports PostProcessorVisualization

<TestFixture>
Public Class ViewTreeTests
    Inherits ResultsFixture

    ' The shipped views at start; folder, add, edit, clone, rename, move and delete in the Results Explorer; the next explorer shows the same tree.
    <Test>
    Public Sub KeepsAFolderTreeOfViews()
        AnswerMessageBoxes()
        Dim manager As frmViewManager = OpenExplorer()
        ' The shipped views come from ResetSingletons. Each expected list below is these plus what
        ' the test adds.
        Dim shipped As List(Of String) = TreePaths(manager)
        Assert.That(shipped, Has.Member("Views\Total Ecosystem Stocks"))
        NewFolder(manager, "Carbon")
        SelectNode(manager, "Views\Carbon")
        NewStocksView(manager)
        SelectNode(manager, "Views\Carbon\Ecosystem Stocks")
        WhenOpen(Of frmBVEvTwo)(Sub(editor)
                                    CType(Field(Field(editor, "_propertyManager"), "txtGraphTitle"), TextBox).Text = "Carbon Stocks"
                                    Click(editor, "btnDone")
                                End Sub)
        manager.EditHandler(Nothing, EventArgs.Empty)
        SelectNode(manager, "Views\Carbon\Carbon Stocks")
        ' Copy puts the clone next to the original as "Copy Of Carbon Stocks".
        manager.CopyHandler(Nothing, EventArgs.Empty)
        SelectNode(manager, "Views\Carbon\Copy Of Carbon Stocks")
        WhenOpen(Of frmViewRenameTV)(Sub(dialog)
                                         CType(Field(dialog, "txtName"), TextBox).Text = "Renamed Stocks"
                                         Click(dialog, "btnOk")
                                     End Sub)
        manager.RenameHandler(Nothing, EventArgs.Empty)
        DragOnto(manager, "Views\Carbon\Renamed Stocks", "Views")
        SelectNode(manager, "Views\Carbon\Carbon Stocks")
        manager.RemoveHandler(Nothing, EventArgs.Empty)

        Dim expected As New List(Of String)(shipped)
        expected.AddRange(New String() {"Views\Carbon", "Views\Renamed Stocks"})
        Assert.That(TreePaths(manager), [Is].EquivalentTo(expected))
        Assert.That(ViewsCollection.GetInstance.Item(ViewsCollection.GetInstance.GetViewsGUID("Views\Renamed Stocks")).Title, [Is].EqualTo("Renamed Stocks"))
        ' This rebuilds the collection from the saved views, without deleting the registry key, so
        ' a new explorer has to show the same tree.
        ViewsCollection.GetInstance.CreateNewViewsCollection()
        Assert.That(TreePaths(OpenExplorer()), [Is].EquivalentTo(expected))
    End Sub

    ' A folder copied twice: each copy holds the folder's view, the second under the next free name.
    <Test>
    Public Sub CopiesAFolderWithItsViews()
        AnswerMessageBoxes()
        Dim manager As frmViewManager = OpenExplorer()
        Dim shipped As List(Of String) = TreePaths(manager)
        NewFolder(manager, "Carbon")
        SelectNode(manager, "Views\Carbon")
        NewStocksView(manager)
        SelectNode(manager, "Views\Carbon")
        manager.CopyHandler(Nothing, EventArgs.Empty)
        SelectNode(manager, "Views\Carbon")
        manager.CopyHandler(Nothing, EventArgs.Empty)

        Dim expected As New List(Of String)(shipped)
        expected.AddRange(New String() {"Views\Carbon", "Views\Carbon\Ecosystem Stocks", "Views\Copy Of Carbon", "Views\Copy Of Carbon\Ecosystem Stocks", "Views\Copy Of Carbon1", "Views\Copy Of Carbon1\Ecosystem Stocks"})
        Assert.That(TreePaths(manager), [Is].EquivalentTo(expected))
    End Sub

    ' A folder dragged onto a sibling folder whose name starts with its own moves there with its view.
    <Test>
    Public Sub MovesAFolderIntoASiblingWithALongerName()
        AnswerMessageBoxes()
        Dim manager As frmViewManager = OpenExplorer()
        Dim shipped As List(Of String) = TreePaths(manager)
        For Each folder As String In New String() {"Carbon", "Carbon2"}
            ' Views is selected before each new folder, so both folders are siblings at the root.
            SelectNode(manager, "Views")
            NewFolder(manager, folder)
        Next
        SelectNode(manager, "Views\Carbon")
        NewStocksView(manager)
        ' Carbon2 begins with Carbon, yet Carbon must still move into it and not be treated as its
        ' own descendant.
        DragOnto(manager, "Views\Carbon", "Views\Carbon2")

        Dim expected As New List(Of String)(shipped)
        expected.AddRange(New String() {"Views\Carbon2", "Views\Carbon2\Carbon", "Views\Carbon2\Carbon\Ecosystem Stocks"})
        Assert.That(TreePaths(manager), [Is].EquivalentTo(expected))
    End Sub

    Private Sub NewFolder(ByVal manager As frmViewManager, ByVal name As String)
        WhenOpen(Of frmViewRenameTV)(Sub(dialog)
                                         CType(Field(dialog, "txtName"), TextBox).Text = name
                                         Click(dialog, "btnOk")
                                     End Sub)
        ' The rename dialog answered above supplies the new folder's name.
        manager.NewFolderHandler(Nothing, EventArgs.Empty)
    End Sub

    Private Sub NewStocksView(ByVal manager As frmViewManager)
        NewView(manager, "llblStocks", "Ecosystem Stocks", "Total Ecosystem")
    End Sub

    Private Shared Sub SelectNode(ByVal manager As frmViewManager, ByVal path As String)
        CType(Field(manager, "trvViews"), TreeView).SelectedNode = Node(manager, path)
    End Sub

    Private Shared Sub DragOnto(ByVal manager As frmViewManager, ByVal source As String, ByVal target As String)
        Dim tree As TreeView = CType(Field(manager, "trvViews"), TreeView)
        ' The drop point is 2 pixels in from the target node's left edge, halfway down its height.
        Dim bounds As Rectangle = Node(manager, target).Bounds
        ' DragEventArgs carries screen coordinates, so the point is converted from tree
        ' coordinates.
        Dim screen As Point = tree.PointToScreen(New Point(bounds.Left + 2, bounds.Top + bounds.Height \ 2))
        ' The data object holds the source TreeNode itself. The key state is 0 and both allowed
        ' and chosen effects are Move.
        Dim drop As New DragEventArgs(New DataObject(Node(manager, source)), 0, screen.X, screen.Y, DragDropEffects.Move, DragDropEffects.Move)
        GetType(TreeView).GetMethod("OnDragDrop", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(tree, New Object() {drop})
    End Sub
End Class
