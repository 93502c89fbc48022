' The growth-curve document's toolbar: Graph opens the volume and carbon previews of the curve, refreshed when its volumes are saved.
Partial Class ucGCDetail
    Implements Interfaces.IToolBarButtons

    Public Event UpdateToolbarButtonsEnability() Implements Interfaces.IToolBarButtons.UpdateToolbarButtonsEnability

    ''' <summary>
    ''' Graph is the only button this document turns on; every other button property returns False.
    ''' </summary>
    Public ReadOnly Property Graph() As Boolean Implements Interfaces.IToolBarButtons.Graph
        Get
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Opens a separate, non-modal window on each click, with the volume preview on the left and
    ''' the carbon preview on the right. Example: a volume preview 400 wide, a carbon preview 300
    ''' wide and a splitter of 4 give a client width of 704, with the height taken from the volume
    ''' preview.
    ''' </summary>
    Public Sub GraphHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.GraphHandler
        Dim volume As New ucVolumePreview()
        Dim carbon As New ucCarbonPreview()
        Dim preview As New Form()
        preview.Text = gbGrowthAndYield.Text
        Dim split As New SplitContainer()
        preview.ClientSize = New Size(volume.Width + carbon.Width + split.SplitterWidth, volume.Height)
        split.Dock = DockStyle.Fill
        preview.Controls.Add(split)
        ' Set after the split is docked in the sized form, so panel 1 is exactly the volume
        ' preview's width.
        split.SplitterDistance = volume.Width
        volume.Dock = DockStyle.Fill
        carbon.Dock = DockStyle.Fill
        split.Panel1.Controls.Add(volume)
        split.Panel2.Controls.Add(carbon)
        ' Kept in a variable so that the very same delegate can be removed when the window closes.
        Dim refresh As GCAgeVolumeModifiedEventHandler = Sub(modified As Boolean)
                                                             volume.PopulateGraph()
                                                             carbon.PopulateGraph()
                                                         End Sub
        AddHandler GCAgeVolumeModified, refresh
        ' Unsubscribing on close stops a closed window's previews from being repopulated and from
        ' being kept alive by the event. Each open window has its own handler.
        AddHandler preview.FormClosed, Sub(sender As Object, args As FormClosedEventArgs) RemoveHandler GCAgeVolumeModified, refresh
        preview.Show()
    End Sub

#Region " Buttons this document does not use "

    Public ReadOnly Property Open() As Boolean Implements Interfaces.IToolBarButtons.Open
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Save() As Boolean Implements Interfaces.IToolBarButtons.Save
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property [New]() As Boolean Implements Interfaces.IToolBarButtons.[New]
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property NewFolder() As Boolean Implements Interfaces.IToolBarButtons.NewFolder
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Edit() As Boolean Implements Interfaces.IToolBarButtons.Edit
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Remove() As Boolean Implements Interfaces.IToolBarButtons.Remove
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Rename() As Boolean Implements Interfaces.IToolBarButtons.Rename
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Copy() As Boolean Implements Interfaces.IToolBarButtons.Copy
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Reset() As Boolean Implements Interfaces.IToolBarButtons.Reset
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' One getter answers all ten tooltip members, each with an empty string.
    ''' </summary>
    Public ReadOnly Property TTOpen() As String Implements Interfaces.IToolBarButtons.TTOpen, Interfaces.IToolBarButtons.TTSave, Interfaces.IToolBarButtons.TTNew, Interfaces.IToolBarButtons.TTNewFolder, Interfaces.IToolBarButtons.TTEdit, Interfaces.IToolBarButtons.TTRemove, Interfaces.IToolBarButtons.TTRename, Interfaces.IToolBarButtons.TTCopy, Interfaces.IToolBarButtons.TTGraph, Interfaces.IToolBarButtons.TTReset
        Get
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' One empty handler serves the nine unused buttons.
    ''' </summary>
    Public Sub OpenHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.OpenHandler, Interfaces.IToolBarButtons.SaveHandler, Interfaces.IToolBarButtons.NewHandler, Interfaces.IToolBarButtons.NewFolderHandler, Interfaces.IToolBarButtons.EditHandler, Interfaces.IToolBarButtons.RemoveHandler, Interfaces.IToolBarButtons.RenameHandler, Interfaces.IToolBarButtons.CopyHandler, Interfaces.IToolBarButtons.ResetHandler
    End Sub

#End Region

End Class
