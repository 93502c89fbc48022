' User control that shows one DM either as a list view or as a grid view. Both views are docked to
' fill panelEditor and stacked, and the radio buttons choose which one is in front. Each view
' raises EventDistProportionChanged, and the handler refreshes the other view, which keeps both in
' step after an edit in either. As an IToolBarButtons host it enables only Edit and Save. Its Edit
' and Save handlers forward to the grid view and then raise UpdateToolbarButtonsEnability so the
' toolbar re-reads the properties.
Imports System.Threading
Imports Interfaces
Imports StringUtilities

Public Class ctrDMListGrid
    Implements IToolBarButtons

    ''' <summary>
    ''' These backing fields are set once in the constructor and exposed read-only below.
    ''' </summary>
    Dim _distMatrixName As String
    Dim _distMatrixId As Short
    Dim _distMatrixStructureId As Short
    Friend WithEvents dmListView As ucListView

    Public ReadOnly Property DistMatrixName() As String
        Get
            Return _distMatrixName
        End Get
    End Property

    Public ReadOnly Property DistMatrixID() As Short
        Get
            Return _distMatrixId
        End Get
    End Property

    Public ReadOnly Property DistMatrixStructureID() As Short
        Get
            Return _distMatrixStructureId
        End Get
    End Property

    Private dmGridView As ucGridView
    Private Shared _instance As ctrDMListGrid


    ''' <summary>
    ''' Set in the constructor from the caller's flag. Both views are given this control as their
    ''' constructor argument.
    ''' </summary>
    Public targetProject As Boolean


    Public Sub New(ByVal distMatrixId As Short, ByVal distMatrixName As String, ByVal distMatrixStructureId As Short, ByVal targetProject As Boolean)
        Thread.CurrentThread.CurrentUICulture = ci
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _distMatrixName = distMatrixName
        _distMatrixStructureId = distMatrixStructureId
        _distMatrixId = distMatrixId
        Me.targetProject = targetProject

        ' Both views receive Me and are added to the same panel. Each view's change event is wired
        ' to the other view's refresh, and dropping either AddHandler would let one view go stale
        ' after edits in the other.
        Me.dmListView = New ucListView(Me)
        Me.panelEditor.Controls.Add(Me.dmListView)
        AddHandler Me.dmListView.EventDistProportionChanged, AddressOf UpdateGridView
        Me.dmListView.Dock = DockStyle.Fill

        Me.dmGridView = New ucGridView(Me)
        Me.panelEditor.Controls.Add(Me.dmGridView)
        AddHandler Me.dmGridView.EventDistProportionChanged, AddressOf UpdateListView
        Me.dmGridView.Dock = DockStyle.Fill

        ' The caption is the name passed in. Selecting rbtnList makes the list view the starting
        ' choice.
        Me.Text = distMatrixName
        Me.Dock = DockStyle.Fill
        Me.rbtnList.Select()

    End Sub

    ''' <summary>
    ''' Both radio buttons fire CheckedChanged on a switch, but only the one turning Checked brings
    ''' its view forward.
    ''' </summary>
    Private Sub rbtnList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnList.CheckedChanged
        If rbtnList.Checked = True Then
            dmListView.BringToFront()
        End If

    End Sub

    Private Sub rbtnGrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbtnGrid.CheckedChanged
        If rbtnGrid.Checked = True Then
            dmGridView.BringToFront()
        End If
    End Sub

    ''' <summary>
    ''' Edit and Save always act on the grid view, whichever view is in front. Each then raises the
    ''' event so the toolbar re-queries Save, which reads the grid's btnSave.
    ''' </summary>
    Private Sub HandleUCGridVU_Edit()
        dmGridView.HandleEditClicking()
        RaiseEvent UpdateToolbarButtonsEnability()
    End Sub

    Private Sub HandleUCGridVU_Save()
        dmGridView.HandleSaveClicking()
        RaiseEvent UpdateToolbarButtonsEnability()
    End Sub

    ''' <summary>
    ''' Runs when the list view reports a change, so the grid shows the new value.
    ''' </summary>
    Private Sub UpdateGridView()
        dmGridView.UpdateDistMatrixValue()
    End Sub

    ''' <summary>
    ''' Runs when the grid view reports a change, so the list shows the new value.
    ''' </summary>
    Private Sub UpdateListView()
        dmListView.UpdateDistMatrixValue()
    End Sub

    Public Event UpdateToolbarButtonsEnability() Implements IToolBarButtons.UpdateToolbarButtonsEnability

    Public ReadOnly Property Open() As Boolean Implements IToolBarButtons.Open
        Get

            Return False

        End Get

    End Property

    ''' <summary>
    ''' Mirrors the grid view's btnSave.Enabled, so the toolbar Save tracks the grid's own save
    ''' button.
    ''' </summary>
    Public ReadOnly Property Save() As Boolean Implements IToolBarButtons.Save
        Get

            Return Me.dmGridView.btnSave.Enabled

        End Get

    End Property

    Public ReadOnly Property [New]() As Boolean Implements IToolBarButtons.[New]
        Get

            Return False

        End Get

    End Property

    Public ReadOnly Property NewFolder() As Boolean Implements IToolBarButtons.NewFolder
        Get

            Return False

        End Get

    End Property

    ''' <summary>
    ''' Edit is the only property that is always True; Save is the only one that varies.
    ''' </summary>
    Public ReadOnly Property Edit() As Boolean Implements IToolBarButtons.Edit
        Get

            Return True

        End Get

    End Property

    Public ReadOnly Property Remove() As Boolean Implements IToolBarButtons.Remove
        Get

            Return False

        End Get

    End Property

    Public ReadOnly Property Rename() As Boolean Implements IToolBarButtons.Rename
        Get

            Return False

        End Get

    End Property

    Public ReadOnly Property Copy() As Boolean Implements IToolBarButtons.Copy
        Get

            Return False

        End Get

    End Property

    Public ReadOnly Property Graph() As Boolean Implements IToolBarButtons.Graph
        Get

            Return False

        End Get

    End Property

    Public ReadOnly Property Reset() As Boolean Implements IToolBarButtons.Reset
        Get

            Return False

        End Get

    End Property

    ''' <summary>
    ''' Tooltips are empty for disabled buttons. TTSave and TTEdit return fixed English text rather
    ''' than a string resource.
    ''' </summary>
    Public ReadOnly Property TTOpen() As String Implements IToolBarButtons.TTOpen
        Get

            Return ""

        End Get

    End Property

    Public ReadOnly Property TTSave() As String Implements IToolBarButtons.TTSave
        Get

            Return "Save"

        End Get

    End Property

    Public ReadOnly Property TTNew() As String Implements IToolBarButtons.TTNew
        Get

            Return ""

        End Get

    End Property

    Public ReadOnly Property TTNewFolder() As String Implements IToolBarButtons.TTNewFolder
        Get

            Return ""

        End Get

    End Property

    Public ReadOnly Property TTEdit() As String Implements IToolBarButtons.TTEdit
        Get

            Return "Edit"

        End Get

    End Property

    Public ReadOnly Property TTRemove() As String Implements IToolBarButtons.TTRemove
        Get

            Return ""

        End Get

    End Property

    Public ReadOnly Property TTRename() As String Implements IToolBarButtons.TTRename
        Get

            Return ""

        End Get

    End Property

    Public ReadOnly Property TTCopy() As String Implements IToolBarButtons.TTCopy
        Get

            Return ""

        End Get

    End Property

    Public ReadOnly Property TTGraph() As String Implements IToolBarButtons.TTGraph
        Get

            Return ""

        End Get

    End Property

    Public ReadOnly Property TTReset() As String Implements IToolBarButtons.TTReset
        Get

            Return ""

        End Get

    End Property

    ''' <summary>
    ''' Handlers for buttons whose properties return False are empty. Only SaveHandler and
    ''' EditHandler do work.
    ''' </summary>
    Public Sub OpenHandler(ByVal o As Object, ByVal e As EventArgs) Implements IToolBarButtons.OpenHandler
    End Sub

    Public Sub SaveHandler(ByVal o As Object, ByVal e As EventArgs) Implements IToolBarButtons.SaveHandler
        HandleUCGridVU_Save()
    End Sub

    Public Sub NewHandler(ByVal o As Object, ByVal e As EventArgs) Implements IToolBarButtons.NewHandler
    End Sub

    Public Sub NewFolderHandler(ByVal o As Object, ByVal e As EventArgs) Implements IToolBarButtons.NewFolderHandler
    End Sub

    Public Sub EditHandler(ByVal o As Object, ByVal e As EventArgs) Implements IToolBarButtons.EditHandler
        HandleUCGridVU_Edit()
    End Sub

    Public Sub [RemoveHandler](ByVal o As Object, ByVal e As EventArgs) Implements IToolBarButtons.[RemoveHandler]
    End Sub

    Public Sub RenameHandler(ByVal o As Object, ByVal e As EventArgs) Implements IToolBarButtons.RenameHandler
    End Sub

    Public Sub CopyHandler(ByVal o As Object, ByVal e As EventArgs) Implements IToolBarButtons.CopyHandler
    End Sub

    Public Sub GraphHandler(ByVal o As Object, ByVal e As EventArgs) Implements IToolBarButtons.GraphHandler
    End Sub

    Public Sub ResetHandler(ByVal sender As Object, ByVal e As EventArgs) Implements IToolBarButtons.ResetHandler
    End Sub
End Class
