' Offers pool queries in five CheckedListBoxes as an IViewEditor, so a host can read the chart
' settings and the user's selections from it. The constructor sets the thread culture, reads the
' category and x-axis titles from string resources, runs InitializeComponent, and then fills the
' boxes from two rule tables through CLBFiller. CheckedItems gathers every checked query object
' across the boxes, ClearCheckedItems unchecks them all, and selecting an item in any box shows
' its description as a tooltip. _fullyCreated stays False until the control's window handle
' exists, and the Layout and SizeChanged handlers exit early until then.
#Region "Namespaces"
Imports ArchiveIndexDataset
Imports PostProcessorVisualization.CLBFiller
Imports SoftwareFX.ChartFX
Imports System.Data.OleDb
Imports Logger
Imports StringUtilities
Imports System.Threading
#End Region

Public Class ucStocks
    IMPLEMENTS IViewEditor

#Region "TypeDefs"
    Enum enumFeedBackBoxType
        checkedListBox
        listBox
        textBox
        lable
        unKnown
    End Enum
#End Region

#Region "Things I Define"
    Private _sql As SqlObject
    Private _version As Integer
    Private _filtered As Boolean
    Private _filterString As String
    Private _imageOf_tblPoolSQL As New DataTable
    Private _listOfReadableFilters As ArrayList
    ''' <summary>
    ''' Filled in the constructor in a fixed order: clbOnlyTheLonly, clbTopLeft, clbTopRight,
    ''' clbBottomLeft, clbBottomRight.
    ''' </summary>
    Private _listOfCheckedListBoxes As New ArrayList
    Private _listOfSelectedItems As ArrayList
    Private _listOfBioPools As New ArrayList
    Private _listOfDOMPools As New ArrayList
    Private _listOfBioTotals As New ArrayList
    Private _listOfDOMTotals As New ArrayList
    Private _feedBackBoxType As enumFeedBackBoxType
    Private _myCategoryId As String
    Private _mySQLRulesTableName As String
    Private _myHashSQL As Hashtable
    Private _xAxisDataType As DataType
    Private _colHeaders As New GridColumnCollection
    Private _unit As String
    Private _xAxisTitle As String
    ''' <summary>
    ''' Set to True only in OnHandleCreated.
    ''' </summary>
    Private _fullyCreated As Boolean = False
#End Region


    ''' <param name="version">There are two versions BVE and CEE</param>
    Public Sub New(ByVal version As Integer, ByVal BVERuleAgent As RulesDB)
        MyBase.New()

        ' Set before the resource lookups and InitializeComponent below, so they run under this UI
        ' culture.
        Threading.Thread.CurrentThread.CurrentUICulture = ci

        ' Passed on to CLBFiller, which uses it when loading the boxes.
        _version = version
        _myCategoryId = GetStringResource("PostVisStocks")
        _mySQLRulesTableName = "tblPoolsSQL"
        _myHashSQL = New Hashtable
        _xAxisTitle = GetStringResource("Timestep")
        _xAxisDataType = DataType.Float

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'This code allows me to add multiple clb's by name alone. I do not have to add any code to return the total
        'number of CheckListBoxes. Please feel free to experiment with this method as I have not exhaustivly tested it.
        LoadCLBInOrderDescribedInBVERules(BVERuleAgent.GetRuleTable("tblPoolsSQL"), BVERuleAgent.GetRuleTable("tblPossibleContainerNames"))

    End Sub

#Region " Things I Hate "

