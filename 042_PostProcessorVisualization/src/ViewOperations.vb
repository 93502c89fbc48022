' Static helpers for the view tree: they add, edit, clone, rename and remove views, show a view's
' description, draw graphs, and save or open the view set. All shared state lives in the
' ViewsCollection singleton, which keys views both by GUID and by a path whose parts are joined by
' the caller's separator character. The first part of a path names an editor root, and those roots
' cannot be copied or renamed. Every operation that changes the collection ends with a Save call.
' Add and Edit reuse Rename, Clone uses GetCopyOfString, and folder operations expand a node into
' its child paths through TreeViewOperations.
Imports [Global]
Imports PostProcessorVisualization.GraphViewer
Imports System.Threading


''' <summary>
''' Every member is Shared, so callers use the class without creating an instance, and the singleton
''' collection is the only state that persists between calls.
''' </summary>
<Welvevik.VB.Comments.VBXmlComment("This class will define all the operations that can be performed on a view item")> _
Public Class ViewOperations
    Shared _thGraphGenerator As System.Threading.Thread

    Public Shared Function IsAViewEditor(ByVal item As String) As Boolean
        ' In VB, comparing a String with Nothing treats Nothing as an empty string, so this test
        ' rejects both Nothing and "" before the trimmed, case-insensitive match against the three
        ' editor root names.
        If item <> Nothing Then
            If item.Trim().ToUpper = enumEditorNames.AdvancedViewEditor.ToString().Trim().ToUpper Then
                Return True
            ElseIf item.Trim().ToUpper = enumEditorNames.IntermediateViewEditor.ToString().Trim().ToUpper Then
                Return True
            ElseIf item.Trim().ToUpper = enumEditorNames.Views.ToString().Trim().ToUpper Then
                Return True
            End If
        End If
        Return False
    End Function
    '
    <Welvevik.VB.Comments.VBXmlComment("Prompts the user for selecting an Editor for creating Views... Adds the created View to the viewCollection")> _
    Public Shared Sub Add(ByVal fullPath As String, ByVal pathSeparator As Char)
        Dim pathToBeAddedTo As String
        Dim newView As IviewMaker
        ' The first path part picks the editor root. For example, "Views/Folder/Old" split on "/"
        ' yields "Views".
        pathToBeAddedTo = (fullPath.Split(pathSeparator).GetValue(0).ToString.Trim)
        Select Case pathToBeAddedTo.ToUpper
            Case enumEditorNames.AdvancedViewEditor.ToString.Trim.ToUpper
            Case enumEditorNames.IntermediateViewEditor.ToString.Trim.ToUpper
            Case enumEditorNames.Views.ToString.Trim.ToUpper
                newView = New IviewMaker()
                ' 20/9/05 :  changed condition as this dialog has to be shown modally 
                If newView.EditGUI = Windows.Forms.DialogResult.OK Then
                    ' If the selected node is itself a view, the parent path is used instead, so
                    ' the new view becomes a sibling rather than a child of that view.
                    If ViewsCollection.GetInstance.ItemIsAView(fullPath) = True Then
                        fullPath = TreeViewOperations.GetPathOnly(fullPath, pathSeparator)
                    End If
                    '20/9/05 :   For Views, Titles were not being checked for duplicates.. added the following condition 
                    If ViewsCollection.GetInstance().ContainsView(fullPath.Trim + pathSeparator + newView.Title.Trim) = False Then
                        ViewsCollection.GetInstance().Add(CType(newView, IView), fullPath + pathSeparator + newView.Title, pathSeparator)
                        ViewsCollection.GetInstance.Save()
                    Else
                        MsgBox(String.Format([Global].StringUtilities.GetStringResource("nameExists") _
                                             , fullPath + pathSeparator + newView.Title) + ControlChars.NewLine, MsgBoxStyle.Exclamation, [Global].StringUtilities.GetStringResource("nameExistsTitle"))
                        ' On a clash the view is still stored, under a "Should Be Renamed: "
                        ' prefix so its path is unique. Rename is then called with an empty name,
                        ' which forces the user to pick a new name through the rename dialog.
                        ViewsCollection.GetInstance().Add(CType(newView, IView), fullPath + pathSeparator + "Should Be Renamed: " + newView.Title, pathSeparator)
                        Rename(CType(newView, IView).GUID, pathSeparator, "")
                    End If
                End If
            Case Else
                MessageBox.Show([Global].StringUtilities.GetStringResource("PostVisNotYetImplemented"))
        End Select
    End Sub
    '
    <Welvevik.VB.Comments.VBXmlComment("Invokes the Editor responsible for creationg of the passed in View so the user can edit it... modified view is then saved in ViewsCollection")> _
    <Welvevik.VB.Comments.VBXC_Param("ViewToBeEdited", "The view to be edited")> _
    Public Shared Sub Edit(ByVal guidOfItemToBeEdited As Guid, ByVal pathSeparator As Char)
        ' A GUID with no view object behind it is routed to Rename instead of the editor. Clone
        ' registers folders with a Nothing view, so such folder entries take this branch.
        If ViewsCollection.GetInstance().Item(guidOfItemToBeEdited) Is Nothing Then
            Rename(guidOfItemToBeEdited, pathSeparator, "")
        Else
            ViewsCollection.GetInstance.Edit(guidOfItemToBeEdited, pathSeparator)
            ViewsCollection.GetInstance.Save()
        End If
    End Sub
    '
    Public Shared Function Draw(ByVal viewsGUID() As Guid, ByVal dbInfos() As DBDesc, ByVal compareViews As Boolean, ByVal compareRRDBs As Boolean) As System.Windows.Forms.Panel()
        Dim fvg As frmViewGenerator = New frmViewGenerator(compareViews, compareRRDBs, viewsGUID, dbInfos)
        Dim panels() As Windows.Forms.Panel
        ' GenerateGraphs drives the form, and its DialogResult decides the outcome. When the user
        ' cancels, Nothing is returned, so callers must handle a missing panel array.
        fvg.GenerateGraphs()
        If fvg.DialogResult = Windows.Forms.DialogResult.Cancel Then
            Return Nothing
        Else
            panels = fvg.GetGraphs
            ' The panels are read before the form is closed, so they are already held when Close
            ' runs.
            fvg.Close()
            Return panels
        End If
    End Function
    '
    <Welvevik.VB.Comments.VBXmlComment("This function gets string = 'BlahBlah' and returns 'Copy Of BlahBlah'... it also makes sure makes sure 'copy of blahblah' attached to what it will be attached is not already in viewsCollectiong")> _
    <Welvevik.VB.Comments.VBXC_Param("stringToAttachCopyTo", "'Copy Of' will precede this string. if = 'Blah', 'Copy Of Blah' is created")> _
    <Welvevik.VB.Comments.VBXC_Param("fullStringToAttachCopyOf", "Attaches the newly created 'copy of' string to this string to make sure this combo doesn't exist in viewsCollection")> _
    Private Shared Function GetCopyOfString(ByVal stringToAttachCopyTo As String, ByVal fullStringToAttachCopyOf As String) As String
        Dim copyOfString As String
        Dim i As Int32
        copyOfString = "Copy Of " + stringToAttachCopyTo
        With ViewsCollection.GetInstance()
            ' Both concatenation orders are checked against every stored path, and the loop runs
            ' until neither exists.
            While Array.IndexOf(.Paths, fullStringToAttachCopyOf + copyOfString) >= 0 OrElse Array.IndexOf(.Paths, copyOfString + fullStringToAttachCopyOf) >= 0
                ' A numeric suffix is appended and replaced on each pass. With "Views/F/Copy Of A"
                ' taken, the first pass gives "Copy Of A1". If that is also taken, the last "1" is
                ' removed and "2" is appended, giving "Copy Of A2".
                If i > 0 AndAlso copyOfString.IndexOf(i.ToString) >= 0 Then copyOfString = copyOfString.Remove(copyOfString.LastIndexOf(i.ToString), i.ToString.Length)
                i += 1
                copyOfString &= i
            End While
        End With
        Return copyOfString
    End Function
    '
    <Welvevik.VB.Comments.VBXC_Param("ViewToCloneFrom", "The view from which a replica is required")> _
    <Welvevik.VB.Comments.VBXmlComment("Creates replica of the passed-in view and saves it in ViewsCollection")> _
    Public Shared Sub Clone(ByVal guidToBeCloned As Guid, ByVal fullPathAndName As String, ByVal pathSeparator As Char)
        Select Case fullPathAndName
            ' This exact, case-sensitive match blocks copying an editor root itself. Nodes below a
            ' root fall through to Case Else.
            Case enumEditorNames.Views.ToString, enumEditorNames.IntermediateViewEditor.ToString, enumEditorNames.AdvancedViewEditor.ToString()
                MsgBox([Global].StringUtilities.GetStringResource("CannotCopyViewEditor"), MsgBoxStyle.Exclamation, [Global].StringUtilities.GetStringResource("CannotCopyViewEditorTitle"))
            Case Else
                Dim myViewsCollection As ViewsCollection = ViewsCollection.GetInstance()
                Try
                    ' A single view is cloned into the same parent. Its title gets a "Copy Of"
                    ' name that is unique within that parent, and the title is set before Add
                    ' because the stored path is built from it.
                    If ViewsCollection.GetInstance().ItemIsAView(fullPathAndName) = True Then
                        Dim viewToBeCloned As IView = myViewsCollection.Item(guidToBeCloned)
                        Dim newView As IView = CType(viewToBeCloned.Clone(), IView)
                        newView.Title = GetCopyOfString(viewToBeCloned.Title, TreeViewOperations.GetPathOnly(fullPathAndName, pathSeparator) + pathSeparator)
                        myViewsCollection.Add(newView, TreeViewOperations.GetPathOnly(fullPathAndName, pathSeparator) + pathSeparator + newView.Title, pathSeparator)
                    Else
                        ' A folder is copied by walking every path under it. Sorting the paths
                        ' puts parent folders ahead of their contents.
                        Dim allPaths() As String = TreeViewOperations.GetChildrenOfSelectedNode(myViewsCollection.Paths, fullPathAndName, pathSeparator)
                        '	Watch for the data here... This is one of the complicated parts..                            
                        Dim viewNewDisplayName, pathOnly, viewOldDisplayName, childPath As String
                        Dim intCntr As Int32
                        Array.Sort(allPaths)
                        pathOnly = TreeViewOperations.GetPathOnly(fullPathAndName, pathSeparator)
                        viewOldDisplayName = TreeViewOperations.GetLastNodeNameOnly(fullPathAndName, pathSeparator)
                        ' The copy's name is chosen once, so every path below the folder goes into
                        ' the same copy.
                        Dim copyName As String = GetCopyOfString(viewOldDisplayName, pathOnly + pathSeparator)
                        For intCntr = 0 To allPaths.Length - 1
                            childPath = allPaths(intCntr).ToString().Trim
                            ' Each child path keeps only the tail after the source folder. For
                            ' example, with the folder "Views/F" and the child "Views/F/Sub/V1",
                            ' the tail is "/Sub/V1", which becomes "Views/Copy Of F/Sub/V1".
                            viewNewDisplayName = childPath.Remove(0, (pathOnly + pathSeparator + viewOldDisplayName).Length)
                            If myViewsCollection.ItemIsAView(childPath) = True Then
                                Dim viewToBeCloned As IView = myViewsCollection.Item(myViewsCollection.GetViewsGUID(childPath))
                                Dim newView As IView = CType(viewToBeCloned.Clone(), IView)
                                ' The clone keeps the original title because only its folder
                                ' changes.
                                newView.Title = viewToBeCloned.Title
                                Dim newPath As String = pathOnly + pathSeparator + copyName + viewNewDisplayName
                                myViewsCollection.Add(newView, newPath, pathSeparator)
                            Else
                                'This block adds blank paths to the viewsCollection to be analysed sometime later...
                                Dim newPath As String = pathOnly + pathSeparator + copyName
                                ' Folder entries carry no view, so they are re-created as paths
                                ' with a Nothing item, preserving empty subfolders in the copy.
                                If childPath.Length > fullPathAndName.Length Then
                                    newPath = newPath + childPath.Remove(0, fullPathAndName.Length)
                                End If
                                myViewsCollection.Add(Nothing, newPath, pathSeparator)
                            End If
                        Next
                    End If
                    ' One Save runs after all additions, and any exception raised during cloning
                    ' or saving is reported in a message box instead of propagating.
                    myViewsCollection.Save()
                Catch expected As Exception
                    MsgBox(expected.Message)
                End Try
        End Select
    End Sub
    '
    <Welvevik.VB.Comments.VBXmlComment("Renames the passed-in View and saves it in ViewsCollection")> _
    <Welvevik.VB.Comments.VBXC_Param("ViewToBeRenamed", "The view whose name should be changed")> _
    Public Shared Function Rename(ByVal guidOfViewToBeRenamed As Guid, ByVal pathSeparator As Char, ByVal newName As String) As Boolean
        Dim selectedView As IView = ViewsCollection.GetInstance().Item(guidOfViewToBeRenamed)
        Dim viewFullPath As String = ViewsCollection.GetInstance().GetViewsFullPath(guidOfViewToBeRenamed)
        ' Editor roots and GUIDs without a stored path are refused, and both cases end in the same
        ' "cannot rename view editor" message.
        If viewFullPath IsNot Nothing AndAlso viewFullPath.Trim() <> "" AndAlso IsAViewEditor(viewFullPath) = False Then
            Dim hshRenamedChildren As Hashtable
            ' These characters are passed to the rename dialog along with the separator, since a
            ' separator inside a name would split it into extra path levels.
            Dim pth() As Char = {pathSeparator, CChar("+"), CChar("-"), CChar("*")}
            Dim viewName As String
            ' The path is split at its last separator. "Views/F/V1" gives the parent "Views/F" and
            ' the name "V1".
            Dim fullPath As String = viewFullPath.Substring(0, viewFullPath.LastIndexOf(pathSeparator))
            viewName = viewFullPath.Substring(viewFullPath.LastIndexOf(pathSeparator) + 1)
            Dim newNameEnteredByUser As New frmViewRenameTV(viewName, pth)
            hshRenamedChildren = New Hashtable
            ' An empty name means the user must be asked through the dialog. A supplied name is
            ' used directly, and a name that is only whitespace returns False without any change.
            If newName Is Nothing OrElse newName = "" Then
                If newNameEnteredByUser.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    If ViewsCollection.GetInstance().ContainsView(fullPath + pathSeparator + newNameEnteredByUser.NewName) Then
                        MsgBox([Global].StringUtilities.GetStringResource("nameAlreadyExists"), MsgBoxStyle.Exclamation, [Global].StringUtilities.GetStringResource("nameAlreadyExistsTitle"))
                        Return False
                    Else
                        ' The helper returns a table that maps each old path under the node to its
                        ' new path, so a folder rename moves all of its contents.
                        hshRenamedChildren = TreeViewOperations.RenameChildrenOfSelectedNode(ViewsCollection.GetInstance.Paths, viewFullPath, fullPath + pathSeparator + newNameEnteredByUser.NewName, pathSeparator)
                    End If
                Else
                    Return False
                End If
            ElseIf newName.Trim <> "" Then
                If ViewsCollection.GetInstance().ContainsView(fullPath + pathSeparator + newName) Then
                    MsgBox([Global].StringUtilities.GetStringResource("nameAlreadyExists"), MsgBoxStyle.Exclamation, [Global].StringUtilities.GetStringResource("nameAlreadyExistsTitle"))
                    Return False
                Else
                    hshRenamedChildren = TreeViewOperations.RenameChildrenOfSelectedNode(ViewsCollection.GetInstance.Paths, viewFullPath, fullPath + pathSeparator + newName, pathSeparator)
                End If
            Else : Return False
            End If
            ' Each renamed path is looked up by its old path to find its GUID, and the entry is
            ' then renamed to the new path.
            For Each old As String In hshRenamedChildren.Keys
                ViewsCollection.GetInstance.Rename(ViewsCollection.GetInstance.GetViewsGUID(old), hshRenamedChildren.Item(old).ToString)
            Next
            ViewsCollection.GetInstance().Save()
            Return True
        End If
        MsgBox([Global].StringUtilities.GetStringResource("cannotRenameViewEditor"), MsgBoxStyle.Exclamation, [Global].StringUtilities.GetStringResource("cannotRenameViewEditorTitle"))
        Return False
    End Function
    '
    <Welvevik.VB.Comments.VBXmlComment("")> _
    <Welvevik.VB.Comments.VBXC_Param("", "")> _
    Public Shared Sub Remove(ByVal viewToBeRemoved As Guid, ByVal ViewName As String, ByVal pathSeparator As Char)
        ' When the node has no children it is treated as a single item; otherwise every child path
        ' is removed after one confirmation.
        Dim allPaths() As String = TreeViewOperations.GetChildrenOfSelectedNode(ViewsCollection.GetInstance().Paths, ViewsCollection.GetInstance().GetViewsFullPath(viewToBeRemoved), pathSeparator)
        Dim childView As String
        If allPaths.Length < 1 Then
            '   Node to be removed is an item
            If MessageBox.Show(String.Format([Global].StringUtilities.GetStringResource("PostVisRemovalPrompt"), ControlChars.NewLine, ViewName), [Global].StringUtilities.GetStringResource("capConfirm"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ViewsCollection.GetInstance().Remove(viewToBeRemoved)
                ViewsCollection.GetInstance.Save()
            End If
        Else
            '   Node to be removed is a folder containing items.. remove everything under it
            If MessageBox.Show(String.Format([Global].StringUtilities.GetStringResource("PostVisDirRemovalPrompt"), ControlChars.NewLine, ViewName), [Global].StringUtilities.GetStringResource("capConfirm"), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                For Each childView In allPaths
                    ' Children are removed by GUID looked up from each path, and the collection is
                    ' saved once after the loop.
                    ViewsCollection.GetInstance().Remove(ViewsCollection.GetInstance().GetViewsGUID(childView))
                Next
                ViewsCollection.GetInstance.Save()
            End If
        End If
    End Sub
    '
    Public Shared Sub DisplayQueryInfo(ByVal guidOfQuery As Guid)
        Dim selectedItem As IView = ViewsCollection.GetInstance().Item(guidOfQuery)
        ' The description is shown only when it is non-blank. Otherwise the user is told to write
        ' a description first.
        If Not selectedItem Is Nothing AndAlso Not selectedItem.Description Is Nothing AndAlso selectedItem.Description.Trim <> "" Then
            MsgBox(selectedItem.Description, MsgBoxStyle.OkOnly, selectedItem.Title)
        Else
            MsgBox(String.Format([Global].StringUtilities.GetStringResource("CreateViewDescFirst"), ControlChars.NewLine), MsgBoxStyle.OkOnly, [Global].StringUtilities.GetStringResource("CreateViewDescFirstTitle"))
        End If
    End Sub
    '
    Public Shared Function SaveViews(ByVal fvm As frmViewManager) As Boolean
        Try
            ' Any exception is reported with a label naming this method, and False is returned
            ' instead of propagating the error.
            Return ViewRestorer.SaveViews()
        Catch ex As Exception
            MsgBox(String.Format([Global].StringUtilities.GetStringResource("ExceptionCaughtBy"), "ViewOperations.vb::SaveDefaultViews(frmViewManager)") + _
            ControlChars.NewLine + ex.Message)
            Return False
        End Try
    End Function

    Public Shared Sub OpenViews(ByVal fvm As frmViewManager, ByVal warningRequired As Boolean)
        Try
            ' The prompt lets the user decline loading a view set. Declining leaves both the
            ' collection and the list untouched.
            If warningRequired = True Then
                If MsgBox([Global].StringUtilities.GetStringResource("openViewConf") _
                          , MsgBoxStyle.YesNo, [Global].StringUtilities.GetStringResource("openViewConfTitle")) = MsgBoxResult.Yes Then
                    ViewRestorer.OpenViews(Nothing)
                    ' The manager's list is refreshed only after loading succeeds, so it reflects
                    ' the newly opened views.
                    fvm.refreshquerylist()
                Else
                    Exit Sub
                End If
            Else
                ViewRestorer.OpenViews(Nothing)
                fvm.refreshquerylist()
            End If
        Catch ex As Exception
            ' Any failure while opening is treated as an invalid view file, so a warning is logged
            ' and the log window is shown instead of a message box.
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("SelectValidViewFile"), Logger.EnumModule.LogIcons.sign_warning)
            Logger.Log.Show(Nothing)
        End Try
    End Sub

End Class
