' Hosts a dialog where the user picks one result category from a group of link labels, gets an
' editor built for that category, and assembles a query from the editor's checked items plus any
' applied filters. Opening a category creates the editor and fills the query, filter, property and
' SQL tab pages. Submit, summation, clear and filter buttons pass the shared _sqlItem,
' _listOfQueryObjects and list boxes to SelectionManager or the filter tab, then packEveryThing
' derives grid columns, titles, axis value and unit from the result. A second constructor rebuilds
' a saved session and reopens its category. Done copies the property tab's values back and closes,
' leaving everything readable through the read-only properties.
Imports System
Imports System.io
Imports System.Collections
Imports System.Data
Imports System.Data.Odbc
Imports SoftwareFX.ChartFX
Imports Logger
Imports System.Threading
Public Class frmBVEvTwo

#Region " member variables "

    ''' <summary>
    ''' Result reported to the caller through dialogRes. It is separate from the form's own
    ''' DialogResult: it starts as Cancel and becomes OK only in btnDone_Click when _sqlItem is not
    ''' Nothing.
    ''' </summary>
    Private _dialogRes As System.Windows.Forms.DialogResult
    Private _itemsSelected As ArrayList
    ''' <summary>
    ''' Set from the category editor in AddMainQueriesTabPage or by updateIVIEWData. Submit,
    ''' summation and clear use it to fetch the rule table from _bveRuleAgent.
    ''' </summary>
    Public mySQLRulesTableName As String
    ''' <summary>
    ''' Created in LoadRules during initialize, before any editor exists. Every category editor
    ''' receives it, and the button handlers call it for rule tables.
    ''' </summary>
    Private _bveRuleAgent As RulesDB

    Private _defaultGraphType As SoftwareFX.ChartFX.Gallery

    ''' <summary>
    ''' True only while a category is open. enableEnableables and pnlRRDB visibility depend on it,
    ''' and the close button resets it.
    ''' </summary>
    Private _linkLabelClickedFlag As Boolean
    Private _xAxisDataType As SoftwareFX.ChartFX.DataType
    ''' <summary>
    ''' Blocks LaunchViewEditor from opening a second category. Only the close button clears it.
    ''' </summary>
    Private _categorySelected As Boolean
    Private _graphTitle As String
    Private _gridTitle As String
    Private _xAxisValue As String
    Private _xAxisTitle As String
    Private _yAxisTitle As String
    Private _description As String
    ''' <summary>
    ''' Items chosen so far, filled by SelectionManager through the button handlers. Index 0
    ''' supplies the default x-axis title, y-axis title and unit.
    ''' </summary>
    Private _listOfQueryObjects As New ArrayList
    Private _version As Integer
    Private _sqlItem As SqlObject
    Private _isGraphable As Boolean
    Private _toolBar As Boolean
    Private _graphLegend As Boolean
    Private _graphType As SoftwareFX.ChartFX.Gallery
    Private _column As GridColumn
    Private _gridColumns As GridColumnCollection
    ''' <summary>
    ''' Sort order and width for every query column after the x-axis column;
    ''' createNonFormGeneratedIVUData resets them to ASC and 60.
    ''' </summary>
    Private _sortType As SortEnum
    Private _colWidth As Integer
    Private _divideByArea As Boolean
    Private _madeForThisProjectOnly As Boolean
    Private _unit As String
    Private _categoryID As String
    ''' <summary>
    ''' Filters currently applied. LoadFilters replaces this reference whenever the filter tab
    ''' reports a change.
    ''' </summary>
    Private _appliedFitlters As ArrayList
    Private _versionManager As VersionManager
    ''' <summary>
    ''' The filter tab, query editor and SQL viewer are created in LaunchViewEditor, so the button
    ''' handlers that use them depend on a category being open.
    ''' </summary>
    Private _filterManager As ucFilterTab
    Private _propertyManager As ucPropertyTab
    Private _queryManager As IViewEditor
    Private _sqlViewer As ucSQLViewer
    Private _selectionManager As SelectionManager
    Private _previewManager As frmPreview

#End Region

#Region " Properties "
    ''' <summary>
    ''' True only when the filter list exists and holds at least one filter; a Nothing list counts
    ''' as unfiltered.
    ''' </summary>
    Public ReadOnly Property filtered() As Boolean
        Get
            If Not _appliedFitlters Is Nothing Then
                If _appliedFitlters.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If

        End Get

    End Property
    Public Property dialogRes() As System.Windows.Forms.DialogResult
        Get
            Return _dialogRes
        End Get
        Set(ByVal Value As System.Windows.Forms.DialogResult)
            _dialogRes = Value
        End Set
    End Property

    Public Property unit() As String
        Get
            Return _unit
        End Get
        Set(ByVal Value As String)
            _unit = Value
        End Set
    End Property

    Public ReadOnly Property description() As String
        Get
            Return _description
        End Get
    End Property
    Public ReadOnly Property version() As Integer
        Get
            Return _version
        End Get
    End Property

    Public ReadOnly Property sql() As SqlObject
        Get
            Return _sqlItem
        End Get
    End Property

    Public ReadOnly Property listOfQueryObjects() As ArrayList
        Get
            Return _listOfQueryObjects
        End Get
    End Property

    Public ReadOnly Property ListOfAppliedFilters() As ArrayList
        Get
            Return _appliedFitlters
        End Get
    End Property
    Public ReadOnly Property gridTitle() As String
        Get
            Return _gridTitle
        End Get
    End Property
    Public ReadOnly Property gridColumns() As GridColumnCollection
        Get
            Return _gridColumns
        End Get
    End Property
    Public ReadOnly Property isGraphable() As Boolean
        Get
            Return _isGraphable
        End Get

    End Property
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
    Public ReadOnly Property yAxisTitle() As String
        Get
            Return _yAxisTitle
        End Get
    End Property
    Public ReadOnly Property xAxisValue() As String
        Get
            Return _xAxisValue
        End Get
    End Property
    Public ReadOnly Property toolBar() As Boolean
        Get
            Return _toolBar
        End Get
    End Property

    Public ReadOnly Property graphLegend() As Boolean
        Get
            Return _graphLegend
        End Get
    End Property

    Public ReadOnly Property graphType() As SoftwareFX.ChartFX.Gallery
        Get
            Return _graphType
        End Get
    End Property
    Public ReadOnly Property categoryID() As String
        Get
            Return _categoryID
        End Get
    End Property

    Public Property DivideByArea() As Boolean
        Get
            Return _divideByArea
        End Get
        Set(ByVal Value As Boolean)
            _divideByArea = Value
        End Set
    End Property

    Public ReadOnly Property madeForThisProjectOnly() As Boolean
        Get
            Return _madeForThisProjectOnly
        End Get
    End Property

    Public ReadOnly Property xAxisDataType() As SoftwareFX.ChartFX.DataType
        Get
            Return _xAxisDataType
        End Get
    End Property



