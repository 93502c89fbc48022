''' <summary>
''' Hosts two disturbance-event views for a set of disturbance group scenario IDs, stacked in one
''' panel, with radio buttons choosing which one is on top. The constructor stores the IDs, builds
''' both views, titles the form from the IDs and selects the graph. The IDs and both views live in
''' Shared fields, so every instance shares them, the most recently built form replaces them, and
''' the Shared refresh method can reach the views without a form reference. The toolbar interface
''' enables only New and Edit, and both are routed to the summary view.
''' </summary>
Public Class ctrGraphSummary
    Implements Interfaces.IToolBarButtons

    ''' <summary>
    ''' Each entry of distGroupScnIDs is converted to Integer by the For Each below, so the list
    ''' must hold integer values.
    ''' </summary>
    Public Sub New(ByVal distGroupScnIDs As ArrayList)
        ' Set before InitializeComponent so that localized designer resources and later
        ' GetStringResource lookups use this culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' This field is Shared, so building a second form overwrites the IDs seen through the
        ' first.
        DisturbanceGroupScenarioIDs = distGroupScnIDs

        ' Each view is built in its own Try, so if one fails the other is still added. Because the
        ' field is Shared and is assigned only after construction succeeds, a failure leaves the
        ' value from any earlier form in place.
        Try
            _deeGraphVU = New ucDisturbanceAssumptionSummaryGraph
            _deeGraphVU.Dock = System.Windows.Forms.DockStyle.Fill
            pnlContainer.Controls.Add(_deeGraphVU)
        Catch ex As Exception
            Logger.Log.WriteLine(GetStringResource("ErrorLaunchDeeSummaryGraph"))
            Logger.Log.WriteLine(ex.ToString)
        End Try

        Try
            _deeSummaryVU = New ucDEventsSummary
            _deeSummaryVU.Dock = System.Windows.Forms.DockStyle.Fill
            pnlContainer.Controls.Add(_deeSummaryVU)
        Catch ex As Exception
            Logger.Log.WriteLine(GetStringResource("ErrorLaunchEventViewer"))
            Logger.Log.WriteLine(ex.ToString)
        End Try

        Try
            ' For IDs {3, 7} the loop builds the resource text, then a space, then "3, 7, ".
            Dim tText As String = GetStringResource("DistEventAssumptions") + " "
            For Each dgScnID As Integer In distGroupScnIDs
                tText &= CStr(dgScnID)
                tText &= ", "
            Next
            ' Removing the last comma and appending a bracket turns "3, 7, " into "3, 7 ]". With
            ' an empty list there is no comma, so LastIndexOf returns -1 and Remove throws. The
            ' Catch then logs the error, and the title and the radio selection below are skipped.
            Me.Text = tText.Remove(tText.LastIndexOf(","), 1) & "]"

            ' Checking the radio raises rdiGraph.CheckedChanged, which brings the graph in front
            ' of the summary, because both are docked Fill in the same panel.
            Me.rdiGraph.Checked = True
            Me.rdiGraph.Select()
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Both views fill pnlContainer, so the view that is visible is chosen only by z-order.
    ''' </summary>
    Private Sub rbtnList_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdiGraph.CheckedChanged
        If Not IsNothing(_deeGraphVU) And Me.rdiGraph.Checked Then _deeGraphVU.BringToFront()
    End Sub

    Private Sub rbtnGrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdiSummary.CheckedChanged
        If Not IsNothing(_deeSummaryVU) And Me.rdiSummary.Checked Then _deeSummaryVU.BringToFront()
    End Sub

    Private Sub rdiAdvanced_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdiAdvanced.CheckedChanged

    End Sub

    ''' <summary>
    ''' Shared, so other code can read the IDs of the most recently opened summary without holding
    ''' the form.
    ''' </summary>
    Public Shared DisturbanceGroupScenarioIDs As ArrayList

    '-----------------------------------------------------------------------------------------------------

    Private Shared _deeGraphVU As ucDisturbanceAssumptionSummaryGraph
    ''' <summary>
    ''' One pair of views per process, always those of the most recently built form.
    ''' </summary>
    Private Shared _deeSummaryVU As ucDEventsSummary

    ''' <summary>
    ''' Lets code that adds or edits events refresh whichever views exist, with no form instance
    ''' needed. A view whose construction failed is simply skipped.
    ''' </summary>
    Public Shared Sub UpdateDistEventViewForAddingOrEditing()
        If Not (_deeGraphVU Is Nothing) Then
            _deeGraphVU.UpdateDistEventView()
        End If

        If Not (_deeSummaryVU Is Nothing) Then
            _deeSummaryVU.UpdateDistEventView()
        End If
    End Sub

