' A TreeView node that carries a view's editor, category and GUID alongside its display text. The
' constructor sets both the node text and GraphTitle to the view name. After that the two are
' independent, so changing the node's Text does not change GraphTitle.
Imports Welvevik.VB.Comments
Imports Welvevik.VB.Comments.VBXmlCommentAttribute

<VBXmlCommentAttribute("Creates a Node to be added to a TreeView control whose nodes will be ViewNodes...", _
    "View node will be a treeNode with additional ViewItem informations...")> _
Public Class ViewNode
    Inherits TreeNode


    Private _editorName As enumEditorNames
    Private _category As enumCategory
    Private _guid As Guid
    Private _GraphTitle As String


    Public Property EditorName() As enumEditorNames
        Get
            Return _editorName
        End Get
        Set(ByVal Value As enumEditorNames)
            _editorName = Value
        End Set
    End Property

    Public Property Category() As enumCategory
        Get
            Return _category
        End Get
        Set(ByVal Value As enumCategory)
            _category = Value
        End Set
    End Property

    Public Property GUID() As Guid
        Get
            Return _guid
        End Get
        Set(ByVal Value As Guid)
            _guid = Value
        End Set
    End Property

    Public Property GraphTitle() As String
        Get
            Return _GraphTitle
        End Get
        Set(ByVal Value As String)
            _GraphTitle = Value
        End Set
    End Property

    ''' <summary>
    ''' The base constructor sets Text to viewName before the extra fields are filled.
    ''' </summary>
    Public Sub New(ByVal editor As enumEditorNames, ByVal category As enumCategory, ByVal GlobalUniqueID As Guid, ByVal viewName As String)
        MyBase.New(viewName)
        _editorName = editor
        _category = category
        _guid = GlobalUniqueID
        _GraphTitle = viewName
    End Sub

End Class
