' Builds a query-selection panel whose category ID comes from the PostVisUnrealizedDisturbance
' resource and whose queries are read from the tblDistNotRealizedSQL rule table. At construction
' it pulls that table and tblPossibleContainerNames from a RulesDB and hands them, with the
' version number, to CLBFiller. The query objects CLBFiller returns are copied into
' clbOnlyTheLonly. A host collects checked queries through CheckedItems and takes axis title, axis
' data type and the fixed Lines gallery from the IViewEditor properties. Picking an entry shows
' its description as a tooltip, and ClearCheckedItems resets every check.
Imports SoftwareFX.ChartFX
Imports Welvevik.VB.Comments
Imports System.Threading
Imports System.Resources
Imports System.ComponentModel
Public Class ucDistUnrealized
  Inherits System.Windows.Forms.UserControl
  Implements IViewEditor

  Enum enumFeedBackBoxType
    checkedListBox
    listBox
    textBox
    lable
    unKnown
  End Enum

#Region " Private Instance Fields "
  Private _sql As String = ""
  Private _filtered As Boolean
  Private _filterString As String
  Private _listOfReadableFilters As ArrayList
  Private _listOfSelectedItems As ArrayList
  Private _hardPool As ArrayList
  Private _softPool As ArrayList
  Private _feedBackBoxType As enumFeedBackBoxType
  Private _lstSelectionResult As New ListBox
  Private _lstFilterResult As New ListBox
  Private _imageOf_tblFluxStockChangesSQL As New DataTable()
  Private _version As Integer
  Private _categoryID As String
  Private _mySQLRulesTableName As String
  Private _myHashSQL As New Hashtable
  Private _xAxisTitle As String
  ''' <summary>
  ''' Filled during construction with the boxes to be loaded. The ListOfCheckedListBoxes property
  ''' exposes this very list rather than a copy built at read time.
  ''' </summary>
  Private _listOfCheckedListBoxes As New ArrayList
  ''' <summary>
  ''' Set only in the constructor, and read back unchanged through XAxisDataType.
  ''' </summary>
  Private _xAxisDataType As SoftwareFX.ChartFX.DataType
  Private _colHeaders As New GridColumnCollection
  Private _unit As String
  Private _isGraphable As Boolean
#End Region

#Region " Properties "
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
  Public Property gridColumns() As GridColumnCollection
    Get
      Return _colHeaders
    End Get
    Set(ByVal Value As GridColumnCollection)
      _colHeaders = Value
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
  ''' Gives the host the control itself, so the host can embed this panel without wrapping it.
  ''' </summary>
  Public ReadOnly Property QueryControl() As System.Windows.Forms.UserControl Implements IViewEditor.QueryControl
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
  'here we extract all the items that the user has selected, and return them as an array of query objects
  Public ReadOnly Property CheckedItems() As SelectableQueryObject() Implements IViewEditor.CheckedItems
    Get
      ' Flattens the checked items of every box GetCLBs reports into one typed array, box order
      ' first and then the order within each box. For example, boxes holding one and three checked
      ' entries yield four elements.
      Dim i As Integer
      Dim aCtrl As Control
      'the ArrayList with all elements are checked
      Dim ListOfCheckedStuff As New ArrayList
      Dim ctrlCollection As ArrayList = CLBFiller.GetCLBs(Me)
      For Each aCtrl In ctrlCollection
        Dim a As SelectableQueryObject
        ' Each checked entry is converted to SelectableQueryObject as it is enumerated, and an
        ' entry of a different type stops the getter with InvalidCastException.
        For Each a In CType(aCtrl, CheckedListBox).CheckedItems
          ListOfCheckedStuff.Add(a)
        Next
      Next

      ' An upper bound of -1, reached when nothing is checked, creates an empty array, so callers
      ' never receive Nothing from this property.
      Dim ret(ListOfCheckedStuff.Count - 1) As SelectableQueryObject
      For i = 0 To ret.Length - 1
        ret.SetValue(ListOfCheckedStuff.Item(i), i)
      Next
      Return ret
    End Get
  End Property
#End Region

  Public Sub DisplayQueryDescription(ByVal clb As CheckedListBox) Implements IViewEditor.DisplayQueryDescription
    ' Any exception is ignored, including the one from having no selected item or a selected item
    ' that is not a SelectableQueryObject. The tooltip then stays as it was.
    Try
      Dim curSelQueryObj As SelectableQueryObject
      curSelQueryObj = CType(clb.SelectedItem, SelectableQueryObject)
      ' The tooltip is bound to the whole list box, so it shows the description of whichever entry
      ' was selected last.
      ttQDescription.SetToolTip(clb, curSelQueryObj.QueryDescription)
    Catch ex As Exception
    End Try
  End Sub
  Public Sub ClearCheckedItems() Implements IViewEditor.ClearCheckedItems
    Dim ctrl As Control
    Dim i As Integer
    Dim ListOfCheckedStuff As New ArrayList

    ' Only the direct children in Me.Controls are checked. Each item is unchecked by index and is
    ' not removed.
    For Each ctrl In Me.Controls
      If TypeOf (ctrl) Is CheckedListBox Then
        For i = 0 To CType(ctrl, CheckedListBox).Items.Count - 1
          CType(ctrl, CheckedListBox).SetItemChecked(i, False)
        Next
      End If
    Next
  End Sub
  Private Sub LoadCLBInOrderDescribedInBVERules(ByVal imageOf_BVERuleTable As DataTable, ByVal imageof_tblPossibleContainerNames As DataTable)

    Dim clb As CheckedListBox
    Dim clbLoader As CLBFiller
    Dim tmpHash As Hashtable
    Dim listOfCLBNames As New ArrayList
    Dim cnt As Integer
    '=================================================================
    '----Loading notes CLB
    _listOfCheckedListBoxes.Add(clbOnlyTheLonly)
    listOfCLBNames.Add((clbOnlyTheLonly.Name))

    ' The loader is given _version, which is why the constructor stores the version before calling
    ' this method.
    clbLoader = New CLBFiller(imageOf_BVERuleTable, imageof_tblPossibleContainerNames, _version)
    tmpHash = clbLoader.LoadCheckedListBoxes(listOfCLBNames)

    ' Every registered name must appear in tmpHash as a CheckedListBox. If a name is missing, the
    ' lookup yields Nothing and reading Items fails. Items are appended to the existing contents,
    ' so a second call would add the box and its entries again.
    For Each clb In _listOfCheckedListBoxes
      For cnt = 0 To CType(tmpHash(clb.Name), CheckedListBox).Items.Count - 1
        clb.Items.Add(CType(tmpHash(clb.Name), CheckedListBox).Items.Item(cnt))
      Next
    Next
    '----Loading notes CLB stop
    '=================================================================
  End Sub
  '<summary>
  'This constructor draws the tabpage for fluxStockChanges
  '</summary>
  <VBXmlCommentAttribute("This constructor draws the tabpage for fluxStockChanges")> Public Sub New(ByVal version As Integer, ByRef BVERulesAgent As RulesDB)
    MyBase.New()
    ' The thread's UI culture is assigned before InitializeComponent and the resource lookups, so
    ' code that reads it during construction uses this culture.
    Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci
    'This call is required by the Windows Form Designer.
    InitializeComponent()

    _categoryID = [Global].StringUtilities.GetStringResource("PostVisUnrealizedDisturbance")
    _version = version
    ' Serves both as the rule-table key handed to GetRuleTable and as the SQLRulesTableName value
    ' seen by the host.
    _mySQLRulesTableName = "tblDistNotRealizedSQL"
    _xAxisTitle = [Global].StringUtilities.GetStringResource("PostVisYears")
    _xAxisDataType = CType(2, SoftwareFX.ChartFX.DataType)
    ' Called at the end, once _version and _mySQLRulesTableName are assigned, because the loader
    ' reads both.
    LoadCLBInOrderDescribedInBVERules(BVERulesAgent.GetRuleTable(_mySQLRulesTableName), BVERulesAgent.GetRuleTable("tblPossibleContainerNames"))

  End Sub

#Region " Display Functions "
  '=================================================================
  'stop of displaying functions
  '=================================================================
#End Region

#Region " Event Functions "
  'This function fires whenever the user clicks on another checkbox and 
  'executes a show for the checkbox for which the description will be shown.
  Private Sub clbOnlyTheLonly_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbOnlyTheLonly.SelectedIndexChanged
    ' Passes the list box that raised the event, so the tooltip is refreshed for its current
    ' selection.
    DisplayQueryDescription(CType(sender, CheckedListBox))
  End Sub
#End Region

End Class
