Imports System.Threading
Imports Welvevik.VB.Comments
Imports [Global]

''' Represents the way in which queryControls are displayed on a form.
''' Includes:
''' --how the checkedListBoxes are arranged
''' --how the queryDescription is displayed
''' --which items are checked by default when the query is loaded
''' --whether multiple selections are allowed

Partial Public Class ucEcoIndicators
    Inherits System.Windows.Forms.UserControl
    Implements PostProcessorVisualization.IViewEditor

    Private _imageOf_tblFluxStockChangesSQL As DataTable = New DataTable
    Private _version As Integer
    Private _categoryID As String

    Private _mySQLRulesTableName As String
    Private _myHashSQL As Hashtable = New Hashtable()
    Private _xAxisTitle As String
    Private _listOfCheckedListBoxes As ArrayList = New ArrayList()
    Private _xAxisDataType As SoftwareFX.ChartFX.DataType

#Region " Properties: "
    Public ReadOnly Property CategoryID() As String Implements PostProcessorVisualization.IViewEditor.CategoryID
        Get
            Return _categoryID
        End Get
    End Property

    ''' <summary>
    ''' Returns the field itself, so callers share and can change this list.
    ''' </summary>
    Public ReadOnly Property ListOfCheckedListBoxes() As System.Collections.ArrayList Implements PostProcessorVisualization.IViewEditor.ListOfCheckedListBoxes
        Get
            Return _listOfCheckedListBoxes
        End Get
    End Property
    Public ReadOnly Property SQLRulesTableName() As String Implements PostProcessorVisualization.IViewEditor.SQLRulesTableName
        Get
            Return _mySQLRulesTableName
        End Get
    End Property
    Public ReadOnly Property QueryControl() As System.Windows.Forms.UserControl Implements PostProcessorVisualization.IViewEditor.QueryControl
        Get
            Return Me
        End Get
    End Property
    Public ReadOnly Property XAxisTitle() As String Implements PostProcessorVisualization.IViewEditor.XAxisTitle
        Get
            Return _xAxisTitle
        End Get
    End Property

    Public ReadOnly Property XAxisDataType() As SoftwareFX.ChartFX.DataType Implements PostProcessorVisualization.IViewEditor.XAxisDataType
        Get
            Return _xAxisDataType
        End Get
    End Property
    Public ReadOnly Property DefaultGraphType() As SoftwareFX.ChartFX.Gallery Implements PostProcessorVisualization.IViewEditor.DefaultGraphType
        Get
            ' Queries are charted as lines over years, matching the Number x-axis type and the
            ' years axis title.
            Return SoftwareFX.ChartFX.Gallery.Lines
        End Get
    End Property
    Public ReadOnly Property CheckedItems() As SelectableQueryObject() Implements PostProcessorVisualization.IViewEditor.CheckedItems
        Get

            Dim alCheckedQueryObjects As ArrayList = New ArrayList()

            Dim ctrl As Control
            ' Checked queries are gathered box by box, and within a box in list order.
            For Each ctrl In CLBFiller.GetCLBs(Me)

                For Each lqo As SelectableQueryObject In CType(ctrl, CheckedListBox).CheckedItems
                    alCheckedQueryObjects.Add(lqo)
                Next
            Next


            'Set the value of the array with values from the arraylist
            Dim aoCheckedQueryObjects(alCheckedQueryObjects.Count - 1) As SelectableQueryObject
            ' With nothing checked the upper bound is -1, which gives an empty array rather than
            ' Nothing.
            Dim i As Integer
            For i = 0 To aoCheckedQueryObjects.Length - 1
                aoCheckedQueryObjects.SetValue(alCheckedQueryObjects(i), i)
            Next

            Return aoCheckedQueryObjects
        End Get
    End Property
#End Region
#Region " Methods: "
    Public Sub DisplayQueryDescription(ByVal clb As CheckedListBox) Implements PostProcessorVisualization.IViewEditor.DisplayQueryDescription
        Try
            ' An empty SelectedItem makes sqo Nothing and the next line throw, and a
            ' non-SelectableQueryObject item fails the cast. Either is swallowed and the tooltip
            ' keeps its previous text.
            Dim sqo As SelectableQueryObject = CType(clb.SelectedItem, SelectableQueryObject)
            ttQDescription.SetToolTip(clb, sqo.QueryDescription) 'invalid cast exceptionwhen added a dictionary to OptionsFesMod2
        Catch ex As Exception 'mouse is being moved over an empty part of the clb.
        End Try
    End Sub
    Public Sub ClearCheckedItems() Implements IViewEditor.ClearCheckedItems

        Dim i As Integer
        ' Only the check marks are cleared; the loaded items stay.
        For i = 0 To clbTop.Items.Count - 1
            clbTop.SetItemChecked(i, False)
        Next

        For i = 0 To clbBottom.Items.Count - 1
            clbBottom.SetItemChecked(i, False)
        Next
    End Sub
    ''' <summary>
    ''' </summary>
    ''' <param name="imageOf_BVERuleTable"></param>
    ''' <remarks>This method primarily instantiates an instance of Checked List Box Filler with its constructor to create an imagined decision tree.  This method then simply renders the checked list boxes in the order of the decision tree.</remarks>
    Private Sub LoadCLBInOrderDescribedInBVERules(ByVal imageOf_BVERuleTable As DataTable, ByVal imageof_tblPossibleContainerNames As DataTable)

        ' This list only grows. The method runs once, from the constructor, so each box is listed
        ' once.
        _listOfCheckedListBoxes.Add(clbTop)
        _listOfCheckedListBoxes.Add(clbBottom)

        ' These names must equal the controls' Name values, because the filler's hashtable is read
        ' back by clb.Name below.
        Dim alCheckedListBoxNames As ArrayList = New ArrayList
        alCheckedListBoxNames.Add(clbTop.Name)
        alCheckedListBoxNames.Add(clbBottom.Name)

        Dim myclbFiller As CLBFiller = New CLBFiller(imageOf_BVERuleTable, imageof_tblPossibleContainerNames, _version)
        Dim hash As Hashtable = myclbFiller.LoadCheckedListBoxes(alCheckedListBoxNames)


        'Now go through each clb and fill it by copying each element
        'in the hashtable to each clb
        'get the appropriate checked list box
        Dim clb As CheckedListBox

        ' Every name passed above needs an entry in the hashtable. A missing one gives Nothing,
        ' and reading Items then throws inside the constructor.
        For Each clb In _listOfCheckedListBoxes
            'copy the elements of each clb found in the hashtable to the
            'control.
            Dim i As Integer
            For i = 0 To CType(hash(clb.Name), CheckedListBox).Items.Count - 1
                ' The filler's items are added as the same objects, so CheckedItems later returns
                ' those objects.
                clb.Items.Add(CType(hash(clb.Name), CheckedListBox).Items(i))
            Next

        Next


    End Sub

    ''' <summary>
    ''' This constructor draws the tabpage for fluxStockChanges
    ''' </summary>
    ''' <param name="version"></param>
    ''' <param name="BVERulesAgent"></param>
    ''' <remarks></remarks>
    <VBXmlComment("This constructor draws the tabpage for fluxStockChanges")> _
    Public Sub New(ByVal version As Integer, ByRef BVERulesAgent As RulesDB)
        ' Set before InitializeComponent so ApplyResources reads the culture-specific resources.
        ' This changes the UI culture of the whole calling thread, not just this control.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _categoryID = StringUtilities.GetStringResource("PostVisEcosystemIndicators")
        ' Must be assigned before LoadCLBInOrderDescribedInBVERules, which passes it to the
        ' CLBFiller.
        _version = version
        _mySQLRulesTableName = "tblEcosystemIndicatorsSQL"
        _xAxisTitle = StringUtilities.GetStringResource("PostVisYears")
        _xAxisDataType = SoftwareFX.ChartFX.DataType.Number
        ' Both rule tables come from the same RulesDB. The table name above is also exposed
        ' through SQLRulesTableName.
        LoadCLBInOrderDescribedInBVERules(BVERulesAgent.GetRuleTable(_mySQLRulesTableName), BVERulesAgent.GetRuleTable("tblPossibleContainerNames"))
    End Sub
#End Region
#Region " Event handlers: "
    Private Sub clbTop_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbTop.SelectedIndexChanged
        DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub
    Private Sub clbBottom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbBottom.SelectedIndexChanged
        DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub
#End Region
End Class
