' Static helpers move between a WinForms TreeView and lists of node path strings: recursive walks
' collect leaf paths and selected, checked or all nodes, while string routines split, compare and
' rewrite paths on a separator character. DrawTree is the main builder. It sorts the given paths
' in descending order and drops paths that CombineSimilarPaths and Disolvable find contained in
' longer ones. For each remaining path it either grafts the unmatched tail, found through FindNode
' and CreateRestOfTheBranch, onto an existing branch, or adds a new root chain from
' DrawTreeSkelleton. GetChildrenOfSelectedNode, RemoveChildrenOfSelectedNode and
' RenameChildrenOfSelectedNode work on strings alone and share the segment prefix test of
' IsAChildNodeOf. Every member is Shared and nothing is kept between calls, but several methods
' sort the array they are given in place.
Imports ArchiveIndexDataset, Welvevik.VB.Comments, StringUtilities

Public Class TreeViewOperations

    ''' <summary>
    ''' Each root's subtree is handed to GetFullPathsForLeafNodes together with the same returnList,
    ''' which is passed ByRef and handed back, so the leaf paths of all roots pile up in one list in
    ''' depth-first order. The list returned is returnList, and it holds FullPath strings of leaves
    ''' only. A root without children contributes its own path, since it is its own leaf.
    ''' </summary>
    <VBXmlCommentAttribute("Full path of each main node (root or head of each branch) is added to an arraylist of strings")> _
    <VBXC_Param("tv", "TreeView whose paths of each of its branches are to be added to an arraylist of strings")> _
    Public Shared Function GetAllBranches(ByVal tv As TreeView) As ArrayList
        Dim returnList As New ArrayList
        Dim allBranchesAsList As New ArrayList
        Dim aNode As New TreeNode
        Dim TnPath As String
        For Each aNode In tv.Nodes
            returnList = GetFullPathsForLeafNodes(aNode, returnList)
            For Each TnPath In returnList
                allBranchesAsList.Add(TnPath)
            Next
        Next
        Return returnList
    End Function
    ''' <summary>
    ''' Recursion bottoms out at nodes without children, and an interior node adds nothing for
    ''' itself. The ByRef list is the same object on every level, so results never need merging; the
    ''' return value matters only to the top-level caller.
    ''' </summary>
    <VBXmlCommentAttribute("Returns the fullpath of each leaf found in a list of Nodes")> _
    <VBXC_Param("listOfNodes", "An arraylist of nodes whose children's path will be added to an arraylist")> _
    Private Shared Function GetFullPathsForLeafNodes(ByVal aNode As TreeNode, ByRef pathList As ArrayList) As ArrayList
        ' MoveNext on a fresh enumerator is True only when the node has at least one child, so
        ' this is the has-children test.
        If aNode.Nodes.GetEnumerator.MoveNext Then
            Dim aStr As ViewNode
            For Each aStr In aNode.Nodes
                GetFullPathsForLeafNodes(aStr, pathList)
            Next aStr
        Else

            ' FullPath joins the texts from the root down with the owning TreeView's
            ' PathSeparator.
            pathList.adD(aNode.FullPath)
        End If
        Return pathList
    End Function
    ''' <summary>
    ''' Post-order walk: every child subtree is searched before root is tested, so a match in the
    ''' first child comes before one in a later child, and root comes last. IsSelected reflects the
    ''' owning TreeView's SelectedNode.
    ''' </summary>
    <VBXmlCommentAttribute("Goes through all the nodes of the given Root and returns all the selected nodes")> _
    <VBXC_Param("root", "The node whose selected nodes are to be returned")> _
    <VBXC_Param("nextChildIndex", "This index is used for recursion to point to child nodes of root")> _
   Private Shared Function GetAllSelectedNodes(ByVal root As TreeNode) As ArrayList
        Dim returnVal As New ArrayList
        Dim nextChildIndex As Integer
        ' nextChildIndex starts at the Integer default of 0, and GetNodeCount(False) counts direct
        ' children only, so each level recurses one step down.
        While nextChildIndex < root.GetNodeCount(False)
            returnVal.AddRange(GetAllSelectedNodes(root.Nodes.Item(nextChildIndex)))
            nextChildIndex += 1
        End While

        If root.IsSelected Then
            returnVal.Add(root)
        End If
        Return returnVal
    End Function

    ''' <summary>
    ''' Returns everything before the last separator, e.g. "A/B/C" with '/' gives "A/B". The IndexOf
    ''' &gt; 0 test requires a separator that is not the first character, so "C", "/C", "" and
    ''' Nothing all give Nothing. Comparing the Char with Nothing tests for Chr(0), so that
    ''' character is refused as a separator.
    ''' </summary>
    Public Shared Function GetPathOnly(ByVal fullPathAndName As String, ByVal pathSeparator As Char) As String
        If fullPathAndName IsNot Nothing AndAlso _
                Not pathSeparator.Equals(Nothing) AndAlso _
                (Not fullPathAndName = "") AndAlso fullPathAndName.IndexOf(pathSeparator) > 0 Then
            Return fullPathAndName.Substring(0, fullPathAndName.LastIndexOf(pathSeparator))
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Uses the same guard as GetPathOnly: "A/B/C" gives "C". A trailing separator, as in "A/B/",
    ''' gives an empty string rather than Nothing, because the guard only checks the position of the
    ''' first separator.
    ''' </summary>
    Public Shared Function GetLastNodeNameOnly(ByVal fullPathAndName As String, ByVal pathSeparator As Char) As String
        If fullPathAndName IsNot Nothing AndAlso _
                Not pathSeparator.Equals(Nothing) AndAlso _
                (Not fullPathAndName = "") AndAlso fullPathAndName.IndexOf(pathSeparator) > 0 Then
            Return fullPathAndName.Substring(fullPathAndName.LastIndexOf(pathSeparator) + 1)
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Only nullness and emptiness of both strings are checked. Whitespace-only values pass, and
    ''' whether the separator occurs in Path is not tested.
    ''' </summary>
    <VBXC_Param("PathSeparator", "The string used to separate the paths in fullPath of a Node in a TreeView")> _
    <VBXmlCommentAttribute("True if path and pathSeparator are not 'Nothing' or emptyString ")> _
   <VBXC_Param("Path", "Full path of a node in a TreeView; It is of the form 'A/B/C' where '/' is the path Separator")> _
   Private Shared Function PathAndPathSeparatorAreValid(ByVal Path As String, ByVal pathSeparator As String) As Boolean
        If (Path Is Nothing) OrElse (pathSeparator Is Nothing) OrElse _
           (Path = "") OrElse (pathSeparator = "") Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Returns False at the first invalid entry, and True for an empty array because the loop then
    ''' never runs.
    ''' </summary>
    <VBXC_Param("PathSeparator", "The string used to separate the paths in fullPath of a Node in a TreeView")> _
    <VBXmlCommentAttribute("True if path and pathSeparator are not 'Nothing' or emptyString and pathSeparator can be found in Path")> _
   <VBXC_Param("Paths", "A list of FullPaths")> _
   Private Shared Function PathAndPathSeparatorAreValid(ByVal Paths() As String, ByVal pathSeparator As String) As Boolean
        For Each Path As String In Paths
            If Not PathAndPathSeparatorAreValid(Path, pathSeparator) Then
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Split on ToCharArray treats each character of a multi-character separator as its own
    ''' delimiter, and element 0 is the part before the first one, so "A/B/C" gives "A". A path with
    ''' no separator, or with its separator at index 0 as in "/A/B", is returned unchanged. Nothing
    ''' for either argument gives an empty string. The segment is not trimmed here;
    ''' createListOfRootNodes trims it.
    ''' </summary>
    <VBXmlCommentAttribute("Given a String representing the full path of a TreeNode, the first element of the string is returned i.e, given a string of the form A/B/C, A will be returned")> _
   <VBXC_Param("Path", "A string representing full path of a TreeNode")> _
   <VBXC_Param("pathSeparator", "The string used to separate the paths; i.e, for path = A/B/C, '/' is the separator")> _
   Private Shared Function RootOf(ByVal Path As String, ByVal pathSeparator As String) As String
        If (Path IsNot Nothing) AndAlso (pathSeparator IsNot Nothing) Then
            If (Not pathSeparator = "") AndAlso Path.IndexOf(pathSeparator) > 0 Then
                Return Path.Split(pathSeparator.ToCharArray).GetValue(0).ToString
            Else
                Return Path
            End If
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' Uses the same guard as RootOf but returns the last segment, trimmed: "A/B/ C " gives "C".
    ''' Only the split case is trimmed. A path without an inner separator comes back untouched, and
    ''' Nothing input gives an empty string.
    ''' </summary>
    <VBXmlCommentAttribute("Given a String representing the full path of a TreeNode, the first element of the string is returned i.e, given a string of the form A/B/C, C will be returned")> _
    <VBXC_Param("pathSeparator", "The string used to separate the paths; i.e, for path = A/B/C, '/' is the separator")> _
    <VBXC_Param("Path", "A string representing full path of a TreeNode")> _
    Private Shared Function LeafOf(ByVal Path As String, ByVal pathSeparator As String) As String
        If (Path IsNot Nothing) AndAlso (pathSeparator IsNot Nothing) Then
            If (Not pathSeparator = "") AndAlso Path.IndexOf(pathSeparator) > 0 Then
                Dim s As String() = Path.Split(pathSeparator.ToCharArray)
                Return s(s.Length - 1).ToString.Trim()
            Else
                Return Path
            End If
        End If
        Return ""
    End Function

    ''' <summary>
    ''' The result has the same length and order as the input, so output entry i belongs to input
    ''' entry i. Paths that fail PathAndPathSeparatorAreValid, lack the separator, or have it only
    ''' at index 0 are copied as they are.
    ''' </summary>
    <VBXmlCommentAttribute("Removes the last element listed on each path. This function removes 'Leaf' from the string = 'A/B/.../Leaf'.")> _
    <VBXC_Param("arrayOfPaths", "A list of TreePaths generated by the fullpath property of a treeView item")> _
    <VBXC_Param("pathSeparator", "The string separting each path listed in FullPath property of a treeview. This string can be obtained by TreeView.FullPath")> _
    Private Shared Function RemoveLeafObjects(ByVal arrayOfPaths() As String, ByVal pathSeparator As String) As String()
        Dim end_ As Integer
        Dim i As Integer
        Dim result(arrayOfPaths.Length - 1) As String
        For Each path As String In arrayOfPaths
            If PathAndPathSeparatorAreValid(path, pathSeparator) Then
                end_ = path.LastIndexOf(pathSeparator)
                If end_ > 0 Then
                    ' The count removed is the length of the tail from the last separator with
                    ' trailing blanks trimmed, so trailing blanks survive: "A/B/C  " becomes "A/B
                    ' ", and "A/B/C" becomes "A/B".
                    path = path.Remove(end_, path.Substring(end_).Trim.Length)
                End If
            End If
            result.SetValue(path, i)
            i += 1
        Next path
        Return result
    End Function
    ''' <summary>
    ''' Roots are trimmed and kept in first-seen order. Contains compares case-sensitively, so {"
    ''' A/B", "A/C", "a/D"} yields {"A", "a"}. A Nothing path adds an empty-string root through
    ''' RootOf.
    ''' </summary>
    <VBXC_Param("arrayOfFullPath", "A list representing all paths for whose Roots should be generated")> _
    <VBXmlCommentAttribute("Create a list of Root Nodes from FullPaths (i.e. A/B/C => A is the root; So for a list of paths such as{A/B/C, A/C/C, A/C/D, N/B/A, N/H/L} there will be two root nodes, A and N")> _
    <VBXC_Param("pathSeparator", "The string used to separate the paths; i.e, for path = A/B/C, '/' is the separator")> _
    Private Shared Function createListOfRootNodes(ByVal arrayOfFullPaths() As String, ByVal pathSeparator As String) As ArrayList
        Dim aPath, Root As String
        Dim rootList As New ArrayList
        For Each aPath In arrayOfFullPaths
            Root = RootOf(aPath, pathSeparator).Trim
            If Not rootList.Contains(Root) Then
                rootList.Add(Root)
            End If
        Next aPath
        Return rootList
    End Function

    ''' <summary>
    ''' Returns True as soon as one non-Nothing entry that is at least as long in characters as
    ''' aPath agrees with it segment by segment from indexToStartComparingFrom on, ignoring case and
    ''' surrounding blanks. Segments of aPath beyond the other path's segment count are not
    ''' compared, and an equal path counts as dissolvable. A start index past aPath's last segment
    ''' makes any long enough entry match. With start 0, "A/B" against "A/B/C" matches A=A and B=B,
    ''' while "A/D" stops at D&lt;&gt;B.
    ''' </summary>
    <VBXmlCommentAttribute("True if arrayofPaths = {A/B/C, A/B/E/F, A/N/E} and Path = 'A/B' since 'A/B' and 'A/B/C' are describing the same branch with 'C' being a child of 'A/B/C' ; We can Disolve 'A/B' in 'A/B/C' sinch 'A/B' can be regenerated from 'A/B/C'; However, 'B/C' is not Dissolvable since 'B/C' doesn't describe the same branch as 'A/B/C' (different parents)")> _
    <VBXC_Param("Path", "A path of the format 'A/B/C/...'; We look for this path in listOfPaths to see if it's dissovlable")> _
  <VBXC_Param("arrayOfPaths", "An String Array of Paths of the following format 'A/B/C/D/...'; This is the list in which we're looking for a dissolvable path")> _
  Private Overloads Shared Function Disolvable(ByVal arrayOfPaths() As String, ByVal aPath As String, ByVal indexToStartComparingFrom As Integer, ByVal pathSeparator As Char) As Boolean
        Dim IsDissolvable As Boolean
        Dim otherPaths() As String
        Dim arrayOfNodes() As String
        Dim index As Integer

        For Each otherPath As String In arrayOfPaths
            ' Nothing entries are skipped, which lets CombineSimilarPaths pass its partly filled
            ' buffer, whose unused slots are still Nothing.
            If (otherPath IsNot Nothing) AndAlso (aPath IsNot Nothing) AndAlso (aPath.Length <= otherPath.Length) Then
                otherPaths = otherPath.Split(New Char() {pathSeparator})
                arrayOfNodes = aPath.Split(New Char() {pathSeparator})
                IsDissolvable = True
                For index = indexToStartComparingFrom To arrayOfNodes.Length - 1
                    If (index <= otherPaths.Length - 1) AndAlso arrayOfNodes(index).Trim.ToUpper <> otherPaths(index).Trim.ToUpper Then
                        IsDissolvable = False
                        Exit For
                    End If
                Next index
                If IsDissolvable Then
                    Return True
                End If
            End If
        Next otherPath
        Return False
    End Function
    <VBXC_Param("arrayOfPaths", "A list of TreePaths generated by the fullpath property of a treeView item")> _
    <VBXmlCommentAttribute("Combines the paths of nodes in a treeView such that if path1 = {A/B/C} and path2 = {A/B/C} then the two are combined so we have path1 = path2 = {A/B/C}")> _
    <VBXC_Param("removeLeafFromPath", "True, if the last leaf should be removed befor the paths are combined; False otherwise")> _
    <VBXC_Param("pathSeparator", "The string separting each path listed in FullPath property of a treeview. This string can be obtained by TreeView.FullPath")> _
    Private Shared Function CombineSimilarPaths(ByVal arrayOfPaths() As String, ByVal indexOfFirstNodeToCombine As Integer, ByVal pathSeparator As String, ByVal removeLeafFromPath As Boolean) As String()
        Dim indexOfRedundantSubPath As Integer
        Dim combinedArray() As String
        Dim index As Integer
        ' When requested, leaves are cut first, so paths that differ only in their last segment
        ' collapse into one parent path.
        If removeLeafFromPath Then arrayOfPaths = RemoveLeafObjects(arrayOfPaths, pathSeparator)
        Dim dummyArray(arrayOfPaths.Length - 1) As String
        For index = 0 To arrayOfPaths.Length - 1
            ' dummyArray is searched while it is being filled, and only kept entries are
            ' non-Nothing. CType from String to Char takes the first character, so only
            ' one-character separators behave as written.
            If Array.IndexOf(dummyArray, arrayOfPaths(index)) < 0 AndAlso Not Disolvable(dummyArray, arrayOfPaths(index), indexOfFirstNodeToCombine, CType(pathSeparator, Char)) Then
                ' indexOfRedundantSubPath is both the count of kept paths and the next free slot.
                dummyArray.SetValue(arrayOfPaths(index), indexOfRedundantSubPath)
                indexOfRedundantSubPath += 1
            End If
        Next

        ' The buffer was sized for the worst case of every path kept; this trims it to the kept
        ' count.
        ReDim combinedArray(indexOfRedundantSubPath - 1)
        For index = 0 To combinedArray.Length - 1
            combinedArray.SetValue(dummyArray(index), index)
        Next index
        Return combinedArray
    End Function
    ''' <summary>
    ''' Sorts the caller's array in place in ascending order and returns that same array object.
    ''' </summary>
    Private Shared Function SortPaths(ByVal stringArray() As String) As String()
        Dim index As Integer
        ReDim SortPaths(stringArray.Length - 1)
        Array.Sort(stringArray)
        Dim sortedList As New ArrayList
        For index = 0 To stringArray.Length - 1
            sortedList.Add(stringArray(index))
        Next
        sortedList.Sort()
        sortedList.Reverse()
        Return stringArray
    End Function
    <VBXmlCommentAttribute("A node is added to a list of nodes for each path in arrayOfPaths")> _
    <VBXC_Param("arrayOfPaths", "Paths for whom a TreeNode should be created")> _
    <VBXC_Param("pathSeparator", "The string separting each path listed in FullPath property of a treeview. This string can be obtained by TreeView.FullPath")> _
    Private Shared Function DrawTreeSkelleton(ByVal arrayOfPaths() As String, ByVal pathSeparator As String) As TreeNode()
        Dim index, indexNode As Integer
        Dim nodes() As String
        Dim newNode As TreeNode
        Dim result(arrayOfPaths.Length - 1) As TreeNode
        For index = 0 To arrayOfPaths.Length - 1
            nodes = arrayOfPaths(index).Split(CType(pathSeparator, Char))
            newNode = New TreeNode(nodes(0))
            For indexNode = 1 To nodes.Length - 1
                newNode.Nodes.Add(nodes(indexNode))
            Next indexNode
            result.SetValue(newNode, index)
        Next index
        Return result
    End Function
    <VBXmlCommentAttribute("A node is added to a list of nodes for each path in arrayOfPaths")> _
    <VBXC_Param("pathSeparator", "The string separting each path listed in FullPath property of a treeview. This string can be obtained by TreeView.FullPath")> _
    <VBXC_Param("arrayOfPaths", "Paths for whom a TreeNode should be created")> _
    Private Shared Function DrawTreeSkelleton(ByVal nodes() As String, ByVal currentIndex As Integer) As TreeNode
        Dim aNode As New TreeNode(nodes(currentIndex))
        If currentIndex < nodes.Length - 1 Then
            aNode.Nodes.Add(DrawTreeSkelleton(nodes, currentIndex + 1))
        End If
        Return aNode
    End Function
    ''' <summary>
    ''' Walks the existing tree in step with allNodes. A node whose text exactly matches
    ''' allNodes(index) advances both, into its first child and to index + 1; a mismatch moves to
    ''' the next sibling at the same index. If the last segment itself is found, the path already
    ''' exists and Nothing is returned. Otherwise the unmatched tail from the current index comes
    ''' back as a fresh chain for the caller to attach.
    ''' </summary>
    <VBXmlCommentAttribute("Given branch1 = {A->B->C->D, A->G->E->F} and branch2 = {A->G->E->F->C->N->G->B}, C->N->G->B is returned as the remaining branch. (notince, A->G->E->F is already part of Branch1; Remaining C->N->G->B is not)")> _
  <VBXC_Param("allNodes", "an array of strings that form the full path to a node. This can be generated by using treenode.fullpath.split(pathseparator)")> _
  <VBXC_Param("nodesInMainBranch", "The nodes that may serve as the root of the branches found in Param2")> _
  <VBXC_Param("index", "this is used by the recursion. This index indicates the index of the node in param2. Index indicates last item in array of nodes that had a match in main Branch")> _
  Private Shared Function CreateRestOfTheBranch(ByVal nodesInMainBranch As TreeNode, ByVal allNodes() As String, ByVal index As Integer) As TreeNode
        If nodesInMainBranch IsNot Nothing Then
            If nodesInMainBranch.Text = allNodes(index) AndAlso index = allNodes.Length - 1 Then
                Return Nothing
            ElseIf nodesInMainBranch.Text = allNodes(index) AndAlso nodesInMainBranch.GetNodeCount(False) > 0 Then
                ' Descending into Nodes(0) and then following NextNode lets every child of the
                ' matched node be tried.
                Return CreateRestOfTheBranch(nodesInMainBranch.Nodes(0), allNodes, index + 1)
            ElseIf nodesInMainBranch.NextNode IsNot Nothing Then
                Return CreateRestOfTheBranch(nodesInMainBranch.NextNode, allNodes, index)
            End If
        End If
        Dim j, k As Integer
        ' Copies allNodes(index) through the end; index 2 of {"A","B","C","D"} gives {"C","D"},
        ' which DrawTreeSkelleton turns into C > D.
        Dim nodes(allNodes.Length - index - 1) As String
        For k = index To allNodes.Length - 1
            nodes.SetValue(allNodes(k), j)
            j += 1
        Next k

        Return DrawTreeSkelleton(nodes, 0)
    End Function
    ''' <summary>
    ''' Matches key segments against the tree from keyNodeIndex on, trying siblings through NextNode
    ''' at each level, and returns the matched nodes deepest first; key {"A","B","C"} over A &gt; B
    ''' &gt; X gives {B, A}. The final key segment is never matched itself: reaching it returns an
    ''' empty list, to which the levels above append their matched nodes. A mismatch with no sibling
    ''' left gives an empty list, and a Nothing root gives a list holding one new, detached node for
    ''' the current segment.
    ''' </summary>
    Private Shared Function FindNode(ByVal root As TreeNode, ByVal key As String(), ByVal keyNodeIndex As Integer) As ArrayList
        Dim returnVal As New ArrayList
        If root Is Nothing Then
            returnVal.Add(New TreeNode(key(keyNodeIndex)))
            Return returnVal
        End If
        If keyNodeIndex < key.Length - 1 Then
            If root.Text = key(keyNodeIndex) Then
                ' A matched node without children ends the search there, returning only itself
                ' before callers append its ancestors.
                If root.GetNodeCount(False) < 1 Then
                    returnVal.Add(root)
                    Return returnVal
                Else
                    returnVal = FindNode(root.Nodes.Item(0), key, keyNodeIndex + 1)
                End If
            ElseIf root.NextNode IsNot Nothing Then
                Return FindNode(root.NextNode, key, keyNodeIndex)
            Else
                Return New ArrayList
            End If
        Else
            Return New ArrayList
        End If
        If root IsNot Nothing Then
            returnVal.Add(root)
        End If
        Return returnVal
    End Function

    ''' <summary>
    ''' The recursive overload always returns a list and walks sibling roots itself through
    ''' NextNode, so the loop ends after its first call on the first root. An empty TreeView leaves
    ''' finalResult as Nothing.
    ''' </summary>
    Private Shared Function FindNode(ByVal tree As TreeView, ByVal keys As String()) As ArrayList
        Dim keyIndex As Integer
        Dim finalResult As ArrayList
        While keyIndex < tree.GetNodeCount(False) AndAlso finalResult Is Nothing
            finalResult = FindNode(tree.Nodes.Item(keyIndex), keys, 0)
            keyIndex += 1
        End While
        Return finalResult
    End Function

    ''' <summary>
    ''' The index is one-based: with three children, 2 returns Nodes(1). An index above the child
    ''' count, including any index on a leaf, returns Nothing.
    ''' </summary>
    <VBXmlCommentAttribute("Returns the immediate child node of the given node or returns nothing if the node is a leaf")> _
    <VBXC_Param("parentNode", "The node whose child is to be returned")> _
    <VBXC_Param("indexOfChildToGetIfMoreThanOneChild", "Indicate which child of parent node to return if there are more than one child for this parent. Use index-base 1 as oppose to 0 (first child = 1 not 0)")> _
    Private Shared Function ChildNodeOf(ByVal parentNode As TreeNode, Optional ByVal indexOfChildToGetIfMoreThanOneChild As Integer = 1) As TreeNode
        If indexOfChildToGetIfMoreThanOneChild > parentNode.GetNodeCount(False) Then
            Return Nothing
        Else
            Return parentNode.Nodes.Item(indexOfChildToGetIfMoreThanOneChild - 1)
        End If
    End Function
    ''' <summary>
    ''' Resolves path one segment at a time. A node whose trimmed text equals the first segment,
    ''' ignoring case, consumes that segment, and the search continues in its first child with the
    ''' rest; a mismatch moves to the next sibling. Path "A/B" from A, whose children are X and B,
    ''' tries X, then its sibling B, and returns B. No match among the siblings, or a Nothing path,
    ''' gives Nothing.
    ''' </summary>
    Private Shared Function GetNodeFromPath(ByVal tn As TreeNode, ByVal path As String, ByVal pathSeparator As Char) As TreeNode
        Try
            GetNodeFromPath = tn
            If path IsNot Nothing Then
                If tn.Text.Trim.ToUpper = path.Split(New Char() {pathSeparator})(0).Trim.ToUpper Then
                    If path.IndexOf(pathSeparator) > 0 Then
                        ' If the matched node has no children while segments remain, Nodes.Item(0)
                        ' throws and the Catch below wraps the exception.
                        GetNodeFromPath = GetNodeFromPath(tn.Nodes.Item(0), path.Remove(0, path.IndexOf(pathSeparator) + 1), pathSeparator)
                    Else
                        Return GetNodeFromPath
                    End If
                ElseIf tn.NextNode IsNot Nothing Then
                    GetNodeFromPath = GetNodeFromPath(tn.NextNode, path, pathSeparator)
                Else
                    Return Nothing
                End If
            Else
                Return Nothing
            End If
            Return GetNodeFromPath
        Catch ex As Exception
            ' Every recursion level has its own Try, so a failure deep down is wrapped once per
            ' level on the way out, each new exception holding the previous one as InnerException.
            Throw New Exception(System.String.Format(StringUtilities.GetStringResource("CouldNotGetTreeNOde"), path, vbNewLine + ex.Message, ex), ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns every ancestor path followed by the path itself, root first: "A/B/C" gives {"A",
    ''' "A/B", "A/B/C"}. Recursion stops when no separator remains after index 0, so Nothing, blanks
    ''' or a path without an inner separator give a one-element list holding that value.
    ''' </summary>
    Public Shared Function GetAllNodesInvolved(ByVal fullPath As String, ByVal pathSeparator As Char) As ArrayList
        Dim nodeList As New ArrayList
        If fullPath IsNot Nothing AndAlso (Not fullPath.Trim = "") AndAlso fullPath.LastIndexOf(pathSeparator) > 0 Then
            nodeList = GetAllNodesInvolved(fullPath.Substring(0, fullPath.LastIndexOf(pathSeparator)), pathSeparator)
        End If
        nodeList.Add(fullPath)
        Return nodeList
    End Function
    ''' <summary>
    ''' Merges the paths into the TreeView rather than replacing its nodes, since Clear runs only
    ''' when the view is already empty. The caller's array is sorted in place into descending order
    ''' so CombineSimilarPaths can drop prefixes, and startingIndexOfRootNodes is the segment index
    ''' from which that step compares. Each remaining path is looked up with FindNode in the tree as
    ''' already extended by earlier paths. Any exception ends the loop, leaves the nodes added so
    ''' far, and is reported in a message box.
    ''' </summary>
    Public Overloads Shared Sub DrawTree(ByRef TreeToBeDrawn As TreeView, ByVal arrayOfPaths() As String, ByVal startingIndexOfRootNodes As Integer, ByVal pathSeparator As String)
        Try
            If TreeToBeDrawn IsNot Nothing AndAlso TreeToBeDrawn.GetNodeCount(False) < 1 Then
                TreeToBeDrawn.Nodes.Clear()
            End If

            If arrayOfPaths IsNot Nothing Then
                Array.Sort(arrayOfPaths)
                Array.Reverse(arrayOfPaths)

                Dim combinedPaths() As String
                Dim node() As TreeNode
                Dim index As Integer

                ' Passing False keeps leaves, so every path stays a full branch including its last
                ' segment.
                combinedPaths = CombineSimilarPaths(arrayOfPaths, startingIndexOfRootNodes, pathSeparator, False)
                ReDim node(combinedPaths.Length - 1)
                For index = 0 To combinedPaths.Length - 1
                    Dim matchingNodes As ArrayList = FindNode(TreeToBeDrawn, combinedPaths(index).Split(New Char() {pathSeparator}))
                    If matchingNodes IsNot Nothing AndAlso matchingNodes.Count > 0 Then
                        ' The matched node's position is found again by text in the split path,
                        ' taking the first equal segment. Trace for "A/B/C" over A > B > X:
                        ' FindNode gives {B, A}, B sits at index 1, and CreateRestOfTheBranch
                        ' passes X from there, builds the chain C and adds it under B.
                        Dim nodeIndex As Integer = Array.IndexOf(combinedPaths(index).Split(New Char() {pathSeparator}), CType(matchingNodes(0), TreeNode).Text.ToString)

                        node.SetValue(CreateRestOfTheBranch(CType(matchingNodes(0), TreeNode), combinedPaths(index).Split(New Char() {pathSeparator}), nodeIndex), index)

                        ' Nothing means the whole path already exists, so nothing is added.
                        If node(index) IsNot Nothing Then CType(matchingNodes(0), TreeNode).Nodes.Add(node(index))
                    Else
                        ' With no match, or no nodes at all, the full path becomes a new root
                        ' chain.
                        node.SetValue(DrawTreeSkelleton(combinedPaths(index).Split(New Char() {pathSeparator}), 0), index)

                        TreeToBeDrawn.Nodes.Add(node(index))
                    End If
                Next


            End If
        Catch ex As Exception
            MsgBox(StringUtilities.GetStringResource("noTreeDrawn") + vbNewLine + vbNewLine + ex.Message)
        End Try

    End Sub

  ''' <summary>
  ''' Runs GetAllSelectedNodes on every root in turn and concatenates the results in root order.
  ''' </summary>
  <VBXC_Param("nextChildIndex", "This is used for the recursion. This index is used to point at all the chilren of a node")> _
    <VBXmlCommentAttribute("Goes through all the nodes of the tree and returns all the selected nodes")> _
    <VBXC_Param("tree", "The tree whose selected nodes should be returned")> _
    Public Shared Function GetSelectedNodes(ByVal tree As TreeView, Optional ByVal nextChildIndex As Integer = 0) As ArrayList
        Dim allNodes As New ArrayList


        For Each aNode As TreeNode In tree.Nodes
            allNodes.AddRange(GetAllSelectedNodes(aNode))
        Next

        Return allNodes
    End Function

    ''' <summary>
    ''' Repeatedly cuts the child path at its last separator until it equals the parent, comparing
    ''' trimmed text without regard to case, so the match is on whole segments. "a/b/c" is under
    ''' "A/B", but "A/BC" is not, because it shortens to "A" and then has no separator left. A path
    ''' equal to the parent also counts as its child, and empty or Nothing input gives False.
    ''' </summary>
    Private Shared Function IsAChildNodeOf(ByVal parentNodePathAndName As String, ByVal childNodePathAndName As String, ByVal pathSeparator As Char) As Boolean
        If (parentNodePathAndName Is Nothing) OrElse (parentNodePathAndName.Trim = "") OrElse _
          (childNodePathAndName Is Nothing) OrElse (childNodePathAndName.Trim = "") Then
            Return False
        End If

        If parentNodePathAndName.Trim.ToUpper = childNodePathAndName.Trim.ToUpper Then
            Return True
        End If

        If childNodePathAndName.LastIndexOf(pathSeparator) >= 0 Then
            Return IsAChildNodeOf(parentNodePathAndName, childNodePathAndName.Substring(0, childNodePathAndName.LastIndexOf(pathSeparator)), pathSeparator)
        Else
            Return False
        End If
    End Function

    <VBXmlCommentAttribute("Let's say we have the following arrayOfPaths = {'A/B/C', 'A/B/D', 'E/B/C', 'A/G/Z'}; This function finds the child nodes of any given node... so if we want the child nodes of 'A/B', 'A/B/C, 'A/B/D' will be returned. However a node = 'B' will not have any child listed;")> _
  <VBXC_Param("arrayOfPaths", "All the paths from which list of child nodes should be selected")> _
  <VBXC_Param("pathSeparator", "The character used to separate the nodes in a fullpath string")> _
  <VBXC_Param("selectedNodeFullPathAndName", "ParentNode for whose children are being searched")> _
  Public Shared Function GetChildrenOfSelectedNode(ByVal arrayOfPaths() As String, ByVal selectedNodeFullPathAndName As String, ByVal pathSeparator As Char) As String()
        If arrayOfPaths Is Nothing OrElse arrayOfPaths.Length <= 0 OrElse _
            selectedNodeFullPathAndName Is Nothing OrElse selectedNodeFullPathAndName.Trim = "" OrElse _
            pathSeparator.Equals(Nothing) Then
            Throw New Exception(StringUtilities.GetStringResource("CouldNotGetChildrenOfSelectedNode"))
        Else
            Dim ArrayOfNodes() As String = selectedNodeFullPathAndName.Split(New Char() {pathSeparator})
            Array.Sort(arrayOfPaths)
            Array.Reverse(arrayOfPaths)

            Dim childNodes As New ArrayList
            For Each aPath As String In arrayOfPaths
                If IsAChildNodeOf(selectedNodeFullPathAndName, aPath, pathSeparator) Then
                    childNodes.Add(aPath)
                End If
            Next

            ' When nothing matches, the array is declared with upper bound -1, which gives a
            ' zero-length result.
            Dim retResults(childNodes.Count - 1) As String
            Dim index As Integer
            While index < childNodes.Count
                retResults.SetValue(childNodes.Item(index), index)
                index += 1
            End While
            Return retResults
        End If
    End Function
    ''' <summary>
    ''' Post-order walk that includes root as the last element: A with children B (holding C) and D
    ''' gives {C, B, D, A}. The ArrayList is copied into a typed array at the end.
    ''' </summary>
    <VBXmlCommentAttribute("Return all the nodes of a rootNode")> _
    Public Shared Function GetAllChildNodes(ByVal root As TreeNode) As TreeNode()
        Dim nextChildIndex As Integer
        Dim allChildren As New ArrayList
        While nextChildIndex < root.GetNodeCount(False)
            allChildren.AddRange(GetAllChildNodes(root.Nodes.Item(nextChildIndex)))
            nextChildIndex += 1
        End While


        allChildren.Add(root)
        Dim returnVal(allChildren.Count - 1) As TreeNode
        Dim index As Integer
        For index = 0 To returnVal.Length - 1
            returnVal.SetValue(allChildren(index), index)
        Next index
        Return returnVal
    End Function
    ''' <summary>
    ''' Uses the same post-order as GetAllChildNodes, mapped to FullPath, which is built with the
    ''' owning TreeView's PathSeparator.
    ''' </summary>
    Public Shared Function GetAllChildNodePaths(ByVal root As TreeNode) As String()
        Dim allChildNodes() As TreeNode = GetAllChildNodes(root)
        Dim allPaths(allChildNodes.Length - 1) As String
        Dim index As Integer
        For index = 0 To allChildNodes.Length - 1
            allPaths.SetValue(allChildNodes(index).FullPath, index)
        Next
        Return allPaths
    End Function
    ''' <summary>
    ''' Removes the selected path and every path below it: {"A", "A/B", "A/B/C", "A/D"} with "A/B"
    ''' gives {"A", "A/D"} in ascending order. Both arrays are sorted with the default comparer so
    ''' BinarySearch works on the list of deletions, and the caller's array ends up sorted
    ''' ascending. The result is sized as total minus deleted, which fits because each deleted
    ''' entry, duplicates included, was taken from arrayOfPaths itself.
    ''' </summary>
    <VBXC_Returns("")> _
    <VBXC_Param("pathSeparator", "")> _
  <VBXC_Param("selectedNodeFullPathAndName", "")> _
  <VBXC_Param("arrayOfPaths", "")> _
  <VBXmlComment("")> _
    Public Shared Function RemoveChildrenOfSelectedNode(ByVal arrayOfPaths() As String, ByVal selectedNodeFullPathAndName As String, ByVal pathSeparator As Char) As String()
        Dim arrayOfPathsToBeDeleted() As String = GetChildrenOfSelectedNode(arrayOfPaths, selectedNodeFullPathAndName, pathSeparator)
        Array.Sort(arrayOfPathsToBeDeleted)
        Array.Sort(arrayOfPaths)

        Dim retVal(arrayOfPaths.Length - arrayOfPathsToBeDeleted.Length - 1) As String
        Dim index, retEctr As Integer
        For index = 0 To arrayOfPaths.Length - 1
            If Array.BinarySearch(arrayOfPathsToBeDeleted, arrayOfPaths(index)) < 0 Then
                retVal.SetValue(arrayOfPaths(index), retEctr)
                retEctr += 1
            End If
        Next index
        Return retVal
    End Function

    <VBXmlCommentAttribute("Let's say a path = 'A/B' is renamed to 'A/G'; This means all the child nodes of 'A/B' should also be renamed; So if child nodes of 'A/B' are 'A/B/C', 'A/B/D' then they will be renamed to 'A/G/C' and 'A/G/D'")> _
    <VBXC_Param("pathSeparator", "The character used to separate the nodes listed in a fullPath string")> _
    <VBXC_Param("arrayOfPaths", "all the paths from which the child nodes of a renamed path should be renamed")> _
    <VBXC_Param("selectedNodeFullPathAndName", "The node that is renamed (and whose children should be renamed)")> _
    Public Shared Function RenameChildrenOfSelectedNode(ByVal arrayOfPaths() As String, ByVal selectedNodeFullPathAndName As String, ByVal newNameAndPath As String, ByVal pathSeparator As Char) As Hashtable
        Dim arrayOfPathsToBeRenamed() As String = GetChildrenOfSelectedNode(arrayOfPaths, selectedNodeFullPathAndName, pathSeparator)
        Array.Sort(arrayOfPathsToBeRenamed)
        Array.Sort(arrayOfPaths)

        Dim retVal As New Hashtable
        Dim index As Integer

        For index = 0 To arrayOfPaths.Length - 1
            If Array.BinarySearch(arrayOfPathsToBeRenamed, arrayOfPaths(index)) >= 0 Then
                ' The prefix is cut to the selected path's length, and its first occurrence is
                ' replaced. Selected "A/B", new name "A/G" and path "A/B/C" give oldroot "A/B" at
                ' index 0 and the value "A/G/C".
                Dim oldroot As String = arrayOfPaths(index).Substring(0, selectedNodeFullPathAndName.Length).Trim
                retVal.Add(arrayOfPaths(index), arrayOfPaths(index).Remove(arrayOfPaths(index).IndexOf(oldroot), oldroot.Length).Insert(arrayOfPaths(index).IndexOf(oldroot), newNameAndPath))
            End If
        Next

        Return retVal
    End Function

    ''' <summary>
    ''' Applies checkStatus to root and every node below it, root last as ordered by
    ''' GetAllChildNodes. For nodes in a TreeView, each assignment can raise its BeforeCheck and
    ''' AfterCheck events.
    ''' </summary>
    Public Shared Sub CheckAllChildrenOfSelectedNode(ByVal trv As TreeView, ByVal root As TreeNode, ByVal checkStatus As Boolean)
        Dim aNode As New TreeNode
        For Each aNode In GetAllChildNodes(root)
            aNode.Checked = checkStatus
        Next aNode
    End Sub

    Public Shared Function GetAllCheckedNodesAsList(ByRef trv As TreeView) As ArrayList
        Dim allNodes As New ArrayList()
        Dim aNode As TreeNode
        ' Every top-level subtree is scanned.
        For Each root As TreeNode In trv.Nodes
            ' Within each root, nodes come in post-order, children before their parents.
            For Each aNode In GetAllChildNodes(root)
                If aNode.Checked = True Then
                    allNodes.Add(aNode)
                End If
            Next
        Next
        Return allNodes
    End Function
    ''' <summary>
    ''' Copies the checked nodes from GetAllCheckedNodesAsList into a typed array in the same order;
    ''' with none checked, the array has length zero.
    ''' </summary>
    Public Shared Function GetAllCheckedNodesAsArray(ByRef trv As TreeView, ByVal arrayOfPaths() As String, ByVal pathseparator As Char) As TreeNode()
        Dim allNodes As ArrayList = GetAllCheckedNodesAsList(trv)
        Dim node As TreeNode = New TreeNode()
        Dim index As Integer
        Dim nodeArray(allNodes.Count - 1) As TreeNode
        For index = 0 To allNodes.Count - 1
            nodeArray.SetValue(allNodes.Item(index), index)
            'an array of checked nodes
        Next

        Return nodeArray
    End Function

	''' <summary>
	''' Compares only neighbours, which is enough because equality carries along the array. For two
	''' paths with separators, the parent part is the text before the last separator, so "A/B" and
	''' "A/C" share "A". If either lacks a separator, the full paths must be identical, so two roots
	''' "A" and "B" give False. Fewer than two nodes give True. pathSeparator should be the
	''' TreeView's PathSeparator, since FullPath is built with it.
	''' </summary>
	<VBXmlCommentAttribute("Return true if all the nodes have the same parent; False otherwise")> _
	Public Shared Function HaveSameParent(ByVal nodes() As TreeNode, ByVal pathSeparator As Char) As Boolean
		If nodes.Length > 1 Then
			Dim index As Integer
			Dim currentPath, nextPath As String
			For index = 0 To nodes.Length - 2
				If nodes(index).FullPath.LastIndexOf(pathSeparator) >= 0 AndAlso nodes(index + 1).FullPath.LastIndexOf(pathSeparator) >= 0 Then
					currentPath = nodes(index).FullPath.Substring(0, nodes(index).FullPath.LastIndexOf(pathSeparator))
					nextPath = nodes(index + 1).FullPath.Substring(0, nodes(index + 1).FullPath.LastIndexOf(pathSeparator))
					If currentPath <> nextPath Then
						Return False
					End If
				ElseIf nodes(index).FullPath <> nodes(index + 1).FullPath Then
					Return False
				End If

			Next index
		End If

		Return True
	End Function
	Public Shared Function GetNode(ByVal trv As TreeView, ByVal fullPathofNodeToFind As String) As TreeNode
		Dim aNode As TreeNode
		' Every top-level subtree is searched, trimmed and case-insensitively. The first
		' post-order match is returned.
		For Each root As TreeNode In trv.Nodes
			For Each aNode In GetAllChildNodes(root)
				If aNode.FullPath.Trim.ToUpper = fullPathofNodeToFind.Trim.ToUpper Then
					Return aNode
				End If
			Next
		Next

		' Reached when no node matches or the view has no nodes.
		Return Nothing
	End Function
End Class
