' Builds the chart form for one or several views, each identified by a Guid, against one or
' several database descriptions. It hands the form's pnlToDisplay panel out through the shared
' GetPanelToDisplay overloads, which are the only way to create it because every constructor is
' private. Each constructor sets the UI culture, builds the designer controls, lays them out with
' initMyGUI, stores the inputs in _ivus and _dbInfos, picks the chart gallery, sets the title, and
' then calls PopulateDataSources and Initialize in that order. The multi-view constructors first
' require that all views share an x-axis data type and a graph type; otherwise they only show an
' explanatory panel. Setup and fill failures are logged and replaced by the error panel, while
' PopulateDataSources failures escape to GetPanelToDisplay.
Imports Console = System.Console
Imports Microsoft.Data.Odbc
Imports System.Data.SqlClient
Imports SoftwareFX.ChartFX
Imports System.Runtime.Remoting
Imports System.Runtime.Remoting.Channels
Imports System.Runtime.Remoting.Channels.Tcp
Imports System.Runtime.Remoting.Channels.Http
Imports System.Runtime.Serialization.Formatters
Imports System.Runtime.Serialization.Formatters.Soap
Imports Welvevik.VB.Comments
Imports System.Threading

Partial Public Class frmChartFX
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Exposes the x-axis column index held in _xAxisColIndex; nothing in these constructors
    ''' assigns it.
    ''' </summary>
    Public ReadOnly Property ColumnIndexOfXAxis() As Integer
        Get
            Return _xAxisColIndex
        End Get
    End Property

    ''' <summary>
    ''' Every view is compared against the data type of the first view, including the first view
    ''' itself. An empty array therefore fails on ivus(0) rather than returning True.
    ''' </summary>
    <VBXmlCommentAttribute("True, if all views have the same xAxis-DataType; False otherwise")> _
    Private Function IVUsRcomparable(ByVal ivus() As Guid) As Boolean
        Dim xAxisDataType As SoftwareFX.ChartFX.DataType
        xAxisDataType = ViewsCollection.GetInstance.Item(ivus(0)).XAxisDataType
        Dim ivu As Guid
        For Each ivu In ivus
            If ViewsCollection.GetInstance.Item(ivu).XAxisDataType <> xAxisDataType Then
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Checks adjacent pairs only, which is enough because equality carries along the chain. For
    ''' types A, A, B, step 0 compares A with A, and step 1 compares A with B and returns False. A
    ''' one-element array skips the loop and returns True.
    ''' </summary>
    Private Function IVUsHaveSameGraphType(ByVal ivus() As Guid) As Boolean
        Dim i As Integer
        For i = 0 To ivus.Length - 2
            If ViewsCollection.GetInstance.Item(ivus(i)).GraphType <> ViewsCollection.GetInstance.Item(ivus(i + 1)).GraphType Then
                Return False
            End If
        Next
        Return True
    End Function

#Region "Constructors"

    ''' <summary>
    ''' Single view on a single database. Setup errors in the first Try do not stop construction, so
    ''' PopulateDataSources and Initialize still run after the error panel has been shown.
    ''' </summary>
    Private Sub New(ByVal ivu As Guid, ByVal dbInfo As DBDesc)
        MyBase.New()

        Try
            ' The culture is set before InitializeComponent so that the designer resources and the
            ' string resources used in initMyGUI load in that culture.
            Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            ' Must follow InitializeComponent, because it docks and fills controls that the
            ' designer creates.
            initMyGUI()

            ' The single inputs are wrapped in one-element arrays, so _ivus and _dbInfos always
            ' hold arrays whichever overload built the form.
            _ivus = New Guid() {ivu}
            _dbInfos = New DBDesc() {dbInfo}

            Try
                ' Both charts use the view's graph type. If the lookup or the assignment throws,
                ' they fall back to line charts, and only a failure of that fallback reaches the
                ' outer handler.
                Me.chartNormal.Gallery = ViewsCollection.GetInstance.Item(ivu).GraphType
                Me.chartPerHectare.Gallery = ViewsCollection.GetInstance.Item(ivu).GraphType
            Catch exc As Exception
                Try
                    Me.chartNormal.Gallery = SoftwareFX.ChartFX.Gallery.Lines
                    Me.chartPerHectare.Gallery = SoftwareFX.ChartFX.Gallery.Lines
                Catch excAgain As Exception
                    Throw excAgain
                End Try
            End Try

            Dim ivus() As Guid
            ivus = New Guid() {ivu}
            Dim dbinfos() As DBDesc = New DBDesc() {dbInfo}

            ' FormTitle takes arrays, so the single view and database are wrapped here too.
            Me.Text = FormTitle(ivus, dbinfos)
        Catch exc As Exception
            ' Logs and switches to the error panel instead of failing, then retries the title on
            ' its own so the returned panel still gets a caption. A failed retry is ignored.
            Logger.Log.WriteLine(exc.Message & vbLf & exc.StackTrace, Logger.EnumModule.LogIcons.Error)
            showPanel(pnlUnforseenError)
            ' gets a title for the form
            Try
                Me.Text = FormTitle(New Guid() {ivu}, New DBDesc() {dbInfo})
            Catch excTitle As Exception
            End Try
        End Try

        Try
            ' This call is not guarded by a local handler. An exception here leaves the
            ' constructor, so Initialize is skipped and GetPanelToDisplay catches it.
            PopulateDataSources(ivu, dbInfo)
        Catch exc As Exception
            Throw exc
        End Try

        ' fill in the grid, the charts and the reports
        Try
            ' Fills the grid, charts and reports. A failure shows the error panel instead of
            ' aborting, so the caller still receives a panel.
            Initialize(ivu, dbInfo)
        Catch exc As Exception
            Logger.Log.WriteLine(exc.Message & vbLf & exc.StackTrace, Logger.EnumModule.LogIcons.Error)
            showPanel(pnlUnforseenError)
            ' gets a title for the form
            Try
                Me.Text = FormTitle(New Guid() {ivu}, New DBDesc() {dbInfo})
            Catch excTitle As Exception
            End Try
        End Try

        'Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Single view compared across several databases. The flow matches the single-database
    ''' constructor, and the dbInfos array is stored as passed.
    ''' </summary>
    Private Sub New(ByVal ivu As Guid, ByVal dbInfos() As DBDesc)
        MyBase.New()

        Try
            Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci

            'This call is required by the Windows Form Designer.
            InitializeComponent()

            initMyGUI()

            _ivus = New Guid() {ivu}
            ' The caller's array reference is kept, not a copy.
            _dbInfos = dbInfos

            Try
                Me.chartNormal.Gallery = ViewsCollection.GetInstance.Item(ivu).GraphType
                Me.chartPerHectare.Gallery = ViewsCollection.GetInstance.Item(ivu).GraphType
            Catch exc As Exception
                Try
                    Me.chartNormal.Gallery = SoftwareFX.ChartFX.Gallery.Lines
                    Me.chartPerHectare.Gallery = SoftwareFX.ChartFX.Gallery.Lines
                Catch excAgain As Exception
                    Throw excAgain
                End Try
            End Try

            Me.Text = FormTitle(New Guid() {ivu}, dbInfos)
        Catch exc As Exception
            Logger.Log.WriteLine(exc.Message & vbLf & exc.StackTrace, Logger.EnumModule.LogIcons.Error)
            showPanel(pnlUnforseenError)
            ' gets a title for the form
            Try
                Me.Text = FormTitle(New Guid() {ivu}, dbInfos)
            Catch excTitle As Exception
            End Try
        End Try

        Try
            PopulateDataSources(ivu, dbInfos)
        Catch exc As Exception
            Throw exc
        End Try

        ' fill in the grid, the charts and the reports
        Try
            Initialize(ivu, dbInfos)
        Catch exc As Exception
            Logger.Log.WriteLine(exc.Message & vbLf & exc.StackTrace, Logger.EnumModule.LogIcons.Error)
            showPanel(pnlUnforseenError)
            ' gets a title for the form
            Try
                Me.Text = FormTitle(New Guid() {ivu}, dbInfos)
            Catch excTitle As Exception
            End Try
        End Try

        'Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Several views on one database. These views can only share the charts if they are comparable,
    ''' so both checks gate all chart setup and data filling.
    ''' </summary>
    Private Sub New(ByVal ivus() As Guid, ByVal dbInfo As DBDesc)
        MyBase.New()

        Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        initMyGUI()

        _ivus = ivus
        _dbInfos = (New DBDesc() {dbInfo})

        ' Called outside any handler, so an unknown Guid or an empty array throws out of the
        ' constructor to GetPanelToDisplay.
        If IVUsRcomparable(ivus) = True Then
            If IVUsHaveSameGraphType(ivus) = True Then
                ' gets a title for the form
                Try
                    Try
                        ' All views have the same graph type at this point, so the first view's
                        ' type stands for the whole set.
                        Me.chartNormal.Gallery = ViewsCollection.GetInstance.Item(ivus(0)).GraphType
                        Me.chartPerHectare.Gallery = ViewsCollection.GetInstance.Item(ivus(0)).GraphType
                    Catch exc As Exception
                        Try
                            Me.chartNormal.Gallery = SoftwareFX.ChartFX.Gallery.Lines
                            Me.chartPerHectare.Gallery = SoftwareFX.ChartFX.Gallery.Lines
                        Catch excAgain As Exception
                            ' Wraps the fallback failure with context. The outer handler then logs
                            ' it and shows the error panel.
                            Throw New Exception("Could not decide on the graph type because of the following exception caught by frmChartFX::New(IVUs(), dbinfos)" & vbCrLf & excAgain.Message)
                        End Try
                    End Try

                    Me.Text = FormTitle(ivus, New DBDesc() {dbInfo})
                Catch exc As Exception
                    Logger.Log.WriteLine(exc.Message & vbLf & exc.StackTrace, Logger.EnumModule.LogIcons.Error)
                    showPanel(pnlUnforseenError)
                Finally
                    ' gets a title for the form
                    Try
                        ' Runs on success as well as on failure, so the title is always
                        ' recomputed. Any error in doing so is swallowed.
                        Me.Text = FormTitle(ivus, New DBDesc() {dbInfo})
                    Catch exc As Exception
                    End Try
                End Try

                Try
                    ' As in the single-view constructors, this failure leaves the constructor.
                    PopulateDataSources(ivus, dbInfo)
                Catch exc As Exception
                    Throw exc
                End Try

                ' fill in the grid, the charts and the reports
                Try
                    Initialize(ivus, dbInfo)
                Catch exc As Exception
                    Logger.Log.WriteLine(exc.Message & vbLf & exc.StackTrace, Logger.EnumModule.LogIcons.Error)
                    showPanel(pnlUnforseenError)
                Finally
                    ' gets a title for the form
                    Try
                        Me.Text = FormTitle(ivus, New DBDesc() {dbInfo})
                    Catch exc As Exception
                    End Try
                End Try
            Else
                ' The views cannot share one chart. Only the explanatory panel is shown, and
                ' PopulateDataSources and Initialize are never called.
                showPanel(pnlDifferentGraphTypes)
            End If
        Else
            ' The x-axis check takes precedence, so views differing in both respects show only
            ' this panel.
            showPanel(pnlDifferentXAxisTypes)
        End If
        'Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' Several views across several databases. This is the same gated flow as the single-database
    ''' variant, with the arrays stored as passed.
    ''' </summary>
    Private Sub New(ByVal ivus() As Guid, ByVal dbInfos() As DBDesc)
        MyBase.New()
        Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        initMyGUI()

        _ivus = ivus
        _dbInfos = dbInfos

        ' Same gate as before: x-axis data types first, then graph types.
        If IVUsRcomparable(ivus) = True Then
            If IVUsHaveSameGraphType(ivus) = True Then
                ' gets a title for the form
                Try
                    Try
                        Me.chartNormal.Gallery = ViewsCollection.GetInstance.Item(ivus(0)).GraphType
                        Me.chartPerHectare.Gallery = ViewsCollection.GetInstance.Item(ivus(0)).GraphType
                    Catch exc As Exception
                        Try
                            Me.chartNormal.Gallery = SoftwareFX.ChartFX.Gallery.Lines
                            Me.chartPerHectare.Gallery = SoftwareFX.ChartFX.Gallery.Lines
                        Catch excAgain As Exception
                            Throw New Exception("Could not decide on the graph type because of the following exception caught by frmChartFX::New(IVUs(), dbinfos())" & vbCrLf & excAgain.Message)
                        End Try
                    End Try

                    Me.Text = FormTitle(ivus, dbInfos)
                Catch exc As Exception
                    Logger.Log.WriteLine(exc.Message & vbLf & exc.StackTrace, Logger.EnumModule.LogIcons.Error)
                    showPanel(pnlUnforseenError)
                Finally
                    ' gets a title for the form
                    Try
                        Me.Text = FormTitle(ivus, dbInfos)
                    Catch exc As Exception
                    End Try
                End Try

                Try
                    ' Receives both arrays unchanged.
                    PopulateDataSources(ivus, dbInfos)
                Catch exc As Exception
                    Throw exc
                End Try

                ' fill in the grid, the charts and the reports
                Try
                    Initialize(ivus, dbInfos)
                Catch exc As Exception
                    Logger.Log.WriteLine(exc.Message & vbLf & exc.StackTrace, Logger.EnumModule.LogIcons.Error)
                    showPanel(pnlUnforseenError)
                Finally
                    ' gets a title for the form
                    Try
                        Me.Text = FormTitle(ivus, dbInfos)
                    Catch exc As Exception
                    End Try
                End Try

            Else
                showPanel(pnlDifferentGraphTypes)
            End If
        Else
            showPanel(pnlDifferentXAxisTypes)
        End If
        'Add any initialization after the InitializeComponent() call.
    End Sub

#End Region

#Region "Public Shared Methods"

    ''' <summary>
    ''' Creates a form only to lend out its pnlToDisplay, docked to fill whichever host it is placed
    ''' in. The panel's Text carries the computed title.
    ''' </summary>
    Public Shared Function GetPanelToDisplay(ByVal ivu As Guid, ByVal dbInfo As DBDesc) As Windows.Forms.Panel
        Try
            Dim form As New frmChartFX(ivu, dbInfo)

            form.pnlToDisplay.Dock = DockStyle.Fill
            form.pnlToDisplay.Text = form.Text
            Return form.pnlToDisplay

        Catch exc As Exception
            ' After the message box the function ends without a Return, so the caller receives
            ' Nothing.
            MsgBox(exc.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same as above for one view across several databases.
    ''' </summary>
    Public Shared Function GetPanelToDisplay(ByVal ivu As Guid, ByVal dbInfos() As DBDesc) As Windows.Forms.Panel
        Try
            Dim form As New frmChartFX(ivu, dbInfos)

            form.pnlToDisplay.Dock = DockStyle.Fill
            form.pnlToDisplay.Text = form.Text
            Return form.pnlToDisplay

        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same as above for several views on one database. When the views are not comparable, the
    ''' panel that is returned holds the explanatory message.
    ''' </summary>
    Public Shared Function GetPanelToDisplay(ByVal ivus() As Guid, ByVal dbInfo As DBDesc) As Windows.Forms.Panel
        Try
            Dim form As New frmChartFX(ivus, dbInfo)

            form.pnlToDisplay.Dock = DockStyle.Fill
            form.pnlToDisplay.Text = form.Text
            Return form.pnlToDisplay

        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same as above for several views across several databases.
    ''' </summary>
    Public Shared Function GetPanelToDisplay(ByVal ivus() As Guid, ByVal dbInfos() As DBDesc) As Windows.Forms.Panel
        Try
            Dim form As New frmChartFX(ivus, dbInfos)

            form.pnlToDisplay.Dock = DockStyle.Fill
            form.pnlToDisplay.Text = form.Text
            Return form.pnlToDisplay

        Catch exc As Exception
            MsgBox(exc.Message)
        End Try
    End Function

#End Region

    ''' <summary>
    ''' Docks every chart, grid, report and message panel to fill, so whichever one is brought to
    ''' front covers the rest.
    ''' </summary>
    Private Sub initMyGUI()
        pnlChart.Visible = True
        pnlChart.BringToFront()

        pnlChart.Dock = DockStyle.Fill
        pnlChartPerHectare.Dock = DockStyle.Fill
        dgrNormal.Dock = DockStyle.Fill
        dgrPerHectare.Dock = DockStyle.Fill
        Me.reportNormal.Dock = DockStyle.Fill
        Me.reportPerHectare.Dock = DockStyle.Fill
        Me.chartNormal.Dock = DockStyle.Fill
        Me.chartPerHectare.Dock = DockStyle.Fill

        Me.reportNormal.Dock = DockStyle.Fill
        Me.reportPerHectare.Dock = DockStyle.Fill
        dgrNormal.Dock = DockStyle.Fill
        dgrPerHectare.Dock = DockStyle.Fill
        pnlDifferentGraphTypes.Dock = DockStyle.Fill
        pnlDifferentXAxisTypes.Dock = DockStyle.Fill
        pnlNoData.Dock = DockStyle.Fill
        pnlUnforseenError.Dock = DockStyle.Fill

        lblDifferentGraphType.Dock = DockStyle.Fill
        lblDifferentXAxisTypes.Dock = DockStyle.Fill
        lblNoData.Dock = DockStyle.Fill
        lblUnforseenError.Dock = DockStyle.Fill
        ' Message texts come from string resources under the culture set earlier, so this must run
        ' after the culture assignment.
        lblUnforseenError.Text = [Global].StringUtilities.GetStringResource("PostVisUnforeseenCannotGenerateGraph") & vbLf & [Global].StringUtilities.GetStringResource("PostVisClickOnScreenForMoreInfo")
        lblNoData.Text = [Global].StringUtilities.GetStringResource("PostVisSelectedViewDoesNotGenerateData")
        ' Builds a multi-line instruction with numbered steps. The third line is indented with
        ' spaces so it lines up under step 2.
        lblDifferentGraphType.Text = [Global].StringUtilities.GetStringResource("PostVisViewsHaveDifferentGraphType") & vbCrLf & _
                            [Global].StringUtilities.GetStringResource("PostVisToCompareHaveSameGraphType") & vbCrLf & _
                            "1) " & [Global].StringUtilities.GetStringResource("PostVisUncheckDisplayMode") & vbCrLf & _
                            "2) " & [Global].StringUtilities.GetStringResource("PostVisForEachItemToBeCompared") & " " & vbCrLf & _
                            "   " & [Global].StringUtilities.GetStringResource("PostVisComparisonInstructions")
        lblDifferentXAxisTypes.Text = [Global].StringUtilities.GetStringResource("PostVisSelectedViewsHaveDifferentValueTitles") & vbCrLf & [Global].StringUtilities.GetStringResource("PostVisMayViewSeparately")
        Me.pnlChart.Dock = DockStyle.Fill
        Me.pnlTableNormal.Dock = DockStyle.Fill
        Me.pnlReportNormal.Dock = DockStyle.Fill
        Me.pnlChartPerHectare.Dock = DockStyle.Fill
        Me.pnlTablePerHectare.Dock = DockStyle.Fill
        Me.pnlReportPerHectare.Dock = DockStyle.Fill
        ' Called again after the panel docking so that the chart panel is the view on top when the
        ' form is first shown.
        pnlChart.BringToFront()
    End Sub

End Class
