Imports System.Runtime.Serialization
Imports System.Collections
Imports System.IO
Imports Welvevik.VB.Comments

''' <summary>
''' Stores IView objects.  
''' </summary>
''' <remarks>The IView's are stored via GUID to avoid redundancy. Thus changes to a particular IView objects are
''' automatically reflected in the ViewsCollection storage. It has the capability to store IView within project structures,
''' that is, there is a possibility of storing specific views only for the current project (has to be fixed).</remarks>
<Serializable(), _
 VBXmlCommentAttribute("IView storage container.", "Serialization is actually done via the ViewsCollectionSerializationHelper class.")> _
Public Class ViewsCollection
    Implements ISerializable
    'these are hashtables, containing all of the views
    Private _views As New Hashtable
    ''' <summary>
    ''' Several GUIDs may share one path, and lookups by path take the first match.
    ''' </summary>
    Private _viewsFullTreePath As New Hashtable
    ''' <summary>
    ''' This holds the expanded state of tree paths; it is not part of the serialized data.
    ''' </summary>
    Private _pathExpanded As Hashtable
    'remarks 2: _viewsFullTreePath is a hashtable with GUID as the key and full path as the value
    'I had to do it this way, because one of the requirements for the key is that it be unique, You can use
    'repeated values only for the values of a hashtable, not its keys
    Private _projects As New Hashtable

    'used to check if view is applicable to all projects
    Private Const _GlobalProjID As Integer = -1
    ''' <summary>
    ''' The singleton instance of ViewsCollection.
    ''' </summary>
    ''' <remarks></remarks>
    Private Shared _instance As ViewsCollection

    <VBXC_Summary("Event raised when the ViewsCollection has modified.")> _
    Public Event ViewsCollectionModifiedEvent()

    ''' <summary>
    ''' Default constructor.
    ''' </summary>
    ''' <remarks>Normally the instance is obtained via the <see cref="GetInstance">GetInstance</see> method.</remarks>
    <VBXC_Summary("Default constructor.")> _
    Public Sub New()
        _pathExpanded = New Hashtable
    End Sub

    ''' <summary>
    ''' A function you can use to access the Singleton ViewsCollection.
    ''' </summary>
    ''' <returns>the Singleton instance of ViewsCollection.</returns>
    ''' <remarks></remarks>
    <VBXC_Summary("A function you can use to access the Singleton ViewsCollection.")> _
    Public Shared Function GetInstance() As ViewsCollection
        ' The instance is created on first use and shared by the whole program.
        ' Deserialization also loads into this same instance.
        If _instance Is Nothing Then
            _instance = New ViewsCollection
        End If
        Return _instance
    End Function

    ''' <summary>
    ''' Used by <see cref="ViewsCollectionSerializationHelper">ViewsCollectionSerializationHelper</see>
    ''' to populate Views HashTable.
    ''' </summary>
    ''' <remarks></remarks>
    <VBXC_Summary("Used by ViewsCollectionSerializationHelper to populate Views HashTable.")> _
    Friend WriteOnly Property Views() As Hashtable
        Set(ByVal Value As Hashtable)
            ' The three tables share the same GUID keys, so replace them together to keep them
            ' in step.
            _views = Value
        End Set
    End Property

    ''' <summary>
    ''' Used by <see cref="ViewsCollectionSerializationHelper">ViewsCollectionSerializationHelper</see>
    ''' to populate FullTreePaths HashTable.
    ''' </summary>
    ''' <remarks></remarks>
    <VBXC_Summary("Used by ViewsCollectionSerializationHelper to populate FullTreePaths HashTable.")> _
    Friend WriteOnly Property FullTreePaths() As Hashtable
        Set(ByVal Value As Hashtable)
            _viewsFullTreePath = Value
        End Set
    End Property

    ''' <summary>
    ''' Used by <see cref="ViewsCollectionSerializationHelper">ViewsCollectionSerializationHelper</see>
    ''' to populate projects HashTable.
    ''' </summary>
    ''' <remarks></remarks>
    <VBXC_Summary("Used by ViewsCollectionSerializationHelper to populate projects HashTable.")> _
    Friend WriteOnly Property Projects() As Hashtable
        Set(ByVal Value As Hashtable)
            _projects = Value
        End Set
    End Property

    ''' <summary>
    ''' Get the number of IViews stored.
    ''' </summary>
    ''' <remarks></remarks>
    <VBXC_Summary("Get the number of IViews stored.")> _
    Public ReadOnly Property Count() As Integer
        Get
            ' This counts every entry whose project id is _GlobalProjID, folder entries
            ' included (their view is Nothing), so it can be larger than the number of views
            ' listed by GetListForDisplay.
            Return GetGUIDsForCurrentProject.Length
        End Get
    End Property

    ''' <summary>
    ''' Get/set a particular IView based on GUID.
    ''' </summary>
    ''' <value>The GUID of the IView to get/set</value>
    ''' <remarks>When setting a particular IView by GUID, the new IView's GUID
    ''' must match the old IView's GUID, otherwise, an <see cref="System.InvalidOperationException">InvalidOperationException</see>
    ''' is thrown.</remarks>
    <VBXC_Summary("Get/set a particular IView based on GUID.")> _
    Default Public Property Item(ByVal GUID As System.Guid) As IView
        Get
            ' Nothing is returned for an unknown GUID, a blank path and a folder entry. The
            ' folder check looks the path up again, so it reads whichever entry GetViewsGUID
            ' finds first for that path.
            If Not GetViewsFullPath(GUID) Is Nothing AndAlso GetViewsFullPath(GUID).Trim <> "" Then
                If ItemIsAView(GetViewsFullPath(GUID)) Then
                    If Me.IsApplicableToThisProject(GUID) Then
                        Return _views.Item(GUID)
                    End If
                End If
            End If
            Return Nothing
        End Get
        Set(ByVal Value As IView)
            ' For an unknown GUID, a folder entry or a Nothing value, the cast or member
            ' access fails with NullReferenceException before the GUIDs are compared.
            If Not (CType(_views.Item(GUID), IView).GUID.Equals(Value.GUID)) Then
                Throw New System.InvalidOperationException([Global].StringUtilities.GetStringResource("GUIDsMustMatch"))
            End If
            ' Only the object is replaced. The path and project entries stay as they were, so
            ' a changed Title does not move the view in the tree.
            _views.Item(GUID) = Value
        End Set
    End Property

    ''' <summary>
    ''' Retrieve an array of GUID contained in the projects.
    ''' </summary>
    ''' <remarks></remarks>
    <VBXC_Summary("Retrieve an array of GUID contained in the projects.")> _
    Public ReadOnly Property GUIDS() As System.Guid()
        Get
            Dim tempArray(GetGUIDsForCurrentProject.Length - 1) As System.Guid
            Dim counter As Integer
            For Each GUID As Guid In GetGUIDsForCurrentProject()
                tempArray(counter) = GUID
                counter += 1
            Next
            Return tempArray
        End Get
    End Property

    ''' <remarks>
    ''' This following function acts as an accessor. It provides the FullTreePath of the given GUID
    ''' </remarks>
    ''' <seealso cref="GetViewsGUID">GetViewsGUID(fullPath As String)</seealso>
    <VBXmlCommentAttribute("This following function acts as an accessor. It provides the FullTreePath of the given GUID")> _
    Public Function GetViewsFullPath(ByVal GUID As System.Guid) As String
        ' IsApplicableToThisProject always returns True, so Nothing comes back only when the
        ' GUID has no path. The path is returned as stored, untrimmed.
        If IsApplicableToThisProject(GUID) Then
            If _viewsFullTreePath.Item(GUID) Is Nothing Then
                Return Nothing
            Else
                Return _viewsFullTreePath.Item(GUID).ToString()
            End If
        End If
    End Function

    ''' <summary>
    ''' Get the GUID of a particular IView based on its full path and title in the TreeView
    ''' </summary>
    ''' <param name="fullPath">Full path of the Iview (in the treeView); obtained by treeview.nodes(i).fullpath</param>
    ''' <returns>the View's GUID</returns>
    ''' <remarks></remarks>
    Public Function GetViewsGUID(ByVal fullPath As String) As System.Guid
        ' Matching is on trimmed, upper-cased text, so "Reports\Stocks " finds
        ' "REPORTS\STOCKS". When nothing matches, or fullPath is Nothing or blank, the
        ' function ends without a Return and gives the default Guid. If two entries share a
        ' path, whichever Hashtable enumeration reaches first wins.
        For Each Key In _views.Keys
            If Not fullPath Is Nothing AndAlso fullPath.Trim <> "" Then
                If Not _viewsFullTreePath.Item(Key) Is Nothing AndAlso _viewsFullTreePath.Item(Key).ToString.Trim.ToUpper = fullPath.Trim.ToUpper Then   'if the names are same then verify for which project is it designed. views designed for other projects should not be included in the current conglomeration.
                    If Me.IsApplicableToThisProject(CType(Key, System.Guid)) = True Then
                        Return CType(Key, System.Guid)
                    End If
                End If
            End If
        Next

    End Function

    ''' <value>An array of Guid that are applicable to the current Project</value>
    Public Function GetGUIDsForCurrentProject() As System.Guid()
        ' Only entries whose _projects value equals _GlobalProjID (-1) are returned; an entry
        ' with any other project id is left out of Count, GUIDS, Paths, Dump and the display
        ' list. The order follows Hashtable enumeration and is not the insertion order.
        Dim listOfAppropriateGUID As New ArrayList
        Dim GUID As System.Guid
        For Each GUID In _projects.Keys
            If Not _projects.Item(GUID) Is Nothing Then
                If CType(_projects.Item(GUID), Integer) = _GlobalProjID Then
                    listOfAppropriateGUID.Add(GUID)
                End If
            End If
        Next


        ' An empty list gives a zero-length array, because the upper bound is -1.
        Dim tempArray(listOfAppropriateGUID.Count - 1) As System.Guid
        Dim counter As Int32
        For counter = 0 To listOfAppropriateGUID.Count - 1
            tempArray.SetValue(listOfAppropriateGUID.Item(counter), counter)
        Next
        Return tempArray
    End Function

    ''' <summary>
    ''' Returns the full path for all the views (that are stored as GUID in myHashtables)
    ''' </summary>
    ''' <value>An array of the full path to all the IView's stored</value>
    ''' <remarks>
    ''' This can be used to create a treeView of ViewsCollection; To put views in a listbox use GetListForDisplay
    ''' </remarks>
    <VBXmlCommentAttribute("Returns the full path for all the views (that are stored as GUID in myHashtables)", "This can be used to create a treeView of ViewsCollection; To put views in a listbox use GetListForDisplay")> _
    Public ReadOnly Property Paths() As String()
        Get
            Dim appropriateGUIDS() As System.Guid = GetGUIDsForCurrentProject()
            Dim arrayOfPaths(appropriateGUIDS.Length - 1) As String
            Dim counter As Int32
            For counter = 0 To appropriateGUIDS.Length - 1
                arrayOfPaths.SetValue(_viewsFullTreePath.Item(appropriateGUIDS(counter)), counter)
            Next
            Dim Enumerator As IEnumerator = _viewsFullTreePath.Values.GetEnumerator
            Return arrayOfPaths
        End Get
    End Property

    ''' <summary>
    ''' Add sub folders in all the ViewsCollections. For this case there is no provision of creating empty sub-folders.
    ''' But there can exist empty sub-folders while they are created through Edit views project screen.
    ''' </summary>
    Private Sub AddSubFoldersToAllCollections(ByVal newView As IView, ByVal projectID As Integer, ByVal fullPath As String, ByVal pathSeparator As Char)
        ' For each path from GetAllNodesInvolved: a path that already has an entry only gets
        ' its project id updated, and any other path with no stored view gets a new folder
        ' entry. A path that is not stored at all also passes ItemIsADirectoryPath, because no
        ' view is found for it. Folder paths are stored trimmed, while Add stores the view's
        ' own path as given.
        Dim AllPaths As ArrayList = TreeViewOperations.GetAllNodesInvolved(fullPath, pathSeparator) ' get all the associated pre words path
        Dim Path As String
        Dim Guid As Guid
        For Each Path In AllPaths
            If ItemIsADirectoryPath(Path) Then ' if the path is only a directory (no view) then only add a new GUID on the basis of that path
                If ContainsView(Path) Then ' check if there exists a directory path for the view, then create it
                    ' update the project id
                    _projects(GetViewsGUID(Path)) = projectID
                Else
                    ' A fresh GUID keeps Hashtable.Add from throwing on a duplicate key.
                    Guid = System.Guid.NewGuid
                    _viewsFullTreePath.Add(Guid, Path.Trim)
                    _views.Add(Guid, Nothing)
                    _projects.Add(Guid, projectID)
                End If
            End If
            ' this can serve as a good basis for relocating a subFolder to another folder. 
        Next
    End Sub

    ''' <summary>
    ''' Add an IView into the collection.
    ''' </summary>
    ''' <param name="newView">the IView to add</param>
    ''' <remarks></remarks>
    <VBXC_Param("newView", "the IView to add"), VBXC_Summary("Add an IView into the collection.")> Public Sub Add(ByRef newView As IView, ByVal fullPath As String, ByVal pathSeparator As Char)
        'Date 02/21/2006
        'Brought changes to this function. Changes were brought because an empty folder created in treeview is just path not a GUID. 
        'the problem is that a ViewsCollection will allways have a unique guid so that the treeview can index views
        'uniquely. However, one of the properties of a view is it's Guid, that is used to make a view unique. So it
        'cannot be re-used. We need some meta-data that stores not just the path but the view object itself
        'so that Me.item(treeView.SelectedNode.FullPath) will work
        'for Me.item() to work however, one needs to get the GUID of the item first.
        'one way I can make something work is to have a list of Guids, instead of just directory paths.
        'the treeView is populated according to the list of guids (right now it is according to the order they were added)
        'when a view gets selected in a treeview, the trails gets traversed and then Me.item(... fullpath ...) can return guid

        Dim GUID As New System.Guid
        'first create the new guid
        GUID = System.Guid.NewGuid

        'then store the view in the _views hashtable
        If newView Is Nothing OrElse newView.GUID.Equals(System.Guid.Empty) Then
            ' A Nothing view or one with an empty GUID becomes a folder entry under a new
            ' GUID. No parent folder entries are made for it.
            _views.Add(GUID, Nothing)
            _viewsFullTreePath.Add(GUID, fullPath)
            _projects.Add(GUID, _GlobalProjID)
        Else
            ' Adding a GUID that is already stored throws ArgumentException from
            ' Hashtable.Add. _views is written first, so in that case none of the three tables
            ' is changed.
            _views.Add(newView.GUID, newView)
            _viewsFullTreePath.Add(newView.GUID, fullPath)
            _projects.Add(newView.GUID, _GlobalProjID)
            ' Folder entries are made only for real views and only after the view itself is
            ' stored. If the list includes the view's own path, that path already has a view
            ' by then and so gets no extra folder entry.
            AddSubFoldersToAllCollections(newView, _GlobalProjID, fullPath, pathSeparator)
        End If
        ' Raised once, after all tables are updated.
        RaiseEvent ViewsCollectionModifiedEvent()
    End Sub

    ''' <summary>
    ''' Edit a particular IView.
    ''' </summary>
    ''' <param name="guid">the GUID of the IView to edit.</param>
    ''' <remarks></remarks>
    <VBXC_Summary("Edit a particular IView."), VBXC_Param("guid", "the GUID of the IView to edit.")> Public Sub Edit(ByVal guid As System.Guid, ByVal pathSeparator As Char)
        ' Me.Item returns Nothing for folders and unknown GUIDs, so this call needs a GUID
        ' that holds a view.
        If Me.Item(guid).EditGUI() = Windows.Forms.DialogResult.OK Then
            ' The last path segment is rebuilt from the title, which may have changed in the
            ' editor. For example, if GetPathOnly gives "Reports\Stocks" and the title is
            ' "Totals", the path becomes "Reports\Stocks\Totals".
            _viewsFullTreePath.Item(guid) = TreeViewOperations.GetPathOnly(_viewsFullTreePath.Item(guid).ToString, pathSeparator) & pathSeparator & Me.Item(guid).Title
            ' Resetting to _GlobalProjID keeps the edited view in the lists built by
            ' GetGUIDsForCurrentProject.
            _projects.Item(guid) = _GlobalProjID
            RaiseEvent ViewsCollectionModifiedEvent()
        End If
    End Sub

    Private Sub RemoveFromAllCollections(ByVal guidOfItemToBeRemoved As System.Guid)

    End Sub

    ''' <summary>
    ''' Remove a particular view from the ViewsCollection.
    ''' </summary>
    ''' <param name="GUID">the GUID of the IView to remove</param>
    ''' <remarks></remarks>
    <VBXC_Summary("Remove a particular view from the ViewsCollection."), VBXC_Param("GUID", "the GUID of the IView to remove")> Public Sub Remove(ByVal GUID As System.Guid)
        If Not _viewsFullTreePath.Item(GUID) Is Nothing Then  ' If the item is contained in the full treepath
            ' The three editor root entries are protected. They are matched as whole paths
            ' against the enum names, trimmed and case-insensitive. Only the given GUID is
            ' removed; entries under a folder path keep their own entries.
            If _viewsFullTreePath.Item(GUID).ToString.Trim.ToUpper <> enumEditorNames.AdvancedViewEditor.ToString.Trim.ToUpper _
            AndAlso _viewsFullTreePath.Item(GUID).ToString.Trim.ToUpper <> enumEditorNames.IntermediateViewEditor.ToString.Trim.ToUpper _
            AndAlso _viewsFullTreePath.Item(GUID).ToString.Trim.ToUpper <> enumEditorNames.Views.ToString.Trim.ToUpper Then
                _views.Remove(GUID)
                _viewsFullTreePath.Remove(GUID)
                _projects.Remove(GUID)
                RaiseEvent ViewsCollectionModifiedEvent()
            Else
                MsgBox([Global].StringUtilities.GetStringResource("cannotRemoveViewEditor"), MsgBoxStyle.Exclamation, [Global].StringUtilities.GetStringResource("cannotRemoveViewEditorTitle"))
            End If
        Else
            MsgBox([Global].StringUtilities.GetStringResource("couldNotRemove"), MsgBoxStyle.Exclamation, [Global].StringUtilities.GetStringResource("couldNotRemoveTitle"))
        End If
    End Sub

    ''' <summary>
    ''' Rename an IView
    ''' </summary>
    ''' <param name="newName">the new name of the IView</param>
    ''' <param name="GUID">the GUID of the IView to rename</param>
    ''' <remarks></remarks>
    <VBXC_Param("newName", "the new name of the IView"), _
     VBXC_Param("GUID", "the GUID of the IView to rename"), _
     VBXC_Summary("Rename an IView")> _
       Public Sub Rename(ByVal GUID As System.Guid, ByVal fullPathAndName As String)
        If Not Me.Item(GUID) Is Nothing Then
            If Not _views.Item(GUID) Is Nothing Then
                ' The title is cut at the last backslash whatever separator the tree uses.
                ' Folder entries have no view, so only their path changes.
                Me.Item(GUID).Title = TreeViewOperations.GetLastNodeNameOnly(fullPathAndName, "\"c)
            End If
        End If
        ' Setting through the Hashtable indexer adds the key if it is missing, so an unknown
        ' GUID gets a path entry without a view or project entry. Child entries keep their old
        ' paths.
        _viewsFullTreePath.Item(GUID) = fullPathAndName
        RaiseEvent ViewsCollectionModifiedEvent()
    End Sub

    Private Function DestPath(ByVal destNodeFullPath As String) As String
        If GetInstance.ItemIsADirectoryPath(destNodeFullPath) Then
            Return destNodeFullPath
        Else
            ' When the destination is a view, its parent folder is used. For example,
            ' "Reports\Stocks\Totals" gives "Reports\Stocks". GetDirectoryName splits on
            ' file-system separators.
            Return IO.Path.GetDirectoryName(destNodeFullPath)
        End If
    End Function

    Public Sub Relocate(ByVal srcNode As TreeNode, ByVal destNodeFullPath As String, ByVal pathSeparator As Char)
        Dim newPath = DestPath(destNodeFullPath)
        ' The move is refused when the destination equals the source or lies under the source
        ' folder. For example, with source "Reports\Stocks", "Reports\Stocks\2020" is
        ' refused.
        If Not (newPath = srcNode.FullPath) AndAlso Not newPath.StartsWith(srcNode.FullPath & pathSeparator) Then
            Dim arrofLeafs() As String
            arrofLeafs = TreeViewOperations.GetAllChildNodePaths(srcNode)
            Dim path As String
            Dim shortPath As String
            For Each path In arrofLeafs
                ' The kept part starts where the node's own segment begins in the path. For
                ' example, "Reports\Stocks\Totals" with node "Stocks" keeps "Stocks\Totals",
                ' which becomes "Archive\Stocks\Totals" when moved to "Archive". Expansion
                ' state keyed by the old paths is not moved.
                shortPath = path.Remove(0, srcNode.FullPath.Length - srcNode.Text.Length)
                _viewsFullTreePath.Item(GetViewsGUID(path)) = newPath & pathSeparator & shortPath
            Next
            RaiseEvent ViewsCollectionModifiedEvent()

        End If
    End Sub

    Public Sub CreateNewViewsCollection()
        ' Only the shared reference is dropped. This instance keeps its data and handlers, and
        ' the next GetInstance call builds a new, empty collection.
        _instance = Nothing
    End Sub

    ''' <summary>
    ''' Keys are exact path strings, so unlike view lookups, case and surrounding spaces matter
    ''' here. A Nothing or blank path is ignored.
    ''' </summary>
    Public Sub Expanded(ByVal fullPath As String, ByVal status As Boolean)
        'just in case
        If Not _pathExpanded Is Nothing AndAlso _
        _pathExpanded.Keys.Count > 0 AndAlso _
        Not fullPath Is Nothing AndAlso _
        fullPath.Trim <> "" AndAlso _
        _pathExpanded.Contains(fullPath) Then
            _pathExpanded.Item(fullPath) = status
        ElseIf Not fullPath Is Nothing AndAlso fullPath.Trim <> "" Then
            _pathExpanded.Add(fullPath, status)
        End If
    End Sub
    Public Function IsExpanded(ByVal fullpath As String) As Boolean
        If Not fullpath Is Nothing AndAlso fullpath.Trim <> "" Then
            If Not _pathExpanded Is Nothing Then
                ' An unknown path counts as collapsed.
                If Not _pathExpanded.Item(fullpath) Is Nothing AndAlso CType(_pathExpanded.Item(fullpath), Boolean) Then
                    Return True
                End If
            End If
        End If
        Return False
    End Function
    ''' <summary>
    ''' Save ViewsCollection into the registry.
    ''' </summary>
    ''' <remarks></remarks>
    <VBXC_Summary("Save ViewsCollection into the registry.")> _
    Friend Sub Save()
        Dim stream As New MemoryStream
        Dim formatter As New Formatters.Binary.BinaryFormatter
        formatter.Serialize(stream, Me)
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey([Global].Options.getInstance("", True).GetViewsRegistryPath)
        key.SetValue("Views", stream.ToArray())
        key.Close()
    End Sub

    ''' <summary>
    ''' Remove all the views in the ViewsCollection.
    ''' </summary>
    ''' <remarks></remarks>
    <VBXC_Summary("Remove all the views in the ViewsCollection.")> Public Sub Clear()
        ' _pathExpanded is not cleared, so expansion state from before survives a Clear.
        _views.Clear()
        _viewsFullTreePath.Clear()
        _projects.Clear()
        RaiseEvent ViewsCollectionModifiedEvent()
    End Sub

    ''' <summary>
    ''' Dump a listing of the IViews (for this project) in the ViewsCollection.
    ''' </summary>
    ''' <remarks></remarks>
    <VBXC_Summary("Dump a listing of the IViews (for this project) in the ViewsCollection.")> Public Sub Dump()
        Dim arrayGUID As System.Guid() = GetGUIDsForCurrentProject()
        Dim GUID As System.Guid
        For Each GUID In arrayGUID
            ' Folder entries hold Nothing and are skipped.
            Dim view As IView = _views.Item(GUID)
            If Not view Is Nothing Then
                System.Console.WriteLine("{0} ({1})", view.Title, view.GUID)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Check ViewsCollection if a particular IView exists.
    ''' </summary>
    ''' <param name="searchGUID">the GUID of the IView being searched for</param>
    ''' <remarks>This method does not tell you if the collection contains 0 views, it checks across the nodes in the
    ''' HashTable for a particular view.</remarks>
    <VBXC_Summary("Check ViewsCollection if a particular IView exists."), VBXC_Param("searchGUID", "the GUID of the IView being searched for")> Public Function ContainsView(ByVal searchGUID As System.Guid) As Boolean
        If Not _views.ContainsKey(searchGUID) OrElse _projects.Item(searchGUID) Is Nothing Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Check ViewsCollection if a particular IView exists.
    ''' </summary>
    ''' <param name="fullPath">Full path of the Iview (in the treeView); obtained by treeview.nodes(i).fullpath</param>
    ''' <remarks>This method does not tell you if the collection contains 0 views, it checks across the nodes in the
    ''' HashTable for a particular view.</remarks>
    <VBXC_Summary("Check ViewsCollection if a particular IView exists."), VBXC_Param("fullPath", "Full path of the Iview (in the treeView); obtained by treeview.nodes(i).fullpath")> Public Function ContainsView(ByVal fullPath As String) As Boolean
        Dim arrayGUID As System.Guid() = GetGUIDsForCurrentProject()
        Dim GUID As System.Guid
        For Each GUID In arrayGUID
            If Not _viewsFullTreePath.Item(GUID) Is Nothing Then
                ' fullPath must not be Nothing when any listed entry has a path. Only entries
                ' tagged _GlobalProjID are searched.
                If CType(_viewsFullTreePath.Item(GUID), String).Trim.ToUpper = fullPath.Trim.ToUpper Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    Public Function ItemIsAView(ByVal fullPathAndName As String) As Boolean
        Return Not ItemIsADirectoryPath(fullPathAndName)
    End Function

    ''' <summary>
    ''' This is True for folder entries and also for paths that are not stored at all.
    ''' </summary>
    Public Function ItemIsADirectoryPath(ByVal fullPathAndName As String) As Boolean
        Return _views.Item(GetViewsGUID(fullPathAndName)) Is Nothing
    End Function
    ''' <summary>
    ''' This always returns True, so project filtering rests only on the _projects check in
    ''' GetGUIDsForCurrentProject.
    ''' </summary>
    Public Function IsApplicableToThisProject(ByVal vuGUID As System.Guid) As Boolean
        Return True
    End Function 'IsApplicableToThisProject

    ''' <summary>
    ''' Retrieve an ArrayList of ViewItem for all the IViews in ViewsCollection.
    ''' </summary>
    ''' <value>An ArrayList of ViewItem</value>
    ''' <remarks>
    ''' This list can be used to populate a listBox of Views. To create a TreeView use the 'Paths' Property
    ''' </remarks>
    <VBXmlCommentAttribute("Retrieve an ArrayList of ViewItem for all the IViews in ViewsCollection.", "This list can be used to populate a listBox of Views. To create a TreeView use the 'Paths' Property")> _
    Public Function GetListForDisplay() As ArrayList
        Dim list As New ArrayList()
        Dim viewItemComparer As ViewItem
        If Not _views Is Nothing AndAlso _views.Keys.Count > 0 Then
            Dim appropriateGUIDs() As System.Guid
            appropriateGUIDs = GetGUIDsForCurrentProject()
            Dim GUIDitem As System.Guid
            For Each GUIDitem In appropriateGUIDs
                Dim view As IView = _views.Item(GUIDitem)
                If Not view Is Nothing Then
                    ' Folder entries hold Nothing and are skipped.
                    list.Add(New ViewItem(view.Title, view.GUID, view.EditorByWhichViewIsCreated))
                End If
            Next
            ' viewItemComparer is never assigned, so Sort gets Nothing and ArrayList falls
            ' back to each ViewItem's own IComparable.
            list.Sort(viewItemComparer)
        End If
        Return list
    End Function


    ''' <summary>
    ''' Used by the Serialization framework to get the data which is to be serialized.
    ''' </summary>
    ''' <remarks></remarks>
    <VBXC_Summary("Used by the Serialization framework to get the data which is to be serialized.")> Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        ' Only these three tables are written. The names "_views", "_viewsFullTreePath" and
        ' "_projects" must match the ones the helper reads back. SetType makes the formatter
        ' build a ViewsCollectionSerializationHelper instead of a ViewsCollection, and that
        ' helper refills the singleton. _pathExpanded is not written, so expand/collapse state
        ' lasts only while the program runs.
        info.AddValue("_views", _views)
        info.AddValue("_viewsFullTreePath", _viewsFullTreePath)
        info.AddValue("_projects", _projects)
        info.SetType(GetType(ViewsCollectionSerializationHelper))
    End Sub

End Class

''' <summary>
''' Helps to serialize ViewsCollection
''' </summary>
''' <remarks>Should never be called explicitly except by ViewsCollection's serialization routines.</remarks>
<Serializable(), _
    VBXC_Summary("Helps to serialize ViewsCollection"), _
    VBXC_Remarks("Should never be called explicitly except by ViewsCollection's serialization routines.")> _
 Friend Class ViewsCollectionSerializationHelper
    Implements IObjectReference, ISerializable

    ''' <summary>
    '''  Constructor called when Deserialized.  
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        ' Deserializing does not make a new collection. It replaces the tables of the current
        ' singleton, keeping its event handlers, and raises no ViewsCollectionModifiedEvent.
        ' The tables are reset to empty first, so a SerializationException part way through
        ' leaves the tables read so far plus empty ones for the rest.
        ViewsCollection.GetInstance.Views = New Hashtable
        ViewsCollection.GetInstance.FullTreePaths = New Hashtable
        ViewsCollection.GetInstance.Projects = New Hashtable
        Try
            ViewsCollection.GetInstance.Views = CType(info.GetValue("_views", GetType(Hashtable)), Hashtable)
            ViewsCollection.GetInstance.FullTreePaths = CType(info.GetValue("_viewsFullTreePath", GetType(Hashtable)), Hashtable)
            ViewsCollection.GetInstance.Projects = CType(info.GetValue("_projects", GetType(Hashtable)), Hashtable)
        Catch e As SerializationException
            'OK, so this isn't quite the same as an error
            'this will be considered as 'non-normal execution' but
            'the user will not see this in the running code,

        End Try
    End Sub

    ''' <summary>
    ''' Returns the proper ViewsCollection.
    ''' </summary>
    ''' <param name="context">StreamingContext describing this serialization.</param>
    ''' <returns>The proper ViewsCollection</returns>
    ''' <remarks></remarks>
    Public Overridable Function GetRealObject(ByVal context As System.Runtime.Serialization.StreamingContext) As Object Implements System.Runtime.Serialization.IObjectReference.GetRealObject
        ' Every deserialized reference resolves to the same object that GetInstance returns.
        Return ViewsCollection.GetInstance
    End Function

    ''' <summary>
    ''' Not Implemented.
    ''' </summary>
    ''' <param name="info"></param>
    ''' <param name="context"></param>
    ''' <remarks></remarks>
    Public Overloads Sub GetObjectData(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext) Implements System.Runtime.Serialization.ISerializable.GetObjectData
    End Sub
End Class

''' <summary>
''' The interface all view editors have to adhere to.
''' </summary>
''' <remarks>Eventually, I hope that Views will implement this and that other Views that want to be stored in ViewsCollection
''' will implement it.</remarks>
<VBXmlCommentAttribute("The interface all view editors have to adhere to.", "")> _
Public Interface IView
    ''' <summary>
    ''' Name for this view
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Name for this view")> Property Title() As String

    ''' <summary>
    ''' GUID (a Globally Unique IDentifier for this view)
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("GUID (a Globally Unique IDentifier for this view)")> Property GUID() As System.Guid

    ''' <summary>
    ''' Short description for this view.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Short description for this view.")> Property Description() As String

    ''' <summary>
    ''' Obsolete.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Obsolete."), Obsolete("")> Property Parent() As System.Windows.Forms.Form

    ''' <summary>
    ''' The SQLObject used to retrieve data.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("The SQLObject used to retrieve data.")> Property SQLItem() As SqlObject

    ''' <summary>
    ''' True, if a division by area is required; false otherwise (Note: the actual Text 'TRUE' or 'FALSE' should be used
    ''' for consistency) 
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("True, if a division by area is required; false otherwise (Note: the actual Text 'TRUE' or 'FALSE' should be used")> Property DivideByArea() As Boolean

    ''' <summary>
    ''' A list of appliedFilter objects (if any)
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("A list of appliedFilter objects (if any)")> Property AppliedFiltersList() As ArrayList

    ''' <summary>
    ''' True, if the view is only made for the current open project; Flase otherwise (made for all projects)
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("True, if the view is only made for the current open project; Flase otherwise (made for all projects)")> ReadOnly Property madeForThisProjOnly() As Boolean

    ReadOnly Property ViewCategory() As ViewType

    ''' <summary>
    ''' Total area for the model or to do division by area.
    ''' </summary>
    ''' <param name="DBPath">Path to the database</param>
    ''' <returns>Total area of the model</returns>
    ''' <remarks></remarks>
    Function TotalArea(ByVal DBPath As String) As Double

    ''' <summary>
    ''' The editor by which the view was created (either Beginner, Intermediate or Advanced view editor
    ''' </summary>
    ''' <value></value>
    ''' <remarks>Obsolete.</remarks>
    <VBXC_Summary("The editor by which the view was created (either Beginner, Intermediate or Advanced view editor")> ReadOnly Property EditorByWhichViewIsCreated() As enumEditorNames

    ''' <summary>
    ''' Determines if this view can be graphed.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Determines if this view can be graphed.")> Property IsGraphable() As Boolean

    ''' <summary>
    ''' Label for the graph's x-axis.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Label for the graph's x-axis.")> Property GraphXAxisTitle() As String

    ''' <summary>
    ''' Label for the graph's y-axis.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Label for the graph's y-axis.")> Property GraphYAxisTitle() As String

    ''' <summary>
    ''' Determine if the toolbar for the graph should be shown or not.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Determine if the toolbar for the graph should be shown or not.")> Property GraphToolbar() As Boolean

    ''' <summary>
    ''' Determine graph type
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXmlCommentAttribute("Determine graph type")> Property GraphType() As SoftwareFX.ChartFX.Gallery

    ''' <summary>
    ''' Give the name of the column for the values to be plotted against.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Give the name of the column for the values to be plotted against.")> Property GraphXAxisValue() As String

    ''' <summary>
    ''' Type of xAxisValue... is it a number or a string
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Type of xAxisValue... is it a number or a string")> Property XAxisDataType() As SoftwareFX.ChartFX.DataType

    ''' <summary>
    ''' Determine if the legend for the graph should be shown or not.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Determine if the legend for the graph should be shown or not.")> Property GraphLegend() As Boolean

    ''' <summary>
    ''' Determine how the tables will look to the user.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    <VBXC_Summary("Determine how the tables will look to the user.")> Property GridColumns() As GridColumnCollection

    ''' <summary>
    ''' EditGUI calls the GUI editing feature of that particular IView.
    ''' </summary>
    ''' <returns>DialogResult.OK if changes were made</returns>
    ''' <remarks>Note that it does not save the IView into the ViewsCollection. It's up to the caller to handle that.</remarks>
    <VBXmlCommentAttribute("EditGUI calls the GUI editing feature of that particular IView.", "Note that it does not save the IView into the ViewsCollection. It's up to the caller to handle that."), _
     VBXC_Returns("DialogResult.OK if changes were made")> Function EditGUI() As Windows.Forms.DialogResult

    ''' <summary>
    ''' Make an exact clone of an IView except for the GUID.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <VBXC_Summary("Make an exact clone of an IView except for the GUID.")> Function Clone() As Object

End Interface
Public Enum ViewEnum
    Basic
    Intermediate
    Advance
End Enum
