' The Results Explorer that 020 docks: the tree of result views, the current results DB, and drawing.
Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports Microsoft.Win32
Imports [Global]
Imports [Global].StringUtilities

Public Class frmViewManager
    Implements Interfaces.IToolBarButtons

    ''' <summary>
    ''' Folder and view names are joined with this character into the paths that ViewsCollection
    ''' stores and DrawTree splits into nodes. Node FullPath values are later looked up in the
    ''' collection (SelectedGuid, IsExpanded, Relocate), so they only match while the TreeView's
    ''' PathSeparator, whose default is also a backslash, agrees with it.
    ''' </summary>
    Private Const SEP As Char = "\"c

    ''' <summary>
    ''' Raised once for each non-null panel that ViewOperations.Draw returns; the handler decides
    ''' where the graph is shown.
    ''' </summary>
    Public Event GraphGenerated(ByVal graph As Control)
    ''' <summary>
    ''' Raised only from the Close menu item, so the form never closes itself and leaves that to
    ''' whoever handles the event.
    ''' </summary>
    Public Event CloseRequest()
    ''' <summary>
    ''' Raised after every tree rebuild and every selection change, because Edit, Remove, Rename and
    ''' Copy report enabled only while ItemSelected holds.
    ''' </summary>
    Public Event UpdateToolbarButtonsEnability As Interfaces.IToolBarButtons.UpdateToolbarButtonsEnabilityEventHandler _
        Implements Interfaces.IToolBarButtons.UpdateToolbarButtonsEnability

    Public Sub New()
        ' The UI culture is set before InitializeComponent, so the designer's localized resource
        ' lookups already use that culture.
        Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()
        ' Views must be loaded into ViewsCollection before refreshquerylist draws the tree from
        ' it; reversing these two calls would draw whatever the collection held before loading.
        LoadViews()
        refreshquerylist()
    End Sub

    ' The user's views as ViewsCollection.Save left them, else the views file that ships with the program.
    Private Sub LoadViews()
        Dim saved As Byte() = Nothing
        ' The key path comes from the options; if the key does not exist, saved stays Nothing and
        ' the shipped views file is used.
        Dim key As RegistryKey = Registry.CurrentUser.OpenSubKey(Options.getInstance("", True).GetViewsRegistryPath)
        If key IsNot Nothing Then
            ' TryCast yields Nothing when the value is missing or is not a byte array, which also
            ' leads to the shipped file.
            saved = TryCast(key.GetValue("Views"), Byte())
            key.Close()
        End If
        If saved IsNot Nothing Then
            ' When deserializing succeeds the method returns at once, so the shipped views file is
            ' not opened.
            Try
                Dim vc As Object = New BinaryFormatter().Deserialize(New MemoryStream(saved))
                Return
            Catch ex As Exception
                ' Stored bytes that cannot be deserialized are only logged as a warning, and
                ' loading falls through to the shipped file.
                Logger.Log.WriteLine(ex.Message, Logger.EnumModule.LogIcons.sign_warning)
            End Try
        End If
        Dim defaultViews As String = Options.getInstance("", True).PreMadeViewsNameAndPath
        ' If the configured path is empty or the file is absent, ViewsCollection is left exactly
        ' as it was.
        If defaultViews <> "" AndAlso File.Exists(defaultViews) Then ViewRestorer.OpenViews(defaultViews)
    End Sub

    Public Sub refreshquerylist()
        ' The current results DB link is one control that the view editor borrows too.
        Dim rrdbManager As ucRRDBofOptionsManager = ucRRDBofOptionsManager.GetInstance()
        ' The shared control is added only when it is parented elsewhere. Adding a control to a
        ' new container takes it out of its old one, so this also takes it back after the view
        ' editor has borrowed it.
        If rrdbManager.Parent IsNot pnlRRDB Then
            rrdbManager.Dock = DockStyle.Fill
            pnlRRDB.Controls.Add(rrdbManager)
        End If
        ' BeginUpdate and EndUpdate stop the tree from repainting while it is cleared and rebuilt
        ' node by node.
        trvViews.BeginUpdate()
        ' Mono's TreeView keeps a removed node as its selection; the redrawn tree starts with none.
        trvViews.SelectedNode = Nothing
        trvViews.Nodes.Clear()
        ' Paths are drawn starting at level 0, so each ViewsCollection path becomes a chain of
        ' nodes from the root.
        TreeViewOperations.DrawTree(trvViews, ViewsCollection.GetInstance.Paths, 0, SEP)
        ' The rebuilt tree starts fully collapsed, so the expansion recorded by the AfterExpand
        ' and AfterCollapse handlers has to be reapplied here.
        ExpandAsBefore(trvViews.Nodes, True)
        trvViews.EndUpdate()
        RaiseEvent UpdateToolbarButtonsEnability()
    End Sub

    ''' <summary>
    ''' Top-level nodes are always expanded, and deeper nodes only if ViewsCollection recorded their
    ''' path as expanded. The recursion visits every node even under collapsed parents. Each Expand
    ''' call fires AfterExpand, which records that node as expanded again.
    ''' </summary>
    Private Sub ExpandAsBefore(ByVal nodes As TreeNodeCollection, ByVal topLevel As Boolean)
        For Each node As TreeNode In nodes
            If topLevel OrElse ViewsCollection.GetInstance.IsExpanded(node.FullPath) Then node.Expand()
            ExpandAsBefore(node.Nodes, False)
        Next
    End Sub

    Public Function ClosingTheFormIsApproved() As Boolean
        ' Nothing in this form blocks closing, so the answer is always yes.
        Return True
    End Function

    Private ReadOnly Property SelectedPath() As String
        Get
            ' With no selection, the Views editor name stands in as the path, so new views and
            ' folders are placed under it.
            If trvViews.SelectedNode Is Nothing Then Return enumEditorNames.Views.ToString
            Return trvViews.SelectedNode.FullPath
        End Get
    End Property

    Private ReadOnly Property SelectedGuid() As Guid
        Get
            Return ViewsCollection.GetInstance.GetViewsGUID(SelectedPath)
        End Get
    End Property

    Private ReadOnly Property ItemSelected() As Boolean
        Get
            ' False when nothing is selected or when the selected node is a view editor entry;
            ' Edit, Remove, Rename and Copy are enabled and run only when it is true.
            Return trvViews.SelectedNode IsNot Nothing AndAlso Not ViewOperations.IsAViewEditor(trvViews.SelectedNode.FullPath)
        End Get
    End Property

    ' Runs one of the tree operations; a failure is shown and the tree is drawn again either way.
    Private Sub Perform(ByVal operation As Action)
        Try
            operation()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        ' Because refreshquerylist raises UpdateToolbarButtonsEnability, the toolbar state is
        ' recomputed after every operation, even a failed one.
        refreshquerylist()
    End Sub

    ' The checked views, else the selected one.
    Private Function ViewsToDraw() As Guid()
        Dim guids As New List(Of Guid)
        ' Checked nodes at every depth are collected, including checked views under an unchecked
        ' folder.
        CollectCheckedViews(trvViews.Nodes, guids)
        ' The selection is used only when nothing is checked, and only if ViewsCollection holds an
        ' item for its GUID; otherwise the empty result makes DrawViews show a message.
        If guids.Count = 0 AndAlso trvViews.SelectedNode IsNot Nothing AndAlso ViewsCollection.GetInstance.Item(SelectedGuid) IsNot Nothing Then guids.Add(SelectedGuid)
        Return guids.ToArray
    End Function

    Private Sub CollectCheckedViews(ByVal nodes As TreeNodeCollection, ByVal guids As List(Of Guid))
        For Each node As TreeNode In nodes
            If node.Checked Then
                Dim guid As Guid = ViewsCollection.GetInstance.GetViewsGUID(node.FullPath)
                ' Nodes whose GUID has no item in the collection are skipped, and Contains keeps
                ' each GUID in the list only once.
                If ViewsCollection.GetInstance.Item(guid) IsNot Nothing AndAlso Not guids.Contains(guid) Then guids.Add(guid)
            End If
            CollectCheckedViews(node.Nodes, guids)
        Next
    End Sub

    ' All results DBs chosen for analysis when they are compared, else the current one.
    Private Function RRDBsToDraw() As DBDesc()
        ' While comparing, every results DB in the collection is drawn, whatever DB is current.
        If chkCompareRRDBs.Checked Then Return CType(RRDBsCollection.GetInstance.RRDBs.ToArray(GetType(DBDesc)), DBDesc())
        Dim current As String = ucRRDBofOptionsManager.GetInstance.rrdbFullPathnName
        ' An empty current path gives an empty array, which DrawViews reports instead of drawing.
        If current = "" Then Return New DBDesc() {}
        Dim rrdb As DBDesc = RRDBsCollection.GetInstance.GetRRDBbyRRDBFullNamenPath(current)
        ' A current DB that is not in the collection is described from its path alone. For example
        ' "results\run1.db" gives the name "run1", the directory "results" and the file name
        ' "run1.db", with the remaining fields zero, empty or Date.MinValue.
        If rrdb Is Nothing Then rrdb = New DBDesc(0, Date.MinValue, "", Path.GetFileNameWithoutExtension(current), "", "", "", 0, "", Path.GetDirectoryName(current), Path.GetFileName(current))
        Return New DBDesc() {rrdb}
    End Function

    Private Sub DrawViews()
        Dim guids() As Guid = ViewsToDraw()
        Dim rrdbs() As DBDesc = RRDBsToDraw()
        ' Views are checked before DBs, so when both are missing only the missing-views message
        ' appears.
        If guids.Length = 0 Then
            MsgBox(GetStringResource("NoIVUorRRDBselected"))
        ElseIf rrdbs.Length = 0 Then
            MsgBox(GetStringResource("PostVisPleaseSelectDB"))
        Else
            Dim panels() As Panel = ViewOperations.Draw(guids, rrdbs, chkCompareViews.Checked, chkCompareRRDBs.Checked)
            ' A Nothing result means nothing was drawn, and no event is raised.
            If panels Is Nothing Then Return
            For Each graph As Panel In panels
                If graph IsNot Nothing Then RaiseEvent GraphGenerated(graph)
            Next
        End If
    End Sub

    Private Sub AddFolder()
        Dim parent As String = SelectedPath
        ' When the selection is a view, the folder is created in the path GetPathOnly returns for
        ' it rather than under the view.
        If ViewsCollection.GetInstance.ItemIsAView(parent) Then parent = TreeViewOperations.GetPathOnly(parent, SEP)
        ' The separator is among the forbidden characters, so a typed name cannot add a path level
        ' of its own.
        Dim dlg As New frmViewRenameTV("New Folder", New Char() {SEP, "+"c, "-"c, "*"c})
        If dlg.ShowDialog() <> DialogResult.OK Then Return
        ' Duplicate detection uses the full path, so the same folder name is still allowed under a
        ' different parent.
        If ViewsCollection.GetInstance.ContainsView(parent & SEP & dlg.NewName) Then
            MsgBox(GetStringResource("nameAlreadyExists"), MsgBoxStyle.Exclamation, GetStringResource("nameAlreadyExistsTitle"))
        Else
            ' The folder is added with no view item, only a path, and is saved immediately.
            ViewsCollection.GetInstance.Add(Nothing, parent & SEP & dlg.NewName, SEP)
            ViewsCollection.GetInstance.Save()
        End If
    End Sub

#Region "Tree events"
    Private Sub trvViews_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trvViews.AfterSelect
        RaiseEvent UpdateToolbarButtonsEnability()
    End Sub

    Private Sub trvViews_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trvViews.AfterCheck
        ' Action is Unknown when the check was set by code, so only a user's click cascades to the
        ' children, and the cascade's own checks do not trigger it again.
        If e.Action <> TreeViewAction.Unknown Then TreeViewOperations.CheckAllChildrenOfSelectedNode(trvViews, e.Node, e.Node.Checked)
    End Sub

    Private Sub trvViews_AfterExpand(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trvViews.AfterExpand
        ' Expansion state is stored by full path so that ExpandAsBefore can restore it after each
        ' rebuild.
        ViewsCollection.GetInstance.Expanded(e.Node.FullPath, True)
    End Sub

    Private Sub trvViews_AfterCollapse(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles trvViews.AfterCollapse
        ViewsCollection.GetInstance.Expanded(e.Node.FullPath, False)
    End Sub

    Private Sub trvViews_NodeMouseClick(ByVal sender As Object, ByVal e As TreeNodeMouseClickEventArgs) Handles trvViews.NodeMouseClick
        ' A right-click selects the node under the cursor, so context menu items act on that node
        ' rather than on the previous selection.
        If e.Button = MouseButtons.Right Then trvViews.SelectedNode = e.Node
    End Sub

    Private Sub trvViews_ItemDrag(ByVal sender As Object, ByVal e As ItemDragEventArgs) Handles trvViews.ItemDrag
        trvViews.DoDragDrop(e.Item, DragDropEffects.Move)
    End Sub

    Private Sub trvViews_DragOver(ByVal sender As Object, ByVal e As DragEventArgs) Handles trvViews.DragOver, trvViews.DragEnter
        ' Only dragged tree nodes are accepted as a move; any other data shows the no-drop cursor.
        e.Effect = If(e.Data.GetDataPresent(GetType(TreeNode)), DragDropEffects.Move, DragDropEffects.None)
    End Sub

    Private Sub trvViews_DragDrop(ByVal sender As Object, ByVal e As DragEventArgs) Handles trvViews.DragDrop
        Dim source As TreeNode = CType(e.Data.GetData(GetType(TreeNode)), TreeNode)
        ' Drop coordinates arrive in screen space and have to be converted to tree client
        ' coordinates before hit-testing.
        Dim target As TreeNode = trvViews.GetNodeAt(trvViews.PointToClient(New Point(e.X, e.Y)))
        ' Drops on empty space or on the node itself are ignored, and so are drags of a view
        ' editor entry.
        If source Is Nothing OrElse target Is Nothing OrElse source Is target OrElse ViewOperations.IsAViewEditor(source.FullPath) Then Return
        Perform(Sub()
                    ' The move runs inside Perform, so a failure is shown in a message box, and
                    ' the tree is rebuilt and saved paths are redrawn either way.
                    ViewsCollection.GetInstance.Relocate(source, target.FullPath, SEP)
                    ViewsCollection.GetInstance.Save()
                End Sub)
    End Sub
#End Region

#Region "Menu and button events"
    ''' <summary>
    ''' The button and the menu item share this handler, and every menu handler below goes through
    ''' the same interface handler as the toolbar, so all of them behave identically.
    ''' </summary>
    Private Sub btnDraw_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDraw.Click, mnuDraw.Click
        GraphHandler(sender, e)
    End Sub

    Private Sub mnuAdd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuAdd.Click
        NewHandler(sender, e)
    End Sub

    Private Sub mnuNewFolder_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuNewFolder.Click
        NewFolderHandler(sender, e)
    End Sub

    Private Sub mnuEdit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuEdit.Click
        EditHandler(sender, e)
    End Sub

    Private Sub mnuClone_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClone.Click
        CopyHandler(sender, e)
    End Sub

    Private Sub mnuRename_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRename.Click
        RenameHandler(sender, e)
    End Sub

    Private Sub mnuRemove_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRemove.Click
        [RemoveHandler](sender, e)
    End Sub

    Private Sub mnuInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuInfo.Click
        ViewOperations.DisplayQueryInfo(SelectedGuid)
    End Sub

    Private Sub mnuOpenViews_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuOpenViews.Click
        OpenHandler(sender, e)
    End Sub

    Private Sub mnuSaveViews_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuSaveViews.Click
        SaveHandler(sender, e)
    End Sub

    Private Sub mnuRRDBs_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuRRDBs.Click
        ' Changing the current DB goes through the shared DB control, and RRDBsToDraw reads from
        ' that same control.
        ucRRDBofOptionsManager.GetInstance.ChangeCurrentRRDB()
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As EventArgs) Handles mnuClose.Click
        RaiseEvent CloseRequest()
    End Sub
#End Region

#Region "IToolBarButtons"
    Public ReadOnly Property Open() As Boolean Implements Interfaces.IToolBarButtons.Open
        Get
            ' Open, Save, New, NewFolder and Graph are always enabled; only the
            ' selection-dependent actions consult ItemSelected.
            Return True
        End Get
    End Property
    Public ReadOnly Property Save() As Boolean Implements Interfaces.IToolBarButtons.Save
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property [New]() As Boolean Implements Interfaces.IToolBarButtons.[New]
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property NewFolder() As Boolean Implements Interfaces.IToolBarButtons.NewFolder
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property Edit() As Boolean Implements Interfaces.IToolBarButtons.Edit
        Get
            Return ItemSelected
        End Get
    End Property
    Public ReadOnly Property Remove() As Boolean Implements Interfaces.IToolBarButtons.Remove
        Get
            Return ItemSelected
        End Get
    End Property
    Public ReadOnly Property Rename() As Boolean Implements Interfaces.IToolBarButtons.Rename
        Get
            Return ItemSelected
        End Get
    End Property
    Public ReadOnly Property Copy() As Boolean Implements Interfaces.IToolBarButtons.Copy
        Get
            Return ItemSelected
        End Get
    End Property
    Public ReadOnly Property Graph() As Boolean Implements Interfaces.IToolBarButtons.Graph
        Get
            Return True
        End Get
    End Property
    Public ReadOnly Property Reset() As Boolean Implements Interfaces.IToolBarButtons.Reset
        Get
            ' Reset is never enabled, which is consistent with its empty tooltip and empty
            ' handler.
            Return False
        End Get
    End Property
    Public ReadOnly Property TTOpen() As String Implements Interfaces.IToolBarButtons.TTOpen
        Get
            Return "Open a views file"
        End Get
    End Property
    Public ReadOnly Property TTSave() As String Implements Interfaces.IToolBarButtons.TTSave
        Get
            Return "Save the views to a file (default views)"
        End Get
    End Property
    Public ReadOnly Property TTNew() As String Implements Interfaces.IToolBarButtons.TTNew
        Get
            Return "Add a view"
        End Get
    End Property
    Public ReadOnly Property TTNewFolder() As String Implements Interfaces.IToolBarButtons.TTNewFolder
        Get
            Return "Add a folder"
        End Get
    End Property
    Public ReadOnly Property TTEdit() As String Implements Interfaces.IToolBarButtons.TTEdit
        Get
            Return "Edit the view"
        End Get
    End Property
    Public ReadOnly Property TTRemove() As String Implements Interfaces.IToolBarButtons.TTRemove
        Get
            Return "Delete the view or folder"
        End Get
    End Property
    Public ReadOnly Property TTRename() As String Implements Interfaces.IToolBarButtons.TTRename
        Get
            Return "Rename the view or folder"
        End Get
    End Property
    Public ReadOnly Property TTCopy() As String Implements Interfaces.IToolBarButtons.TTCopy
        Get
            Return "Clone the view or folder"
        End Get
    End Property
    Public ReadOnly Property TTGraph() As String Implements Interfaces.IToolBarButtons.TTGraph
        Get
            Return "Draw the checked views"
        End Get
    End Property
    Public ReadOnly Property TTReset() As String Implements Interfaces.IToolBarButtons.TTReset
        Get
            Return ""
        End Get
    End Property

    Public Sub OpenHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.OpenHandler
        ViewOperations.OpenViews(Me, True)
        ' Saving right after opening stores the opened views through ViewsCollection.Save, the
        ' same store that LoadViews reads first.
        ViewsCollection.GetInstance.Save()
    End Sub

    ' Writing a views file replaces default views, so it asks for the password first.
    Public Sub SaveHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.SaveHandler
        Dim password As New frmPasswordToSaveDefaultValues("Enter the password for saving the default views.")
        ' Cancelling the password dialog skips saving entirely.
        If password.ShowDialog() = DialogResult.OK Then ViewOperations.SaveViews(Me)
    End Sub

    Public Sub NewHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.NewHandler
        ' The new view is placed relative to the selected path, or under the Views name when
        ' nothing is selected.
        Perform(Sub() ViewOperations.Add(SelectedPath, SEP))
    End Sub

    Public Sub NewFolderHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.NewFolderHandler
        Perform(AddressOf AddFolder)
    End Sub

    Public Sub EditHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.EditHandler
        ' The ItemSelected guard repeats the toolbar's enabled rule, so a menu click on a
        ' folder-less or editor selection does nothing.
        If ItemSelected Then Perform(Sub() ViewOperations.Edit(SelectedGuid, SEP))
    End Sub

    Public Sub [RemoveHandler](ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.RemoveHandler
        If ItemSelected Then Perform(Sub() ViewOperations.Remove(SelectedGuid, trvViews.SelectedNode.Text, SEP))
    End Sub

    Public Sub RenameHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.RenameHandler
        If ItemSelected Then Perform(Sub() ViewOperations.Rename(SelectedGuid, SEP, ""))
    End Sub

    Public Sub CopyHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.CopyHandler
        If ItemSelected Then Perform(Sub() ViewOperations.Clone(SelectedGuid, SelectedPath, SEP))
    End Sub

    Public Sub GraphHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.GraphHandler
        DrawViews()
    End Sub

    ''' <summary>
    ''' Left empty because Reset always reports disabled.
    ''' </summary>
    Public Sub ResetHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.ResetHandler
    End Sub
#End Region
End Class
