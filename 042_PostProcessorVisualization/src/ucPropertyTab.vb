' A user control for editing one graph's settings: its title, the axis titles and value, a
' description, the chart type and whether the graph belongs to this project only. Each setting
' lives in a private field that mirrors a text box, the combo box or the radio buttons. Each
' control's change handler copies its value into the field and raises eventPropertyModified so the
' host can react. The combo box shows a localized name for each Gallery value, and
' TranslatedGraphTypeLookup maps that name back to the enum. When editing, the IViewMaker
' constructor first runs the parameterless one, then loads the saved settings into the fields, and
' displayFeedBackReport pushes them onto the controls.
Imports System.Threading

Public Class ucPropertyTab
    Inherits System.Windows.Forms.UserControl
    Public Event eventPropertyModified()
    Private _graphTitle As String
    Private _xAxisTitle As String
    Private _xAxisValue As String
    Private _yAxisTitle As String
    Private _description As String
    ''' <summary>
    ''' Holds the chosen chart type. It is written by the graphType setter, by
    ''' cmbGraphType_TextChanged and when earlier settings are loaded.
    ''' </summary>
    Private _graphtype As SoftwareFX.ChartFX.Gallery
    Private _madeForThisProjectOnly As Boolean

    Public ReadOnly Property graphTitle() As String
        Get
            Return _graphTitle
        End Get
    End Property

    Public ReadOnly Property xAxisTitle() As String
        Get
            Return _xAxisTitle
        End Get
    End Property

    Public ReadOnly Property xAxisValue() As String
        Get
            Return _xAxisValue
        End Get
    End Property

    Public ReadOnly Property yAxisTitle() As String
        Get
            Return _yAxisTitle
        End Get
    End Property

    Public ReadOnly Property description() As String
        Get
            Return _description
        End Get
    End Property

    Public Property graphType() As SoftwareFX.ChartFX.Gallery
        Get
            Return _graphtype

        End Get
        Set(ByVal value As SoftwareFX.ChartFX.Gallery)
            cmbGraphType.SelectedItem = value

            cmbGraphType.SelectedText = CInt(value)
            ' The combo items are translated strings, so an enum value is not among them. The Text
            ' assignment below is what makes the visible choice match value.
            cmbGraphType.SelectedIndex = cmbGraphType.Items.IndexOf(value)
            'This is not sufficient. I checked the indexes (inspecting chartfx.Gallery) and they are different from those of the combobox cmbGraphType (0 a 5!!!)
            'If we just change cmbGraphType.SelectedItem= it will work if we added them in the same order. But better be safe.
            cmbGraphType.Text = StringUtilities.GetStringResource("PostVisChartfxGraphType" & value.ToString)
            _graphtype = value
            RaiseEvent eventPropertyModified()
        End Set
    End Property

    Public ReadOnly Property madeForThisProjectOnly() As Boolean
        Get
            Return _madeForThisProjectOnly
        End Get
    End Property

    ''' <summary>
    ''' Empties the text fields and their boxes. _madeForThisProjectOnly and the radio buttons are
    ''' left as they are.
    ''' </summary>
    Public Sub initialize()
        Me._graphTitle = ""
        Me._xAxisValue = ""
        Me._xAxisTitle = ""
        Me._yAxisTitle = ""
        Me._description = ""
        Me._graphTitle = ""

        Me.txtDescription.Text = Me._description
        Me.txtGraphTitle.Text = Me._graphTitle
        Me.txtXAxisTitle.Text = Me._xAxisTitle
        Me.txtXAxisValue.Text = Me._xAxisTitle
        Me.txtYAxisTitle.Text = Me._yAxisTitle
        ' Items(0) is the first value in Enum.GetValues order, because the constructor adds items
        ' in that order. Setting Text fires cmbGraphType_TextChanged, which stores the matching
        ' Gallery value in _graphtype.
        Me.cmbGraphType.Text = cmbGraphType.Items(0)
    End Sub

    ''' <summary>
    ''' Fields are filled first, then copied onto the controls. The controls' handlers then write
    ''' the same values back and raise eventPropertyModified.
    ''' </summary>
    Private Sub loadPrevSettings(ByVal prevIVUSettings As IViewMaker)
        Me._graphTitle = prevIVUSettings.title
        Me._xAxisValue = prevIVUSettings.graphXAxisValue
        Me._xAxisTitle = prevIVUSettings.graphXAxisTitle
        Me._yAxisTitle = prevIVUSettings.graphYAxisTitle
        Me._description = prevIVUSettings.description
        Me._graphtype = prevIVUSettings.graphtype
        Me._madeForThisProjectOnly = prevIVUSettings.madeForThisProjOnly
        Me.displayFeedBackReport()
    End Sub

    Public Sub New()
        ' The UI culture is set before InitializeComponent and before the resource lookups below.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        InitializeComponent()
        ' The dictionary is created only after InitializeComponent. Combo text changes fired
        ' during designer setup are therefore skipped by the Nothing check in
        ' cmbGraphType_TextChanged.
        Me.TranslatedGraphTypeLookup = New Dictionary(Of String, SoftwareFX.ChartFX.Gallery)
        Dim item As SoftwareFX.ChartFX.Gallery
        Dim translatedText As String
        For Each item In [Enum].GetValues(GetType(SoftwareFX.ChartFX.Gallery))
            translatedText = StringUtilities.GetStringResource("PostVisChartfxGraphType" & item.ToString)
            ' If two enum members had the same translated text, Add would throw, because
            ' dictionary keys must be unique.
            Me.TranslatedGraphTypeLookup.Add(translatedText, item)
            Me.cmbGraphType.Items.Add(translatedText)
        Next

        Me._madeForThisProjectOnly = False
    End Sub


    Public Sub New(ByVal prevIVUSettings As IViewMaker)
        'It's called when editing, not when adding a new graph
        Me.New()
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        ' The radio buttons are set here and again by loadPrevSettings through
        ' displayFeedBackReport. Their CheckedChanged handlers overwrite the field each time.
        Me._madeForThisProjectOnly = prevIVUSettings.madeForThisProjOnly
        Me.rdiAllProjectsNo.Checked = Me._madeForThisProjectOnly
        Me.rdiAllProjectsYes.Checked = Not Me._madeForThisProjectOnly
        loadPrevSettings(prevIVUSettings)
    End Sub

    ''' <summary>
    ''' Copies every field onto its control; assigning a control can fire its handler, which copies
    ''' the value back and raises eventPropertyModified. Any exception is shown in a message box
    ''' instead of reaching the caller.
    ''' </summary>
    Public Sub displayFeedBackReport()
        Dim errMsg As String = ""

        Try
            Me.txtGraphTitle.Text = Me._graphTitle

            Me.txtXAxisTitle.Text = Me._xAxisTitle
            Me.txtXAxisValue.Text = Me._xAxisValue

            Me.txtYAxisTitle.Text = Me._yAxisTitle

            Me.txtDescription.Text = Me._description

            Me.cmbGraphType.Text = StringUtilities.GetStringResource("PostVisChartfxGraphType" & Me.graphType.ToString())

            Me.rdiAllProjectsNo.Checked = Me._madeForThisProjectOnly
            Me.rdiAllProjectsYes.Checked = Not Me._madeForThisProjectOnly
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringUtilities.GetStringResource("DisplayFeedBackReportNoParam"))
        End Try


    End Sub

    ''' <summary>
    ''' Stores the chart values in the fields and raises eventPropertyModified once. It then calls
    ''' displayFeedBackReport, and the control handlers that fires may raise the event again.
    ''' </summary>
    Public Sub displayFeedBackReport(ByVal graphTitle As String, _
                                        ByVal gridTitle As String, _
                                        ByVal xAxisTitle As String, _
                                        ByVal xAxisValue As String, _
                                        ByVal yAxisTitle As String, _
                                        ByVal desc As String, _
                                        ByVal colWidth As Integer, _
                                        ByVal graphType As SoftwareFX.ChartFX.Gallery, _
                                        ByVal madeForThisProjectOnly As Boolean, _
                                        ByVal filterApplied As Boolean)
        Dim errMsg As String = ""
        Try
            _graphTitle = graphTitle

            _xAxisTitle = xAxisTitle
            _xAxisValue = xAxisValue
            _yAxisTitle = yAxisTitle

            _description = desc

            _graphtype = graphType

            RaiseEvent eventPropertyModified()

            displayFeedBackReport()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, StringUtilities.GetStringResource("DisplayFeedBackReportParam"))
        End Try


    End Sub

    ''' <summary>
    ''' An invalid title never reaches _graphTitle, so graphTitle keeps the last valid value while
    ''' the box shows the invalid text with an error mark.
    ''' </summary>
    Private Sub txtGraphTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGraphTitle.TextChanged
        If viewName.Valid(txtGraphTitle.Text) Then
            Me._graphTitle = txtGraphTitle.Text
            errorProvider.SetError(txtGraphTitle, String.Empty)
            RaiseEvent eventPropertyModified()
        Else
            errorProvider.SetError(txtGraphTitle, viewName.InvalidNameErrorMessage)
        End If
    End Sub

    ''' <summary>
    ''' The axis and description boxes accept any text without checks.
    ''' </summary>
    Private Sub txtXAxisValue_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtXAxisValue.TextChanged
        Me._xAxisValue = txtXAxisValue.Text
        RaiseEvent eventPropertyModified()
    End Sub

    Private Sub txtXAxisTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtXAxisTitle.TextChanged
        Me._xAxisTitle = txtXAxisTitle.Text
        RaiseEvent eventPropertyModified()
    End Sub

    Private Sub txtYAxisTitle_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtYAxisTitle.TextChanged
        Me._yAxisTitle = txtYAxisTitle.Text
        RaiseEvent eventPropertyModified()
    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        Me._description = txtDescription.Text
        RaiseEvent eventPropertyModified()
    End Sub

    ''' <summary>
    ''' In both radio handlers the field is set to whether rdiAllProjectsNo is checked.
    ''' </summary>
    Private Sub rdiAllProjectsNo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdiAllProjectsNo.CheckedChanged
        Me._madeForThisProjectOnly = rdiAllProjectsNo.Checked
        RaiseEvent eventPropertyModified()
    End Sub

    Private Sub rdiAllProjectsYes_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdiAllProjectsYes.CheckedChanged
        Me._madeForThisProjectOnly = rdiAllProjectsNo.Checked
        RaiseEvent eventPropertyModified()
    End Sub

    ''' <summary>
    ''' Controls are cleared before the fields. The fields are then set directly, so _graphTitle
    ''' ends up empty even if viewName rejects empty text. The graph type is left unchanged, and the
    ''' event is raised at the end whether or not anything changed.
    ''' </summary>
    Public Sub clearAll()
        Me.txtDescription.Text = ""
        Me.txtGraphTitle.Text = ""
        Me.txtXAxisTitle.Text = ""
        Me.txtXAxisValue.Text = ""
        Me.txtYAxisTitle.Text = ""

        Me.rdiAllProjectsNo.Checked = False
        Me.rdiAllProjectsYes.Checked = True


        Me._description = ""
        Me._graphTitle = ""
        Me._xAxisTitle = ""
        Me._xAxisValue = ""
        Me._yAxisTitle = ""
        Me._madeForThisProjectOnly = False


        RaiseEvent eventPropertyModified()
    End Sub

    ''' <summary>
    ''' Maps each translated chart-type name to its Gallery value. It is filled only in the
    ''' parameterless constructor.
    ''' </summary>
    Private TranslatedGraphTypeLookup As Dictionary(Of String, SoftwareFX.ChartFX.Gallery)

    Private Sub cmbGraphType_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbGraphType.TextChanged
        If Not IsNothing(TranslatedGraphTypeLookup) Then
            ' Text that is not an exact translated name, such as free or partly typed text, leaves
            ' _graphtype unchanged and raises nothing.
            If TranslatedGraphTypeLookup.ContainsKey(cmbGraphType.Text) Then
                Me._graphtype = TranslatedGraphTypeLookup(cmbGraphType.Text)
                RaiseEvent eventPropertyModified()
            End If
        End If
    End Sub

    Private Sub txtGraphTitle_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtGraphTitle.Validated
        ' Checks the title again when focus leaves the box, so an invalid title still shows its
        ' error even if the text did not change after it was set.
        If Not viewName.Valid(txtGraphTitle.Text) Then
            errorProvider.SetError(txtGraphTitle, viewName.InvalidNameErrorMessage)
        End If
    End Sub
End Class