#Region "Public Properties"

    Public ReadOnly Property CategoryID() As String Implements IViewEditor.CategoryID
        Get
            Return _myCategoryId
        End Get
    End Property

    ''' <summary>
    ''' Returns the field itself, so changes made by a caller change this control's list.
    ''' </summary>
    Public ReadOnly Property ListOfCheckedListBoxes() As ArrayList Implements IViewEditor.ListOfCheckedListBoxes
        Get
            Return _listOfCheckedListBoxes
        End Get
    End Property

    Public ReadOnly Property SQLRulesTableName() As String Implements IViewEditor.SQLRulesTableName
        Get
            Return _mySQLRulesTableName
        End Get
    End Property

    ''' <summary>
    ''' Returns the control itself so the host can place it on screen.
    ''' </summary>
    Public ReadOnly Property QueryControl() As UserControl Implements IViewEditor.QueryControl
        Get
            Return Me
        End Get
    End Property

    Public ReadOnly Property XAxisTitle() As String Implements IViewEditor.XAxisTitle
        Get
            Return _xAxisTitle
        End Get
    End Property

    Public ReadOnly Property XAxisDataType() As SoftwareFX.ChartFX.DataType Implements IViewEditor.XAxisDataType
        Get
            Return _xAxisDataType
        End Get
    End Property

    Public ReadOnly Property DefaultGraphType() As Gallery Implements IViewEditor.DefaultGraphType
        Get
            Return Gallery.Lines
        End Get
    End Property

    ''' <summary>
    ''' Walks each box returned by GetCLBs and appends its checked items in box order, then item
    ''' order. For example, two checked in the first box and one in the second give a three-element
    ''' array. With nothing checked, ReDim gets upper bound -1, which yields an empty array. A
    ''' control in the list that is not a CheckedListBox makes the CType throw.
    ''' </summary>
    Public ReadOnly Property CheckedItems() As SelectableQueryObject() Implements IViewEditor.CheckedItems
        Get
            Dim returnallCheckedItems() As SelectableQueryObject
            Dim listOfAllCheckedItems As New ArrayList
            Dim listOfCheckBoxListBoxes As ArrayList
            Dim controlNTH As Control
            Dim checkedItemsNth As SelectableQueryObject
            Dim nIterator As Integer

            listOfCheckBoxListBoxes = CLBFiller.GetCLBs(Me)

            For Each controlNTH In listOfCheckBoxListBoxes
                For Each checkedItemsNth In CType(controlNTH, CheckedListBox).CheckedItems
                    listOfAllCheckedItems.Add(checkedItemsNth)
                Next
            Next

            ReDim returnallCheckedItems(listOfAllCheckedItems.Count - 1)


            For nIterator = 0 To returnallCheckedItems.Length - 1
                returnallCheckedItems.SetValue(listOfAllCheckedItems(nIterator), nIterator)
            Next
            Return returnallCheckedItems
        End Get
    End Property

