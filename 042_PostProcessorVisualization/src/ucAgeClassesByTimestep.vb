Imports System.ComponentModel
Imports System.Threading
Imports [Global].StringUtilities
Imports accessWriter
Imports Welvevik.VB.Comments
Partial Public Class ucAgeClassesByTimestep
    Implements IViewEditor

#Region " My Variables "
    ''' <summary>
    ''' This starts as an empty string, so sql reads "" rather than Nothing before any assignment.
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
    ''' This is Nothing until assigned.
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
    ''' <summary>
    ''' Every query in this panel reports a bar chart as its default.
    ''' </summary>
    ReadOnly Property DefaultGraphType() As SoftwareFX.ChartFX.Gallery Implements IViewEditor.DefaultGraphType
        Get
            Return SoftwareFX.ChartFX.Gallery.Bar
        End Get
    End Property

    ''' <summary>
    ''' Collects the checked queries from each list that CLBFiller.GetCLBs returns, keeping list
    ''' order and item order. Every checked item is cast to SelectableQueryObject, so an item of
    ''' another type raises InvalidCastException.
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
            ' VB sizes an array by its upper bound, so Count - 1 gives exactly Count slots. When
            ' nothing is checked the bound is -1, the array is empty and the loop below is
            ' skipped. For example, two checked items give bound 1 and length 2.
            Dim returnobject(myList.Count - 1) As SelectableQueryObject
            For x = 0 To returnobject.Length - 1
                returnobject.SetValue(myList(x), x)
            Next
            Return returnobject
        End Get
    End Property
#End Region

    ''' <summary>
    ''' This runs on each selection change. With no selection, SelectedItem is Nothing and
    ''' QueryDescription throws. The catch absorbs that and any cast error, so the tooltip keeps its
    ''' earlier text.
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
    ''' Only controls directly in Me.Controls are cleared, not lists inside nested containers.
    ''' SetItemChecked raises ItemCheck for every item it touches.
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
        ' The loader keys its result by control name, and the lookup below uses the same name.
        clbNames.Add(Me.clbOnlyTheLonly.Name)
        Dim loader As New CLBFiller(imageOf_BVERuleTable, imageof_tblPossibleContainerNames, _version)

        'help is needed in the instantiation of CLBFiller
        Dim h As Hashtable = loader.LoadCheckedListBoxes(clbNames)
        Dim x As Integer
        ' Items are added on top of any already present, so loading twice would duplicate every
        ' query. The constructor calls this once.
        For Each clb In _listOfCheckedListBoxes
            ' Hashtable gives Nothing for an absent key, so a name the loader did not return
            ' throws NullReferenceException here.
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

    Public Sub New(ByVal version As Integer, ByRef BVERulesAgent As RulesDB)
        ' The UI culture must be set before InitializeComponent so that ApplyResources picks the
        ' localized resources for this thread.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        Thread.CurrentThread.CurrentUICulture = ci
        InitializeComponent()
        _categoryID = GetStringResource("PostVisAgeClassesByTimestep")

        'Add any initialization after the InitializeComponent() call.
        'BEGIN MODIFICATION
        '    rule tables are self aware
        _version = version

        'Indicate which version of postvis you are working on
        _mySQLRulesTableName = "tblAgeClassesByTimestepSQL"
        'END MODIFICATION

        _xAxisTitle = GetStringResource("PostVisYears")
        ' Values run along a numeric year axis rather than category labels.
        _xAxisDataType = SoftwareFX.ChartFX.DataType.Number

        ' The rule table name has to be assigned before this line, because it selects the table
        ' loaded here. Any failure while fetching or reading the tables surfaces from New.
        LoadCLBInOrderDescribedInBVERules(BVERulesAgent.GetRuleTable(_mySQLRulesTableName), BVERulesAgent.GetRuleTable("tblPossibleContainerNames"))

    End Sub

    Private Sub clbOnlyTheLonly_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbOnlyTheLonly.SelectedIndexChanged
        ' Uses sender rather than the field, so this handler also serves any other CheckedListBox
        ' wired to it.
        DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub
End Class
