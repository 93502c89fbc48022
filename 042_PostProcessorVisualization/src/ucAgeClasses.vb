Imports System.ComponentModel
Imports System.Threading
Imports [Global].StringUtilities
Imports accessWriter
Imports Welvevik.VB.Comments
Partial Public Class ucAgeClasses
    Implements IViewEditor

#Region " My Variables "
    ''' <summary>
    ''' This starts as an empty string, so reading sql before any assignment gives "" rather than
    ''' Nothing.
    ''' </summary>
    Private _sql As String = ""
    Private _filtered As Boolean
    Private _filterString As String

    Private _listOfReadableFilters As ArrayList 'this is found by reading the filter string
    'one reason for having this variable is that I am more accustomed to using enum.tostring()
    'to build up the reader statements and object.tostring() is throwing a catastrophic exception
    'BEGIN MODIFICATION
    Public Enum enumFeedBackBoxType
        checkedListBox
        listBox
        textBox
        lable
        unKnown
    End Enum
    'END MODIFICATION

    'Private variables used for filters and selections follow

    Private _listOfSelectedItems As ArrayList
    Private _hardPool As ArrayList

    Private _softPool As ArrayList
    Private _feedBackBoxType As enumFeedBackBoxType 'this tells me how to read the selected item

    'BEGIN MODIFICATION
    Private _lstSelectionResult As New ListBox
    Private _lstFilterResult As New ListBox
    'END MODIFICATION


    'BEGIN MODIFICATION
    '    This table is the dataset version of tblFluxStockChangesSQL
    Private _imageOf_tblFluxStockChangesSQL As New DataTable
    'END MODIFICATION

    'BEGIN MODIFICATION
    '    This indicates which version of postvis you are working on       
    Private _version As Integer
    'END MODIFICATION

    'BEGIN MODIFICATION
    '    This varibale holds the caption which appears when the allscreens collapse.
    Private _categoryID As String
    Private _mySQLRulesTableName As String
    'barchart variables
    Private _myHashSQL As New Hashtable
    '        The _categoryID is my primary help file key as it is unique.
    'END MODIFICATION
    Private _xAxisTitle As String


    'BEGIN MODIFICATION
    Private _listOfCheckedListBoxes As New ArrayList
    'this is a list of the checkedlistbox controls
    'the list is used to build the item collection for this control 
    'END MODIFICATION
    Private _xAxisDataType As SoftwareFX.ChartFX.DataType 'use this to control 

    'given that currently the default graph does not show all of the necessary information
    Private _colHeaders As New GridColumnCollection
    ''' <summary>
    ''' This stays Nothing until it is assigned.
    ''' </summary>
    Private _unit As String
    Private _isGraphable As Boolean
#End Region
#Region " Event Declarations "

    '    IVU is the acronym for InterView Update
    Public Event updateIVUDataEvent(ByVal sql As String, _
                              ByVal rulesTableName As String, _
                              ByVal hashSQL As Hashtable, _
                              ByVal dResult As DialogResult)

#End Region
#Region " X Properties "
    Public Property sql() As String
        Get
            Return _sql
        End Get
        Set(ByVal Value As String)
            _sql = Value
        End Set
    End Property

    Public Property filtered() As Boolean
        Get
            Return _filtered
        End Get
        Set(ByVal Value As Boolean)
            _filtered = Value
        End Set
    End Property

    Public Property filterString() As String
        Get
            Return _filterString
        End Get
        Set(ByVal Value As String)
            _filterString = Value
        End Set
    End Property

    Public Property listOfSelectedItems() As ArrayList
        Get
            Return _listOfSelectedItems
        End Get
        Set(ByVal Value As ArrayList)
            _listOfSelectedItems = Value
        End Set
    End Property

    Public Property listOfReadableFilters() As ArrayList
        Get
            Return _listOfReadableFilters
        End Get
        Set(ByVal Value As ArrayList)
            _listOfReadableFilters = Value
        End Set
    End Property

    Public Property feedBackBoxType() As enumFeedBackBoxType
        Get
            Return _feedBackBoxType
        End Get
        Set(ByVal Value As enumFeedBackBoxType)
            _feedBackBoxType = Value
        End Set
    End Property

    'BEGIN MODIFICATION
    '    The headers for the table are maintained in a separate table in the IView control
    Public Property gridColumns() As GridColumnCollection
        Get
            Return _colHeaders
        End Get
        Set(ByVal Value As GridColumnCollection)
            _colHeaders = Value
        End Set
    End Property
    'END MODIFICATION


    Public Property unit() As String
        Get
            Return _unit
        End Get
        Set(ByVal Value As String)
            _unit = Value
        End Set
    End Property

    ''' <summary>
    ''' The getter returns the flag last assigned through the setter.
    ''' </summary>
    Public Property isGraphable() As Boolean
        Get
            Return _isGraphable
        End Get
        Set(ByVal Value As Boolean)
            _isGraphable = Value
        End Set
    End Property
    Public ReadOnly Property CategoryID() As String Implements IViewEditor.CategoryID
        Get
            Return _categoryID
        End Get
    End Property