#End Region 'Public properties

    ''' <summary>
    ''' If nothing is selected, SelectedItem is Nothing, reading QueryDescription throws, and the
    ''' Catch leaves any earlier tooltip unchanged; an item of another type fails the cast the same
    ''' way.
    ''' </summary>
    Public Sub DisplayQueryDescription(ByVal clb As CheckedListBox) Implements IViewEditor.DisplayQueryDescription
        Dim MyQueryObject As SelectableQueryObject
        Try
            MyQueryObject = CType(clb.SelectedItem, SelectableQueryObject)
            Me.ttQDescription.SetToolTip(clb, MyQueryObject.QueryDescription)
        Catch ex As Exception
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Unchecks items by index in each of the five boxes; an empty box skips its loop, since 0 To
    ''' -1 runs zero times. Each SetItemChecked call raises that box's ItemCheck event.
    ''' </summary>
    Public Sub ClearCheckedItems() Implements IViewEditor.ClearCheckedItems
        Dim cursor As Integer

        For cursor = 0 To clbOnlyTheLonly.Items.Count - 1
            clbOnlyTheLonly.SetItemChecked(cursor, False)
        Next

        For cursor = 0 To clbTopLeft.Items.Count - 1
            clbTopLeft.SetItemChecked(cursor, False)
        Next

        For cursor = 0 To clbTopRight.Items.Count - 1
            clbTopRight.SetItemChecked(cursor, False)
        Next

        For cursor = 0 To clbBottomLeft.Items.Count - 1
            clbBottomLeft.SetItemChecked(cursor, False)
        Next

        For cursor = 0 To clbBottomRight.Items.Count - 1
            clbBottomRight.SetItemChecked(cursor, False)
        Next
    End Sub

    ''' <summary>
    ''' Must run after InitializeComponent, because the five box fields are created there. Each call
    ''' appends to _listOfCheckedListBoxes and to the boxes' items.
    ''' </summary>
    Private Sub LoadCLBInOrderDescribedInBVERules(ByVal imageOf_BVERuleTable As DataTable, ByVal imageof_tblPossibleContainerNames As DataTable)
        '--Construct a list of CLB's in the order described in BVERuleTable.
        _listOfCheckedListBoxes.Add(Me.clbOnlyTheLonly)
        _listOfCheckedListBoxes.Add(Me.clbTopLeft)
        _listOfCheckedListBoxes.Add(Me.clbTopRight)
        _listOfCheckedListBoxes.Add(Me.clbBottomLeft)
        _listOfCheckedListBoxes.Add(Me.clbBottomRight)

        '--Grab the CheckListBoxes to be filled in BVERuleTable order
        Dim nameOfCLB As CheckedListBox

        ' The names are passed in the same order as the boxes above; CLBFiller returns a Hashtable
        ' with a filled CheckedListBox under each name.
        Dim listOfCLBNamesInOrderOfClbs As New ArrayList
        listOfCLBNamesInOrderOfClbs.Add(clbOnlyTheLonly.Name)
        listOfCLBNamesInOrderOfClbs.Add(clbTopLeft.Name)
        listOfCLBNamesInOrderOfClbs.Add(clbTopRight.Name)
        listOfCLBNamesInOrderOfClbs.Add(clbBottomLeft.Name)
        listOfCLBNamesInOrderOfClbs.Add(clbBottomRight.Name)

        Dim mynewCLBFiller As New CLBFiller(imageOf_BVERuleTable, imageof_tblPossibleContainerNames, _version)
        Dim myHashAllCLBsHaveBeenFedHere As Hashtable = mynewCLBFiller.LoadCheckedListBoxes(listOfCLBNamesInOrderOfClbs)


        '--Fill our Controls CLB's in BVERuleOrder


        Dim iterator As Integer

        ' Copies each filled box's items by index into the designer box of the same name, keeping
        ' their order: a filled box with 3 items appends indices 0, 1 and 2. If a name is missing
        ' from the Hashtable, Item returns Nothing and reading Items throws.
        For Each nameOfCLB In _listOfCheckedListBoxes
            For iterator = 0 To CType(myHashAllCLBsHaveBeenFedHere.Item(nameOfCLB.Name), CheckedListBox).Items.Count - 1
                nameOfCLB.Items.Add(CType(myHashAllCLBsHaveBeenFedHere.Item(nameOfCLB.Name), CheckedListBox).Items(iterator))  '<-is CLB's in BVERuleTableOrder
            Next
        Next

    End Sub

    Friend Function FullyCreated() As Boolean
        Return _fullyCreated
    End Function

    Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)

        ' The base call runs first, so anything it raises still sees FullyCreated as False.
        MyBase.OnHandleCreated(e)
        _fullyCreated = True
    End Sub

    ''' <summary>
    ''' Layout events raised before the handle exists, such as during InitializeComponent, return
    ''' here at once.
    ''' </summary>
    Private Sub ucStocks_Layout(ByVal sender As Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles Me.Layout
        If Not FullyCreated() Then
            Exit Sub
        End If
    End Sub

    Private Sub ucStocks_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        If Not FullyCreated() Then
            Exit Sub
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Each box's selection change sends that box to DisplayQueryDescription, so the tooltip is
    ''' attached to the box the user clicked.
    ''' </summary>
    Private Sub clbTopLeft_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbTopLeft.SelectedIndexChanged
        DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub


    Private Sub clbOnlyTheLonly_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbOnlyTheLonly.SelectedIndexChanged
        DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub

    Private Sub clbBottomLeft_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbBottomLeft.SelectedIndexChanged
        DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub

    Private Sub clbBottomRight_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbBottomRight.SelectedIndexChanged
        DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub

    Private Sub clbTopRight_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbTopRight.SelectedIndexChanged
        DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub
End Class
