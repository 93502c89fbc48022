' An editor that takes the toolbox toolbar: which buttons it supports, their tool tips and their handlers.
Public Interface IToolBarButtons
    ''' <summary>
    ''' Ten buttons each have three members, kept in the same order: a Boolean property, then a TT
    ''' string property holding its tool tip, then a handler.
    ''' </summary>
    Event UpdateToolbarButtonsEnability()
    ReadOnly Property Open() As Boolean
    ReadOnly Property Save() As Boolean
    ''' <summary>
    ''' New is a Visual Basic keyword, so it is bracketed to serve as a property name.
    ''' </summary>
    ReadOnly Property [New]() As Boolean
    ReadOnly Property NewFolder() As Boolean
    ReadOnly Property Edit() As Boolean
    ReadOnly Property Remove() As Boolean
    ReadOnly Property Rename() As Boolean
    ReadOnly Property Copy() As Boolean
    ReadOnly Property Graph() As Boolean
    ReadOnly Property Reset() As Boolean
    ''' <summary>
    ''' The tool-tip properties follow the same order as the Boolean properties above.
    ''' </summary>
    ReadOnly Property TTOpen() As String
    ReadOnly Property TTSave() As String
    ReadOnly Property TTNew() As String
    ReadOnly Property TTNewFolder() As String
    ReadOnly Property TTEdit() As String
    ReadOnly Property TTRemove() As String
    ReadOnly Property TTRename() As String
    ReadOnly Property TTCopy() As String
    ReadOnly Property TTGraph() As String
    ReadOnly Property TTReset() As String
    ''' <summary>
    ''' Each handler has the (Object, EventArgs) shape of EventHandler, so AddHandler can attach it
    ''' straight to a button's Click event.
    ''' </summary>
    Sub OpenHandler(ByVal o As Object, ByVal e As EventArgs)
    Sub SaveHandler(ByVal o As Object, ByVal e As EventArgs)
    Sub NewHandler(ByVal o As Object, ByVal e As EventArgs)
    Sub NewFolderHandler(ByVal o As Object, ByVal e As EventArgs)
    Sub EditHandler(ByVal o As Object, ByVal e As EventArgs)
    ''' <summary>
    ''' RemoveHandler is a Visual Basic keyword, so it is bracketed to serve as a method name.
    ''' </summary>
    Sub [RemoveHandler](ByVal o As Object, ByVal e As EventArgs)
    Sub RenameHandler(ByVal o As Object, ByVal e As EventArgs)
    Sub CopyHandler(ByVal o As Object, ByVal e As EventArgs)
    Sub GraphHandler(ByVal o As Object, ByVal e As EventArgs)
    Sub ResetHandler(ByVal o As Object, ByVal e As EventArgs)
End Interface