#Region "Toolbar event handling"
    ' Toolbar event handling

    ' this delegate defines how this form will interact with the toolbar
    Public Event UpdateToolbarButtonsEnability As Interfaces.IToolBarButtons.UpdateToolbarButtonsEnabilityEventHandler _
        Implements Interfaces.IToolBarButtons.UpdateToolbarButtonsEnability

    ' Unneeded
    Public ReadOnly Property Open() As Boolean Implements Interfaces.IToolBarButtons.Open
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Only Edit and New return True, matching the only two handlers below that do any work.
    ''' </summary>
    Public ReadOnly Property Edit() As Boolean Implements Interfaces.IToolBarButtons.Edit
        Get
            Return True
        End Get
    End Property

    ' Unneeded
    Public ReadOnly Property Copy() As Boolean Implements Interfaces.IToolBarButtons.Copy
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Graph() As Boolean Implements Interfaces.IToolBarButtons.Graph
        Get
            Return False
        End Get
    End Property

    ' Unneeded
    Public ReadOnly Property Save() As Boolean Implements Interfaces.IToolBarButtons.Save
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property [New]() As Boolean Implements Interfaces.IToolBarButtons.[New]
        Get
            Return True
        End Get
    End Property

    ' Unneeded
    Public ReadOnly Property NewFolder() As Boolean Implements Interfaces.IToolBarButtons.NewFolder
        Get
            Return False
        End Get
    End Property

    ' Unneeded
    Public ReadOnly Property Remove() As Boolean Implements Interfaces.IToolBarButtons.Remove
        Get
            Return False
        End Get
    End Property

    ' Unneeded
    Public ReadOnly Property Rename() As Boolean Implements Interfaces.IToolBarButtons.Rename
        Get
            Return False
        End Get
    End Property

    ' Unneeded
    Public ReadOnly Property Reset() As Boolean Implements Interfaces.IToolBarButtons.Reset
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' All tooltip properties return empty text.
    ''' </summary>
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


    ' The following command handlers handle the Toolbar button clicks
    Public Sub OpenHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.OpenHandler
    End Sub

    Public Sub SaveHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.SaveHandler
    End Sub

    ''' <summary>
    ''' Acts on the summary view even when the graph is in front. If the summary view was never
    ''' built, _deeSummaryVU is Nothing and this call throws.
    ''' </summary>
    Public Sub NewHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.NewHandler
        _deeSummaryVU.AddNewDisturbanceEvent()
    End Sub

    Public Sub NewFolderHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.NewFolderHandler
    End Sub

    Public Sub EditHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.EditHandler
        ' Like NewHandler, this goes through the Shared summary view, so it acts on the most
        ' recently built form's summary.
        _deeSummaryVU.EditSelectedEvent()
    End Sub

    Public Sub RenameHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.RenameHandler
    End Sub

    Public Sub [RemoveHandler](ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.[RemoveHandler]
    End Sub

    Public Sub CopyHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.CopyHandler
    End Sub

    Public Sub GraphHandler(ByVal o As Object, ByVal e As EventArgs) Implements Interfaces.IToolBarButtons.GraphHandler
    End Sub

    Public Sub ResetHandler(ByVal sender As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.ResetHandler
    End Sub

#End Region

End Class
