''' <summary>
''' Hosts the summary and graph views, both filling pnlContainer. The radio buttons choose which
''' view is in front and visible.
''' </summary>
Public Class ctrInventoyEditor
    Implements Interfaces.IToolBarButtons

    Public Sub New()
        MyBase.New()

        ' Setting the UI culture here, before InitializeComponent, makes the designer setup and
        ' the GetStringResource call below run under the culture held in StringUtilities.ci. The
        ' setting applies to the whole current thread, not only to this control.
        System.Threading.Thread.CurrentThread.CurrentUICulture = _
            Global.Global.StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Try
            ' The summary view is built first because the graph view takes it in its constructor.
            _summaryVU = New ucInventoryEditor(False)
            ' Both views are docked to fill pnlContainer, so they take the same area. Z-order
            ' alone decides which one the user sees.
            _summaryVU.Dock = DockStyle.Fill
            ' WinForms gives a newly added control the back-most z-order, so the graph view added
            ' below starts behind this one.
            pnlContainer.Controls.Add(_summaryVU)

            ' The graph view gets this same summary instance rather than a new one, so both views
            ' work from one editor object.
            _graphVU = New ucInventoryGraph(_summaryVU)
            _graphVU.Dock = DockStyle.Fill
            pnlContainer.Controls.Add(_graphVU)

            ' The caption comes from the string resources by key, so it follows the culture set at
            ' the top of the constructor.
            Me.Text = Global.Global.StringUtilities.GetStringResource("clasIEinventoryEditor")
            ' Checking this fires rdiGraph_checkChanged, which brings the graph view to the front.
            ' Without it the summary view, added first, would show.
            Me.rdiGraph.Checked = True
            ' Select moves keyboard focus to the graph radio button, which matches the view just
            ' brought to the front.
            Me.rdiGraph.Select()
        Catch ex As Exception
            ' Any failure in building the views is logged and swallowed, so the constructor still
            ' returns. Views added to the panel before the failure stay there.
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub

    ''' <summary>
    ''' This event carries no arguments. A listener that needs the changed data must fetch it from
    ''' the views itself.
    ''' </summary>
    Public Event EventInventoryDatasetChanged()
    ''' <summary>
    ''' WithEvents is what lets the Handles clause on NotifyDatasetChanged bind to this field.
    ''' Assigning a different instance to it rewires that handler to the new object.
    ''' </summary>
    Private WithEvents _summaryVU As ucInventoryEditor
    ''' <summary>
    ''' This field is not declared WithEvents, so no Handles clause in this class can react to
    ''' events from the graph view.
    ''' </summary>
    Private _graphVU As ucInventoryGraph

#Region "DatasetChanged"

    ''' <summary>
    ''' Only the summary view is declared WithEvents, so only its updates are passed on to
    ''' listeners.
    ''' </summary>
    Private Sub NotifyDatasetChanged() Handles _summaryVU.DatesetIsUpdated
        ' This relays the summary view's DatesetIsUpdated notification under this control's own
        ' event name, so outside code listens here and never to the inner view.
        RaiseEvent EventInventoryDatasetChanged()

    End Sub


#End Region
#Region " Toolbar Buttons Interface"
    Public Event UpdateToolbarButtonsEnability() Implements Interfaces.IToolBarButtons.UpdateToolbarButtonsEnability
    Public ReadOnly Property Open() As Boolean Implements Interfaces.IToolBarButtons.Open
        Get

        End Get
    End Property
    Public ReadOnly Property Edit() As Boolean Implements Interfaces.IToolBarButtons.Edit
        Get

        End Get
    End Property
    Public ReadOnly Property Copy() As Boolean Implements Interfaces.IToolBarButtons.Copy
        Get

        End Get
    End Property
    Public ReadOnly Property Graph() As Boolean Implements Interfaces.IToolBarButtons.Graph
        Get

        End Get
    End Property
    Public ReadOnly Property Save() As Boolean Implements Interfaces.IToolBarButtons.Save
        Get

        End Get
    End Property
    Public ReadOnly Property [New]() As Boolean Implements Interfaces.IToolBarButtons.[New]
        Get

        End Get
    End Property
    Public ReadOnly Property NewFolder() As Boolean Implements Interfaces.IToolBarButtons.NewFolder
        Get

        End Get
    End Property
    Public ReadOnly Property Remove() As Boolean Implements Interfaces.IToolBarButtons.Remove
        Get

        End Get
    End Property
    Public ReadOnly Property Rename() As Boolean Implements Interfaces.IToolBarButtons.Rename
        Get

        End Get
    End Property
    Public ReadOnly Property Reset() As Boolean Implements Interfaces.IToolBarButtons.Reset
        Get

        End Get
    End Property
    Public ReadOnly Property TTOpen() As String Implements Interfaces.IToolBarButtons.TTOpen
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TTEdit() As String Implements Interfaces.IToolBarButtons.TTEdit
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TTCopy() As String Implements Interfaces.IToolBarButtons.TTCopy
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TTGraph() As String Implements Interfaces.IToolBarButtons.TTGraph
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TTSave() As String Implements Interfaces.IToolBarButtons.TTSave
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TTNew() As String Implements Interfaces.IToolBarButtons.TTNew
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TTNewFolder() As String Implements Interfaces.IToolBarButtons.TTNewFolder
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TTRemove() As String Implements Interfaces.IToolBarButtons.TTRemove
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TTRename() As String Implements Interfaces.IToolBarButtons.TTRename
        Get
            Return ""
        End Get
    End Property
    Public ReadOnly Property TTReset() As String Implements Interfaces.IToolBarButtons.TTReset
        Get
            Return ""
        End Get
    End Property
    Public Sub OpenHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.OpenHandler

    End Sub
    Public Sub SaveHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.SaveHandler

    End Sub
    Public Sub NewHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.NewHandler

    End Sub
    Public Sub NewFolderHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.NewFolderHandler

    End Sub
    Public Sub EditHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.EditHandler

    End Sub
    Public Sub RenameHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.RenameHandler

    End Sub
    Public Sub [RemoveHandler](ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.[RemoveHandler]

    End Sub
    Public Sub CopyHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.CopyHandler

    End Sub
    Public Sub GraphHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.GraphHandler

    End Sub
    Public Sub ResetHandler(ByVal sender As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.ResetHandler

    End Sub
#End Region

#Region "Internal Events"
    ''' <summary>
    ''' CheckedChanged also fires when the button is cleared. The Checked test ignores that case, so
    ''' only the newly checked button changes the view.
    ''' </summary>
    Private Sub rdiGraph_checkChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdiGraph.CheckedChanged
        ' This handler also runs once during the constructor, when rdiGraph.Checked is set to True
        ' there.
        If rdiGraph.Checked Then
            ' BringToFront moves the graph view to the top of pnlContainer's z-order. Since both
            ' views fill the panel, the graph view then hides the summary view.
            _graphVU.BringToFront()
        End If
    End Sub

    Private Sub rdiSummary_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdiSummary.CheckedChanged
        ' This is the same Checked guard as in the graph handler, so clearing rdiSummary does
        ' nothing here.
        If rdiSummary.Checked Then
            ' This puts the summary view on top of the graph view. The graph view stays loaded in
            ' the panel, only hidden behind it, so switching back needs no rebuild.
            _summaryVU.BringToFront()

        End If
    End Sub


#End Region
End Class