#End Region

    ''' <summary>
    ''' Builds one ToolTip holding a multi-line text per category link label; each line names an
    ''' item available in that category. llblAgeClassesByTimeStep is the one category label that
    ''' gets no tip here.
    ''' </summary>
    Private Sub PutToolTipsOnEachCategory()
        Dim ttDisArea As String
        Dim ttAgeClasses As String
        Dim ttDisEmiss As String
        Dim ttTransfers As String
        Dim ttStockChanges As String
        Dim ttStocks As String
        Dim ttDistStockChanges As String
        Dim ttDisStockChanges As String
        Dim ttDistUnRecog As String
        Dim ttTip As New ToolTip
        ttStocks = "Total Ecosystem" & vbCrLf & "Biomass Totals" & vbCrLf & "DOM Totals" & vbCrLf & "Biomass Pools" & vbCrLf & "DOM Pools"
        ttStockChanges = "Total Ecosystem" & vbCrLf & "Biomass Totals" & vbCrLf & "DOM Totals" & vbCrLf & "Biomass Pools" & vbCrLf & "DOM Pools"
        ttDistStockChanges = "NPP" & vbCrLf & "NEP" & vbCrLf & "Net Growth" & vbCrLf & "Net Litterfall" & vbCrLf & "Total Litterfall" & vbCrLf & "Total Decomposition" & vbCrLf
        ttTransfers = "Ecosystem To Forest-products" & vbCrLf & "Release To Air Form" & vbCrLf & "Biomass To DOM" & vbCrLf
        ttDisEmiss = "Emissions By Source" & vbCrLf & "Emissions By Gas" & vbCrLf & "Biomass Emissions By Gas" & vbCrLf & "DOM Emissions By Gas" & vbCrLf
        ttDisArea = "Area Disturbed"
        ttAgeClasses = "Area" & vbCrLf & "Biomass" & vbCrLf & "DOM" & vbCrLf & "Average Age"
        ttDisStockChanges = "Disturbance Losses" & vbCrLf & "Bio To Soil from Disturbances" & vbCrLf & "NBP" & vbCrLf
        ttDistUnRecog = "Unrealized Disturbed Area"

        ttTip.SetToolTip(llblStocks, ttStocks)
        ttTip.SetToolTip(llblPoolChanges, ttStockChanges)
        ttTip.SetToolTip(llblEcoInd, ttDistStockChanges)
        ttTip.SetToolTip(llblEcosystemTransfers, ttTransfers)
        ttTip.SetToolTip(llblDisturbanceEmissions, ttDisEmiss)
        ttTip.SetToolTip(llblDistArea, ttDisArea)
        ttTip.SetToolTip(llblAgeClasses, ttAgeClasses)
        ttTip.SetToolTip(llblDistTransfers, ttDisStockChanges)
        ttTip.SetToolTip(llblDistUnRecog, ttDistUnRecog)

    End Sub
    Private Sub LoadRules()
        _bveRuleAgent = New RulesDB()
    End Sub

    ''' <summary>
    ''' Resets every field to its default for a fresh dialog. InitializeComponent has to run first
    ''' because the later steps touch pnlRRDB and the category link labels.
    ''' </summary>
    Private Sub initialize()
        Call InitializeComponent()
        dialogRes = DialogResult.Cancel
        _itemsSelected = New ArrayList
        _graphTitle = ""
        _gridTitle = ""
        _xAxisValue = ""
        _xAxisTitle = ""
        _yAxisTitle = ""
        _description = ""
        _sqlItem = New SqlObject
        _appliedFitlters = New ArrayList
        _divideByArea = False
        _madeForThisProjectOnly = True
        _isGraphable = True
        _toolBar = True
        _graphLegend = True
        ' Lines is only a starting value; opening a category replaces it with that editor's
        ' DefaultGraphType.
        _graphType = Gallery.Lines
        _sortType = SortEnum.ASC
        _colWidth = 60 '  60 is the default width
        _gridColumns = New GridColumnCollection
        Call LoadRules()
        _propertyManager = New ucPropertyTab
        _previewManager = New frmPreview

        Call PutToolTipsOnEachCategory()
        ' The control returned by GetInstance fills pnlRRDB and is added as a child of this form's
        ' panel.
        Dim myRRDB As ucRRDBofOptionsManager = ucRRDBofOptionsManager.GetInstance
        myRRDB.Dock = DockStyle.Fill
        Me.pnlRRDB.Controls.Add(myRRDB)
        ' _linkLabelClickedFlag is still False at this point, so the options panel starts hidden
        ' until a category is opened.
        Me.pnlRRDB.Visible = _linkLabelClickedFlag
        Exit Sub
        
    End Sub

    ''' <summary>
    ''' Sets the UI culture first so resource strings and controls are built in that culture. It
    ''' then reads the run results version, builds that version's GUI hash tables, resets state and
    ''' sets the initial button states.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        Dim version As New VersionManager
        _version = VersionManager.getRunResultsVersionID

        'This call is for code generated in user interface in order to generate the SmeTable Hash tables for
        'that version of the project.
        modGUIRelatedHashTables.createGUIHashTables(_version, False)

        Call initialize()
        Call enableEnableables()

    End Sub
    ''' <summary>
    ''' Restores a saved session. Me.New() first builds the default form, then loadPrevSettings
    ''' overwrites the defaults, which can change _version. That is why the GUI hash tables are
    ''' built again below with the restored version before the category is reopened.
    ''' </summary>
    Public Sub New(ByVal prevIVUSettings As IviewMaker)
        Me.New()
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        loadPrevSettings(prevIVUSettings)

        ' Finds the category label whose Text matches the restored categoryID and enables it,
        ' disabling the labels checked before it; throws when no label matches.
        Dim clickedLinkLabel As LinkLabel = enablePrevCategory()

        'This call is for code generated in user interface in order to generate the SmeTable Hash tables for
        'that version of the project.
        modGUIRelatedHashTables.createGUIHashTables(_version, False)
        Call enableEnableables()

        ' Opens the restored category's tabs the same way a user click would, then puts back the
        ' saved graph type and x-axis title that the editor defaults replaced.
        Dim restoredGraphType As SoftwareFX.ChartFX.Gallery = _graphType
        Dim restoredXAxisTitle As String = _xAxisTitle
        ' LaunchViewEditor goes through GetIVUEditor and AddMainQueriesTabPage, which overwrite
        ' _graphType, the property tab's graph type and _xAxisTitle; the two values saved above
        ' are read before this call for that reason.
        LaunchViewEditor(clickedLinkLabel)
        _graphType = restoredGraphType
        ' The property tab is restored too, because setGraphProperties (called from Done and on
        ' property edits) copies graphType back from it and would otherwise bring back the editor
        ' default.
        _propertyManager.graphType = restoredGraphType
        _xAxisTitle = restoredXAxisTitle
    End Sub

    ''' <summary>
    ''' Copies a saved IviewMaker into the fields and then into the visible lists. The query object
    ''' and filter lists are rebuilt element by element through their constructors that take an
    ''' existing instance.
    ''' </summary>
    Private Sub loadPrevSettings(ByVal prevIVUSettings As IviewMaker)
        _graphTitle = prevIVUSettings.Title()
        _xAxisValue = prevIVUSettings.GraphXAxisValue()
        _xAxisTitle = prevIVUSettings.GraphXAxisTitle()
        _yAxisTitle = prevIVUSettings.GraphYAxisTitle
        _description = prevIVUSettings.Description()
        _version = prevIVUSettings.version
        _sqlItem = New SqlObject(prevIVUSettings.SQLItem)
        CopyPrevQueryObjectList(prevIVUSettings.listOfQueryObjects, _listOfQueryObjects)
        CopyPrevAppliedFilterList(prevIVUSettings.AppliedFiltersList, _appliedFitlters)
        _isGraphable = prevIVUSettings.IsGraphable
        _toolBar = prevIVUSettings.GraphToolbar
        _graphLegend = prevIVUSettings.GraphLegend
        _graphType = prevIVUSettings.GraphType
        _gridColumns = prevIVUSettings.GridColumns
        ' A saved ID may be stored in English or in a localized form. GetEnglishCategoryName maps
        ' either form to English, and GetLocalizedCategoryName maps that to the current resource
        ' string. The result has to equal a link label's Text for enablePrevCategory. For example,
        ' "Stocks" becomes "Stocks" and then the PostVisStocks resource.
        _categoryID = GetLocalizedCategoryName(GetEnglishCategoryName(prevIVUSettings.categoryID))
        _divideByArea = prevIVUSettings.DivideByArea
        _madeForThisProjectOnly = prevIVUSettings.madeForThisProjOnly

        ' Replaces the property tab created in initialize with one pre-filled from the saved
        ' settings; AddPropertyTabPage later reuses this instance.
        _propertyManager = New ucPropertyTab(prevIVUSettings)

        Dim prevQueryObject As QueryObject
        For Each prevQueryObject In listOfQueryObjects
            lstItemsToBeViewed.Items.Add(prevQueryObject)
        Next
        ' Shows the restored filters; LoadFilters also stores this same list back into
        ' _appliedFitlters.
        LoadFilters(_appliedFitlters)
        Exit Sub
    End Sub

    ''' <summary>
    ''' The target is ByRef, so the caller's field gets a brand new ArrayList rather than having
    ''' items appended to the old one. A Nothing source list makes For Each throw.
    ''' </summary>
    Private Sub CopyPrevQueryObjectList(ByVal srcQueryObjectList As ArrayList, ByRef targetQueryObjectList As ArrayList)

        targetQueryObjectList = New ArrayList
        Dim srcQueryObject As QueryObject
        Dim targetQueryObject As QueryObject
        For Each srcQueryObject In srcQueryObjectList
            targetQueryObject = New QueryObject(srcQueryObject)
            targetQueryObjectList.Add(targetQueryObject)

        Next

        Exit Sub
    End Sub

    ''' <summary>
    ''' Same pattern as CopyPrevQueryObjectList for applied filters: a new ArrayList replaces the
    ''' caller's field through the ByRef target.
    ''' </summary>
    Private Sub CopyPrevAppliedFilterList(ByVal srcAppliedfilterList As ArrayList, ByRef targetAppliedfilterList As ArrayList)

        targetAppliedfilterList = New ArrayList
        Dim srcAppliedfilter As AppliedFilter
        Dim targetAppliedfilter As AppliedFilter
        For Each srcAppliedfilter In srcAppliedfilterList
            targetAppliedfilter = New AppliedFilter(srcAppliedfilter)
            targetAppliedfilterList.Add(targetAppliedfilter)

        Next

        Exit Sub
    End Sub

    ''' <summary>
    ''' Also handles the filter tab's listOfAppliedFiltersModified event (wired in
    ''' AddFilterTabPage). It rebuilds the list box and keeps the passed list itself as the current
    ''' filter list.
    ''' </summary>
    Private Sub LoadFilters(ByVal listOfAppliedFilters As ArrayList)
        lstAppliedFilters.Items.Clear()
        Dim afilter As AppliedFilter
        For Each afilter In listOfAppliedFilters
            lstAppliedFilters.Items.Add(afilter)
        Next
        _appliedFitlters = listOfAppliedFilters
        Exit Sub
    End Sub

    ''' <summary>
    ''' Only controls whose type name contains "LinkLabel" are checked. Because of Exit For, labels
    ''' after the match keep their current Enabled state, while non-matching labels before it are
    ''' disabled.
    ''' </summary>
    Private Function enablePrevCategory() As LinkLabel
        'this function enables the linklabel of the clicked category and returns the object
        'to the LinkClicked handler.
        Dim enabledLLBL As LinkLabel
        Dim itemFound As Boolean = False
        Dim clickedLLBL As New System.Windows.Forms.Control

        For Each clickedLLBL In grbCategories.Controls
            If Not clickedLLBL.GetType.ToString.IndexOf("LinkLabel") < 0 Then
                If clickedLLBL.Text = categoryID Then
                    itemFound = True
                    clickedLLBL.Enabled = True
                    enabledLLBL = clickedLLBL
                    Exit For
                Else
                    clickedLLBL.Enabled = False
                End If
            End If
        Next
        If Not itemFound Then
            Throw New Exception(String.Format("found no match for {0}", categoryID))
        End If
        Return enabledLLBL
    End Function

    
    Private Sub frmBVEvTwo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Every control here stays hidden or disabled until a category is open. The feedback box and
    ''' Apply Filter also need _sqlItem text that is non-blank after trimming. The filters group
    ''' needs at least one filter, and Done additionally needs a non-empty graph title and x-axis
    ''' value.
    ''' </summary>
    Private Sub enableEnableables()

        grbFeedBackBox.Visible = ((Not _sqlItem Is Nothing) AndAlso (Not (_sqlItem.ToString().Trim() = "")) AndAlso _linkLabelClickedFlag)
        grpFiltersSelected.Visible = ((Not _appliedFitlters Is Nothing) AndAlso (_appliedFitlters.Count > 0) AndAlso _linkLabelClickedFlag)
        btnApplyFilter.Enabled = ((Not _sqlItem Is Nothing) AndAlso (Not (_sqlItem.ToString().Trim() = "")) AndAlso _linkLabelClickedFlag)
        btnDone.Enabled = ((Not _sqlItem Is Nothing) AndAlso (Not (_sqlItem.ToString().Trim() = "")) AndAlso _
                        (Not (_graphTitle Is Nothing OrElse _graphTitle = "")) AndAlso (Not (_xAxisValue Is Nothing OrElse _xAxisValue = "")) AndAlso _linkLabelClickedFlag)

    End Sub

    ''' <summary>
    ''' Runs when the property tab raises eventPropertyModified (wired in AddPropertyTabPage), so
    ''' each edit there is pulled into the fields straight away.
    ''' </summary>
    Private Sub handleEventPropertyModified()
        Me.setGraphProperties()
    End Sub

    ''' <summary>
    ''' Property tab values win over whatever packEveryThing derived; btnDone_Click calls this after
    ''' packing for that reason.
    ''' </summary>
    Private Sub setGraphProperties()
        _graphTitle = _propertyManager.graphTitle
        _description = _propertyManager.description
        _xAxisTitle = _propertyManager.xAxisTitle
        _xAxisValue = _propertyManager.xAxisValue
        _yAxisTitle = _propertyManager.yAxisTitle
        _graphType = _propertyManager.graphType
        _madeForThisProjectOnly = _propertyManager.madeForThisProjectOnly
    End Sub



    ''' <summary>
    ''' Pushes the current fields into the property tab for display; the last argument tells it
    ''' whether any filter is listed.
    ''' </summary>
    Private Sub updatePropertyTabPage()
        _propertyManager.displayFeedBackReport(_graphTitle, _gridTitle, _xAxisTitle, _xAxisValue, _yAxisTitle, _description, _colWidth, _graphType, _madeForThisProjectOnly, (Me.lstAppliedFilters.Items.Count > 0))
    End Sub

    ''' <summary>
    ''' Public entry that replaces the SQL object and rules table and sets the form's DialogResult
    ''' rather than _dialogRes. It then rebuilds _sqlItem by joining its where clauses with "And"
    ''' through FilterObject.
    ''' </summary>
    Public Sub updateIVIEWData(ByVal sql As SqlObject, ByVal filter As String, ByVal rulesTableName As String, ByVal hashSQL As System.Collections.Hashtable, ByVal dResult As System.Windows.Forms.DialogResult)
        'updates List of Query Strings, sql object, Dialog Result and filter string
        _sqlItem = sql
        mySQLRulesTableName = rulesTableName
        Me.DialogResult = dResult
        _appliedFitlters = Me.ListOfAppliedFilters()
        Dim myFilterObject As FilterObject = New FilterObject
        _sqlItem = myFilterObject.whereClausesCombined(_sqlItem, "And")

    End Sub

    ''' <summary>
    ''' Called from packEveryThing. It reads index 0 of _listOfQueryObjects only when a value is
    ''' blank, and an empty list then throws an out-of-range error that packEveryThing does not
    ''' catch.
    ''' </summary>
    Public Sub createCategoryTabGeneratedIVUData()
        ' only need to update the XAxisTitle and YAxisTitle if they are not set.
        If (_xAxisTitle Is Nothing OrElse _xAxisTitle.Trim() = "") Then
            _xAxisTitle = getxAxisTitle().Trim
        End If
        If (_yAxisTitle Is Nothing OrElse _yAxisTitle.Trim() = "") Then
            _yAxisTitle = getyAxisTitle().Trim
        End If
        If (_unit Is Nothing OrElse _unit.Trim() = "") Then
            _unit = getUnit()
        End If
    End Sub

    ''' <summary>
    ''' The three getters below each read the first query object, so they need a non-empty
    ''' _listOfQueryObjects.
    ''' </summary>
    Private Function getxAxisTitle() As String
        Dim qMob As QueryObject = CType(_listOfQueryObjects(0), QueryObject)
        Return qMob.GetXAxisTitle
    End Function

    Private Function getyAxisTitle() As String
        Dim qMob As QueryObject = CType(_listOfQueryObjects(0), QueryObject)
        Return qMob.GetYAxisTitle
    End Function

    Private Function getUnit() As String
        Dim qMob As QueryObject = CType(_listOfQueryObjects(0), QueryObject)
        Return qMob.GetQryUnit.ToString().Trim
    End Function

    ''' <summary>
    ''' Removes only the last occurrence of delim. For example, "NPP, NEP, " with ", " finds index 8
    ''' and returns "NPP, NEP". An empty string, or one without delim, comes back unchanged, and
    ''' because VB compares Nothing as equal to "", Nothing is returned as Nothing.
    ''' </summary>
    Public Function removeLastDelim(ByVal str As String, ByVal delim As String) As String
        If Not (str = "") AndAlso str.IndexOf(delim) >= 0 Then
            str = str.Remove(str.LastIndexOf(delim), delim.Length)
        End If
        Return str
    End Function

    ''' <summary>
    ''' Checks that every comma-separated entry from index 1 onward matches entry 1 after trimming;
    ''' entry 0 is never compared. "x,a,a" gives True, "x,a,b" gives False, and a string with no
    ''' comma gives True.
    ''' </summary>
    Private Function validateQuery(ByVal str As String) As Boolean
        Dim strArr As Array
        Dim firstItem As String = ""


        ' A comma is dropped only when it sits second to last. For example, "a,b, " loses its
        ' final comma and becomes "a,b ", but "a,b," is left as is and splits into a trailing
        ' empty entry.
        If str.LastIndexOf(",") = str.Length - 2 Then
            str = str.Remove(str.LastIndexOf(","), ",".Length)
        End If
        strArr = str.Split(",")

        If strArr.Length > 1 Then
            firstItem = strArr.GetValue(1).ToString
            Dim i As Integer
            For i = 1 To strArr.Length - 1
                If firstItem.Trim <> strArr.GetValue(i).ToString.Trim Then
                    Return False
                End If
            Next
        End If

        Return True


    End Function

    ''' <summary>
    ''' The order matters: the grid columns have to be rebuilt first, because setXAxisValue and
    ''' setGraphTitle read them. The graph title is generated from column names only while it is
    ''' empty; otherwise the property tab's title is kept, and the grid title copies the graph title
    ''' either way.
    ''' </summary>
    Public Sub createNonFormGeneratedIVUData()
        setGridColumnCollection()
        setXAxisValue()
        setToolBar()
        setGraphLegend()

        _sortType = SortEnum.ASC
        _colWidth = 60 '60 is the default width

        If (_graphTitle = "") Then
            setGraphTitle()
        Else
            _graphTitle = _propertyManager.graphTitle
        End If
        _gridTitle = _graphTitle

    End Sub

    ''' <summary>
    ''' Column 0 is the x-axis column, titled from the first query's x-axis title, and each query
    ''' object then adds one column. For example, queries named "NPP", "" and "NEP" give [x title,
    ''' "NPP", "No Name1", "NEP"]. An empty or Nothing list leaves the collection cleared.
    ''' </summary>
    Public Function setGridColumnCollection() As GridColumnCollection

        'The function loops through the listOfQueryObjects array list and extracts the name attribute from the query object
        'for using as the label for the gridcolumn.

        gridColumns.Clear()

        If Not _listOfQueryObjects Is Nothing Then
            If _listOfQueryObjects.Count > 0 Then

                _column = New GridColumn(CType(_listOfQueryObjects(0), QueryObject).GetXAxisTitle, SortEnum.ASC, _colWidth)
                gridColumns.Add(_column)
                Dim qMob As QueryObject

                Dim unNamedCount As Integer
                For Each qMob In _listOfQueryObjects
                    If (Not qMob.GetQryName Is Nothing AndAlso Not qMob.GetQryName.Trim() = "") Then
                        _column = New GridColumn(qMob.GetQryName, _sortType, _colWidth)
                    Else
                        ' The counter numbers only the unnamed queries, so the column labels stay
                        ' distinct from each other.
                        unNamedCount += 1
                        _column = New GridColumn("No Name" & unNamedCount, _sortType, _colWidth)
                    End If

                    gridColumns.Add(_column)
                Next qMob
            End If
        End If
        Return gridColumns

    End Function

    ''' <summary>
    ''' Joins the names of columns 1 onward, skipping the x-axis column at index 0. For example,
    ''' [Year, NPP, NEP] gives "NPP, NEP", and a lone x-axis column gives "".
    ''' </summary>
    Public Function setGraphTitle() As String
        _graphTitle = ""
        If gridColumns.Count > 0 Then
            For i As Integer = 1 To gridColumns.Count - 1
                _graphTitle = _graphTitle & _gridColumns.Item(i).Name & ", "
            Next
            _graphTitle = removeLastDelim(_graphTitle, ", ")
        End If
        Return graphTitle
    End Function

    ''' <summary>
    ''' Builds the grid title the same way, from column 1 onward, ignoring the x-axis column.
    ''' </summary>
    Public Function setGridTitle() As String
        _gridTitle = ""
        If gridColumns.Count > 0 Then
            For i As Integer = 1 To gridColumns.Count - 1
                _gridTitle = _gridTitle & _gridColumns.Item(i).Name & ", "
            Next
            _gridTitle = removeLastDelim(_gridTitle, ", ")
        End If
        Return gridTitle
    End Function

    ''' <summary>
    ''' Picks column 0, the x-axis column, as the x-axis value. With no columns the previous value
    ''' is kept.
    ''' </summary>
    Public Function setXAxisValue() As String
        ' Again, this is somewhat arbitrary. Just uses the first as default.

        If _gridColumns.Count > 0 Then
            _xAxisValue = _gridColumns.Item(0).Name
        End If
        Return xAxisValue
    End Function

    Public Function setToolBar() As Boolean
        ' Always allow the toolbar in the IVIEW.  If it's not to be shown,
        '   the user can disable it on the iview itself.

        _toolBar = True

        Return toolBar
    End Function

    ''' <summary>
    ''' The legend is switched on in every case; any choice to hide it is left to the produced view.
    ''' </summary>
    Public Function setGraphLegend() As Boolean

        _graphLegend = True

        Return graphLegend
    End Function

    ''' <summary>
    ''' Disables every category link label except the named one and one named "LinkLabel1", which
    ''' keeps its current state.
    ''' </summary>
    Private Sub disableAllButMyLLBL(ByVal linkLabelName As String)
        Dim ctrObject As Control
        For Each ctrObject In grbCategories.Controls
            If TypeOf ctrObject Is LinkLabel Then
                Dim llBL As LinkLabel = CType(ctrObject, LinkLabel)

                If Not (llBL.Name = linkLabelName) And Not llBL.Name = "LinkLabel1" Then
                    llBL.Enabled = False
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Used when a category is closed so that any category can be picked again.
    ''' </summary>
    Private Sub enableAllLLBLs()
        Dim ctrlObject As Control
        For Each ctrlObject In grbCategories.Controls
            If TypeOf ctrlObject Is LinkLabel Then
                ctrlObject.Enabled = True
            End If
        Next

    End Sub

    ''' <summary>
    ''' Pops one control name per level and descends into the child with that name, so the top of
    ''' the stack must be the outermost name. The function returns Nothing when no child matches,
    ''' and an empty stack makes Pop throw.
    ''' </summary>
    Private Function getTabPageItem(ByVal ctrl As Control, ByVal stackOfItems As Stack) As Control

        Dim itemName As String = stackOfItems.Pop.ToString
        Dim subCtrl As Control
        For Each subCtrl In ctrl.Controls
            If subCtrl.Name = itemName Then
                If stackOfItems.Count > 0 Then
                    Return getTabPageItem(subCtrl, stackOfItems)
                End If
                Return subCtrl
            End If
        Next

    End Function

    ''' <summary>
    ''' Each category link label's handler below passes its own label to LaunchViewEditor, which
    ''' ignores clicks while a category is already open.
    ''' </summary>
    Private Sub llblStocks_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblStocks.LinkClicked
        LaunchViewEditor(llblStocks)
    End Sub

    Private Sub llblPoolChanges_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblPoolChanges.LinkClicked
        LaunchViewEditor(llblPoolChanges)
    End Sub

    Private Sub llblEcoInd_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblEcoInd.LinkClicked
        LaunchViewEditor(llblEcoInd)
    End Sub
    Private Sub llblEcosystemTransfers_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblEcosystemTransfers.LinkClicked
        LaunchViewEditor(llblEcosystemTransfers)
    End Sub
    Private Sub llblDisturbanceEmissions_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblDisturbanceEmissions.LinkClicked
        LaunchViewEditor(llblDisturbanceEmissions)
    End Sub
    Private Sub llblDistArea_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblDistArea.LinkClicked
        LaunchViewEditor(llblDistArea)
    End Sub
    Private Sub llblAgeClasses_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblAgeClasses.LinkClicked
        LaunchViewEditor(llblAgeClasses)
    End Sub
    Private Sub llblAgeClassesByTimeStep_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblAgeClassesByTimeStep.LinkClicked
        LaunchViewEditor(llblAgeClassesByTimeStep)
    End Sub
    Private Sub llblDistTransfers_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblDistTransfers.LinkClicked
        LaunchViewEditor(llblDistTransfers)
    End Sub
    Private Sub llblDistUnRecog_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblDistUnRecog.LinkClicked
        LaunchViewEditor(llblDistUnRecog)
    End Sub


    ''' <summary>
    ''' Chooses the editor type by the clicked label's Name, building each with the run version and
    ''' the shared rule agent. An unknown label throws with the list of expected names. Afterwards
    ''' the editor's default graph type replaces both the property tab's and this form's graph type.
    ''' </summary>
    Private Function GetIVUEditor(ByVal llbl As LinkLabel) As IViewEditor

        Dim lblEdit As IViewEditor

        Select Case llbl.Name
            Case llblAgeClasses.Name
                lblEdit = New ucAgeClasses(version, _bveRuleAgent)
            Case llblAgeClassesByTimeStep.Name
                lblEdit = New ucAgeClassesByTimestep(version, _bveRuleAgent)
            Case llblDistArea.Name
                lblEdit = New ucDistArea(version, _bveRuleAgent)
            Case llblDistTransfers.Name
                lblEdit = New ucDisturbanceTransfers(version, _bveRuleAgent)
            Case llblDistUnRecog.Name
                lblEdit = New ucDistUnrealized(version, _bveRuleAgent)
            Case llblDisturbanceEmissions.Name
                lblEdit = New ucDisturbanceEmissions(version, _bveRuleAgent)
            Case llblEcoInd.Name
                lblEdit = New ucEcoIndicators(version, _bveRuleAgent)
            Case llblEcosystemTransfers.Name
                lblEdit = New ucEcosystemTransfers(version, _bveRuleAgent)
            Case llblPoolChanges.Name
                lblEdit = New ucStockChanges(version, _bveRuleAgent)
            Case llblStocks.Name
                lblEdit = New ucStocks(version, _bveRuleAgent)
            Case Else

                Throw New Exception(String.Format("found no matching category for {0}.  The expected categories are {1}", llbl.Name, _
                    String.Join(",", New String() {llblAgeClasses.Name, llblAgeClassesByTimeStep.Name, llblDistArea.Name, llblDistTransfers.Name, llblDistUnRecog.Name, llblDisturbanceEmissions.Name, llblEcoInd.Name, llblEcosystemTransfers.Name, llblPoolChanges.Name, llblStocks.Name})))
        End Select
        _propertyManager.graphType = lblEdit.DefaultGraphType
        _graphType = _propertyManager.graphType

        Return lblEdit
    End Function

    ''' <summary>
    ''' Opens a category and builds its tab pages. _categorySelected is set before anything else, so
    ''' further link clicks do nothing until the close button clears it. Each tab page is added
    ''' inside its own Try, so a failure is logged and the remaining pages are still added.
    ''' </summary>
    Private Sub LaunchViewEditor(ByVal clickedLLBL As LinkLabel)


        If _categorySelected Then
            Exit Sub
        End If

        _categorySelected = True

        Dim lblManager As IViewEditor = GetIVUEditor(clickedLLBL)
        ' The flag has to be True before enableEnableables, otherwise the gated controls stay
        ' hidden.
        _linkLabelClickedFlag = True
        Call enableEnableables()
        Me.pnlTabContainer.Visible = True
        disableAllButMyLLBL(clickedLLBL.Name)
        btnCloseSelectableItemTabPage.Visible = True
        grbTabs.Text = clickedLLBL.Text
        pnlRRDB.Visible = _linkLabelClickedFlag
        Try
            AddMainQueriesTabPage(lblManager)
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("ucMainTabPage ") & StringUtilities.GetStringResource("ucNotAddedToBVE") & vbCrLf & ex.Message, LogIcons.Error)
        End Try

        Try
            AddFilterTabPage(lblManager)
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("ucFilterTabPage") & StringUtilities.GetStringResource("ucNotAddedToBVE") & vbCrLf & ex.Message, LogIcons.Error)
        End Try
        Try
            AddPropertyTabPage()
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("ucPropertyTabPage") & StringUtilities.GetStringResource("ucNotAddedToBVE") & vbCrLf & ex.Message, LogIcons.Error)
        End Try
        Try
            AddSQLViewTabPage()
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("ucSQLViewerTabPage") & StringUtilities.GetStringResource("ucNotAddedToBVE") & vbCrLf & ex.Message, LogIcons.Error)
        End Try

        Try
            AddGraphPreviewTabPage()
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("ucPreviewTabPage") & StringUtilities.GetStringResource("ucNotAddedToBVE") & vbCrLf & ex.Message, LogIcons.Error)
        End Try
     
    End Sub

    ''' <summary>
    ''' Puts the editor's query control in the panel and keeps the editor as _queryManager for
    ''' Submit, Summation and the checked-item clearing. It also copies the editor's category, rules
    ''' table and x-axis settings into the fields.
    ''' </summary>
    Private Sub AddMainQueriesTabPage(ByVal f As IViewEditor)
        pnlQueryContainer.Controls.Clear()
        f.QueryControl.Dock = DockStyle.Fill
        pnlQueryContainer.Controls.Add(f.QueryControl)
        _queryManager = f
        _categoryID = f.CategoryID
        mySQLRulesTableName = f.SQLRulesTableName
        _xAxisTitle = f.XAxisTitle
        _xAxisDataType = f.XAxisDataType
    End Sub

    ''' <summary>
    ''' A new filter tab is built on every launch and starts from the current filter list. Its
    ''' change event goes to LoadFilters, which keeps the form's list and list box in step with it.
    ''' </summary>
    Private Sub AddFilterTabPage(ByVal f As IViewEditor)
        _filterManager = New ucFilterTab(f.CategoryID, _version, _appliedFitlters)
        _filterManager.Dock = DockStyle.Fill
        pnlFilterContainer.Controls.Add(_filterManager)
        AddHandler _filterManager.listOfAppliedFiltersModified, AddressOf LoadFilters
    End Sub

    ''' <summary>
    ''' Reuses the existing property tab (from initialize, loadPrevSettings or the close button); a
    ''' new one is created only when none exists. The modified-event handler is attached each time
    ''' the page is added.
    ''' </summary>
    Private Sub AddPropertyTabPage()
        If _propertyManager Is Nothing Then
            _propertyManager = New ucPropertyTab
            _propertyManager.Dock = DockStyle.Fill
            tpProperties.Controls.Clear()
        End If
        tpProperties.Controls.Add(_propertyManager)
        AddHandler _propertyManager.eventPropertyModified, AddressOf handleEventPropertyModified
    End Sub

    ''' <summary>
    ''' A new SQL viewer replaces the old one and shows the current SQL with the applied filters.
    ''' </summary>
    Private Sub AddSQLViewTabPage()
        _sqlViewer = New ucSQLViewer
        _sqlViewer.Dock = DockStyle.Fill
        tpSQLClause.Controls.Clear()
        tpSQLClause.Controls.Add(_sqlViewer)
        _sqlViewer.DisplaySQL(Me.sql, _appliedFitlters)

    End Sub

    Private Sub AddGraphPreviewTabPage()
    End Sub

    ''' <summary>
    ''' Refreshes the buttons and then, when an SQL object exists, derives the axis titles, unit,
    ''' grid columns and titles and shows them on the property tab. Because the button states are
    ''' set before the titles are derived, callers run enableEnableables again afterwards.
    ''' </summary>
    Private Sub packEveryThing()
        'modButtons
        Call enableEnableables()
        'modText
        If (Not _sqlItem Is Nothing) Then
            Call createCategoryTabGeneratedIVUData()
            Call createNonFormGeneratedIVUData()
            Call updatePropertyTabPage()

        ElseIf (Not _propertyManager Is Nothing) Then
            _propertyManager.clearAll()

        End If

    End Sub

    ''' <summary>
    ''' Passes the checked items to SelectionManager with the Save operation, along with the rule
    ''' table, the items list box, _sqlItem and _listOfQueryObjects. It then repacks, clears the
    ''' checks, refreshes the buttons and redisplays the SQL. Any error is shown in a message box.
    ''' </summary>
    Private Sub btnSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSubmit.Click
        Try
            SelectionManager.submit(_bveRuleAgent.GetRuleTable(mySQLRulesTableName), _queryManager.CheckedItems, _version, QueryOperationTypes.Save, lstItemsToBeViewed, _sqlItem, _listOfQueryObjects)
            Call packEveryThing()
            _queryManager.ClearCheckedItems()
            Call enableEnableables()
            _sqlViewer.DisplaySQL(Me.sql, _appliedFitlters)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as Submit but with the TotalAndSubtraction operation; the checked items are
    ''' cleared both before and after packing.
    ''' </summary>
    Private Sub btnSummation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSummation.Click
        Try
            SelectionManager.submit(_bveRuleAgent.GetRuleTable(mySQLRulesTableName), _queryManager.CheckedItems, _version, QueryOperationTypes.TotalAndSubtraction, lstItemsToBeViewed, _sqlItem, _listOfQueryObjects)
            _queryManager.ClearCheckedItems()
            Call packEveryThing()
            _queryManager.ClearCheckedItems()
            Call enableEnableables()
            _sqlViewer.DisplaySQL(Me.sql, _appliedFitlters)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The filter tab applies the filter (its change event may run LoadFilters), then the derived
    ''' data and the SQL view are refreshed.
    ''' </summary>
    Private Sub btnApplyFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnApplyFilter.Click

        Me.Cursor = Cursors.WaitCursor
        _filterManager.ApplyFilter()
        packEveryThing()
        _sqlViewer.DisplaySQL(Me.sql, _appliedFitlters)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MsgBox(StringUtilities.GetStringResource("notImplemented"))

    End Sub
    
    ''' <summary>
    ''' Lets SelectionManager remove items using the same rule table, list box, SQL object and query
    ''' list that Submit fills, then repacks and redisplays.
    ''' </summary>
    Private Sub btnClearCLB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearCLB.Click

        SelectionManager.deleteItemsFromLst(_bveRuleAgent.GetRuleTable(mySQLRulesTableName), _version, lstItemsToBeViewed, _sqlItem, _listOfQueryObjects)
        Call packEveryThing()
        Call enableEnableables()
        _sqlViewer.DisplaySQL(Me.sql, _appliedFitlters)

    End Sub

    Private Sub btnRemoveFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemoveFilter.Click
        ' The selected filters are copied out first, so SelectedItems is not enumerated while
        ' RemoveFilter may rebuild the list box through LoadFilters.
        Dim listOfFiltersToBeRemoved As ArrayList = New ArrayList()
        For Each afilter As AppliedFilter In lstAppliedFilters.SelectedItems
            listOfFiltersToBeRemoved.Add(afilter)
        Next
        _filterManager.RemoveFilter(listOfFiltersToBeRemoved)

        Call enableEnableables()
        Call packEveryThing()
        _sqlViewer.DisplaySQL(Me.sql, _appliedFitlters)
    End Sub

    ''' <summary>
    ''' Returns the form to the no-category state: per-category data is reset, a fresh property tab
    ''' and preview are created, and every tab panel and list is emptied. The flag is cleared before
    ''' enableEnableables so the gated controls hide, and _categorySelected is cleared last so a
    ''' category can be launched again.
    ''' </summary>
    Private Sub btnCloseSelectableItemTabPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseSelectableItemTabPage.Click
        enableAllLLBLs()
        pnlTabContainer.Visible = False
        _sqlItem = New SqlObject
        _listOfQueryObjects = New ArrayList
        _appliedFitlters = New ArrayList
        _propertyManager = New ucPropertyTab
        _previewManager = New frmPreview
        _unit = Nothing
        _yAxisTitle = ""

        pnlQueryContainer.Controls.Clear()
        pnlFilterContainer.Controls.Clear()
        tpProperties.Controls.Clear()
        tpSQLClause.Controls.Clear()
        lstItemsToBeViewed.Items.Clear()
        lstAppliedFilters.Items.Clear()
        _linkLabelClickedFlag = False
        btnCloseSelectableItemTabPage.Visible = False
        Call enableEnableables()
        _dialogRes = DialogResult.Cancel
        _categorySelected = False

    End Sub

    ''' <summary>
    ''' Only records Cancel in _dialogRes; the form's DialogResult is not changed here.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _dialogRes = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' With no SQL object only the form's DialogResult becomes Cancel; otherwise the data is packed
    ''' and _dialogRes becomes OK. In both cases setGraphProperties runs afterwards, so the property
    ''' tab's values override the packed titles and graph type.
    ''' </summary>
    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        If _sqlItem Is Nothing Then
            Me.DialogResult = DialogResult.Cancel
        Else
            packEveryThing()
            _dialogRes = DialogResult.OK
        End If
        setGraphProperties()
        Me.Close()
        Exit Sub
    End Sub

    Public Enum categories
        PoolsGUI
        AgeClasses
        DisArea
        DisEmission
        FluxStockChanges
        FluxTotalEmission
        FluxTransfers
    End Enum

    ''' <summary>
    ''' English names are returned unchanged and localized resource strings are mapped to their
    ''' English name; anything else throws ArgumentException. The English cases are tested first, so
    ''' a resource string equal to its English name is still handled correctly.
    ''' </summary>
    Public Shared Function GetEnglishCategoryName(ByVal CategoryID As String) As String
        ' Used for backwards compatibility when updating old in-progress runs.
        Select Case CategoryID
            Case "Stocks"
                Return CategoryID
            Case "Stock Changes"
                Return CategoryID
            Case "Ecosystem Indicators"
                Return CategoryID
            Case "Ecosystem Transfers"
                Return CategoryID
            Case "Emissions"
                Return CategoryID
            Case "Disturbed Area"
                Return CategoryID
            Case "Age Classes"
                Return CategoryID
            Case "Age Classes by Time Step"
                Return CategoryID
            Case "Disturbance Transfers"
                Return CategoryID
            Case "Unrealized Disturbance"
                Return CategoryID
            Case StringUtilities.GetStringResource("PostVisStocks")
                Return "Stocks"
            Case StringUtilities.GetStringResource("PostVisStockChanges")
                Return "Stock Changes"
            Case StringUtilities.GetStringResource("PostVisEcosystemIndicators")
                Return "Ecosystem Indicators"
            Case StringUtilities.GetStringResource("PostVisEcosystemTransfers")
                Return "Ecosystem Transfers"
            Case StringUtilities.GetStringResource("PostVisEmissions")
                Return "Emissions"
            Case StringUtilities.GetStringResource("PostVisDisturbedArea")
                Return "Disturbed Area"
            Case StringUtilities.GetStringResource("PostVisAgeClasses")
                Return "Age Classes"
            Case StringUtilities.GetStringResource("PostVisAgeClassesByTimestep")
                Return "Age Classes by Time Step"
            Case StringUtilities.GetStringResource("PostVisDistTransfers")
                Return "Disturbance Transfers"
            Case StringUtilities.GetStringResource("PostVisUnrealizedDisturbance")
                Return "Unrealized Disturbance"
            Case Else
                Throw New ArgumentException("Invalid CategoryID: " & CategoryID.ToString)
        End Select

    End Function

    ''' <summary>
    ''' Accepts only the English names and returns the current resource string for each. A localized
    ''' input throws, which is why loadPrevSettings passes the ID through GetEnglishCategoryName
    ''' first.
    ''' </summary>
    Public Shared Function GetLocalizedCategoryName(ByVal CategoryID As String) As String
        'this is used when restoring old in-progress runs which
        'were created when the software was in English.

        Select Case CategoryID
            ' the comparisons use the english words so the saved in-progress sessions can be read.
            Case "Stocks"
                Return StringUtilities.GetStringResource("PostVisStocks")
            Case "Stock Changes"
                Return StringUtilities.GetStringResource("PostVisStockChanges")
            Case "Ecosystem Indicators"
                Return StringUtilities.GetStringResource("PostVisEcosystemIndicators")
            Case "Ecosystem Transfers"
                Return StringUtilities.GetStringResource("PostVisEcosystemTransfers")
            Case "Emissions"
                Return StringUtilities.GetStringResource("PostVisEmissions")
            Case "Disturbed Area"
                Return StringUtilities.GetStringResource("PostVisDisturbedArea")
            Case "Age Classes"
                Return StringUtilities.GetStringResource("PostVisAgeClasses")
            Case "Age Classes by Time Step"
                Return StringUtilities.GetStringResource("PostVisAgeClassesByTimestep")
            Case "Disturbance Transfers"
                Return StringUtilities.GetStringResource("PostVisDistTransfers")
            Case "Unrealized Disturbance"
                Return StringUtilities.GetStringResource("PostVisUnrealizedDisturbance")
            Case Else
                Throw New ArgumentException("Invalid CategoryID: " & CategoryID.ToString)
        End Select
    End Function

#Region "Event Delegation"

    Public Event btnSubmit_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event btnClearCLB_Clicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event btnRemoveFilter_clicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event btnSummation_clicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event btnDone_clicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event btnCancel_clicked(ByVal sender As Object, ByVal e As System.EventArgs)
    Public Event btnApplyFilter_clicked(ByVal sender As Object, ByVal e As System.EventArgs)

#End Region

End Class