#End Region
#Region " Property Assignments "
    Public ReadOnly Property ListOfCheckedListBoxes() As ArrayList Implements IViewEditor.ListOfCheckedListBoxes
        Get
            Return _listOfCheckedListBoxes
        End Get
    End Property
    'BEGIN MODIFICATION
    Public ReadOnly Property SQLRulesTableName() As String Implements IViewEditor.SQLRulesTableName
        Get
            Return _mySQLRulesTableName
        End Get
    End Property
    'END MODIFICATION

    ReadOnly Property QueryControl() As UserControl Implements IViewEditor.QueryControl
        Get
            ' The host embeds this control itself as the query editor.
            Return Me
        End Get
    End Property
    ReadOnly Property XAxisTitle() As String Implements IViewEditor.XAxisTitle
        Get
            Return _xAxisTitle
        End Get
    End Property
    ReadOnly Property XAxisDataType() As SoftwareFX.ChartFX.DataType Implements IViewEditor.XAxisDataType
        Get
            Return _xAxisDataType
        End Get
    End Property
    ReadOnly Property DefaultGraphType() As SoftwareFX.ChartFX.Gallery Implements IViewEditor.DefaultGraphType
        Get
            ' Every query in this panel reports a bar chart as its default.
            Return SoftwareFX.ChartFX.Gallery.Bar
        End Get
    End Property

    ''' <summary>
    ''' Gathers the checked queries from every list that CLBFiller.GetCLBs returns, in list order
    ''' and then item order within each list. Each checked item is cast to SelectableQueryObject, so
    ''' an item of any other type throws InvalidCastException here.
    ''' </summary>
    ReadOnly Property CheckedItems() As SelectableQueryObject() Implements IViewEditor.CheckedItems
        Get
            Dim controlItem As Control
            Dim selectableQueryObject As SelectableQueryObject
            Dim myList As New ArrayList()
            Dim checksToInspect As ArrayList = CLBFiller.GetCLBs(Me)
            For Each controlItem In checksToInspect
                For Each selectableQueryObject In CType(controlItem, CheckedListBox).CheckedItems
                    myList.Add(selectableQueryObject)
                Next
            Next
            Dim x As Integer
            ' VB sizes an array by its upper bound, so Count - 1 gives exactly Count slots. With
            ' nothing checked the bound is -1, the array is empty and the copy loop below does not
            ' run. For example, three checked items give bound 2 and length 3.
            Dim returnobject(myList.Count - 1) As SelectableQueryObject
            For x = 0 To returnobject.Length - 1
                returnobject.SetValue(myList(x), x)
            Next
            Return returnobject
        End Get
    End Property
#End Region

    ''' <summary>
    ''' This runs on every selection change. With no selection, SelectedItem is Nothing and reading
    ''' QueryDescription throws. The catch swallows that and any cast failure, so the previous
    ''' tooltip text stays in place.
    ''' </summary>
    Public Sub DisplayQueryDescription(ByVal clb As CheckedListBox) Implements IViewEditor.DisplayQueryDescription
        Try
            Dim myObject As SelectableQueryObject
            myObject = CType(clb.SelectedItem, SelectableQueryObject)
            ttQDescription.SetToolTip(clb, myObject.QueryDescription)
        Catch ex As Exception
            'don't show anything until an item is actually selected
        End Try
    End Sub
    ''' <summary>
    ''' Only direct children of this control are walked, so a list nested inside another container
    ''' is not cleared. SetItemChecked raises ItemCheck once for each item.
    ''' </summary>
    Public Sub ClearCheckedItems() Implements IViewEditor.ClearCheckedItems
        Dim obj As Control
        Dim pseudotimeSteps As New ArrayList
        Dim x As Integer
        For Each obj In Me.Controls
            If TypeOf obj Is CheckedListBox Then
                For x = 0 To CType(obj, CheckedListBox).Items.Count - 1
                    CType(obj, CheckedListBox).SetItemChecked(x, False)
                Next
            End If
        Next
    End Sub

    'BEGIN MODIFICATION
    Private Sub LoadCLBInOrderDescribedInBVERules(ByVal imageOf_BVERuleTable As DataTable, ByVal imageof_tblPossibleContainerNames As DataTable)
        'ESSENCE: To construct a collection of checkedlistboxes
        'where each checkedlist box has selectableQueryObject
        'as its member.
        _listOfCheckedListBoxes.Add(Me.clbOnlyTheLonly)
        Dim clb As CheckedListBox

        'CLBFiller is the object responsible for this task
        Dim clbNames As New ArrayList
        ' The loader's result is keyed by control name, so this name must match the key used in
        ' the lookup below.
        clbNames.Add(Me.clbOnlyTheLonly.Name)
        Dim loader As New CLBFiller(imageOf_BVERuleTable, imageof_tblPossibleContainerNames, _version)

        'help is needed in the instantiation of CLBFiller
        Dim h As Hashtable = loader.LoadCheckedListBoxes(clbNames)
        Dim x As Integer
        ' Items are appended, not replaced, so a second load would list every query twice. The
        ' constructor calls this once.
        For Each clb In _listOfCheckedListBoxes
            ' A Hashtable returns Nothing for a missing key. A list whose name the loader did not
            ' return therefore fails here with NullReferenceException instead of being skipped.
            For x = 0 To CType(h(clb.Name), CheckedListBox).Items.Count - 1
                clb.Items.Add(CType(h(clb.Name), CheckedListBox).Items(x))
            Next
        Next
    End Sub
    'END MODIFICATION

    '=================================================
    'Services provided by this function:
    '    This constructor draws the tabpage for fluxStockChanges
    '=================================================

    <VBXmlComment( _
        "This constructor draws the " & _
        "tabpage for fluxStockChanges")> _
    Public Sub New(ByVal version As Integer, ByRef BVERulesAgent As RulesDB)
        ' The UI culture is set before InitializeComponent so that ApplyResources reads the
        ' localized layout and text for this thread.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()
        _categoryID = GetStringResource("PostVisAgeClasses")

        'Add any initialization after the InitializeComponent() call.
        'BEGIN MODIFICATION
        '    rule tables are self aware
        _version = version

        'Indicate which version of postvis you are working on
        _mySQLRulesTableName = "tblAgeClassesSQL"
        'END MODIFICATION

        _xAxisTitle = GetStringResource("PostVisYears")
        ' Results are plotted against years, so the x axis is numeric rather than category labels.
        _xAxisDataType = SoftwareFX.ChartFX.DataType.Number

        ' _mySQLRulesTableName must be assigned before this call, because it names the rule table
        ' fetched here. Loading runs inside New, so a failure to fetch or read the tables surfaces
        ' from the constructor.
        LoadCLBInOrderDescribedInBVERules(BVERulesAgent.GetRuleTable(_mySQLRulesTableName), BVERulesAgent.GetRuleTable("tblPossibleContainerNames"))

    End Sub

    ''' <summary>
    ''' Refreshes the tooltip whenever the highlighted query changes.
    ''' </summary>
    Private Sub clbOnlyTheLonly_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbOnlyTheLonly.SelectedIndexChanged
        DisplayQueryDescription(clbOnlyTheLonly)
    End Sub
End Class
