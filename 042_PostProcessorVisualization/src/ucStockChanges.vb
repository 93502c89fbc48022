' A Windows Forms user control that implements IViewEditor and offers stock-change queries as
' checkable items for charting. The versioned constructor sets the category, the x-axis title, the
' date x-axis type and the rules table name. It then fetches that rules table and the
' container-names table from the rules agent and hands both to CLBFiller, whose results are copied
' into three visible list boxes while the two bottom boxes are hidden. CheckedItems later gathers
' the checked query objects, and a selection change in any box shows that item's description as a
' tooltip.
Imports System.Data.SqlClient
Imports System.collections
Imports Logger
Imports SoftwareFX.ChartFX
Imports System.Data.OleDb
Imports PostProcessorVisualization.RuntimeOptions
Imports ArchiveIndexDataset
Imports StringUtilities
Public Class ucStockChanges
    Implements IViewEditor

    ''' <summary>
    ''' Given to CLBFiller when the lists are built, so it must be set before loading runs.
    ''' </summary>
    Private _version As Integer
    Private _categoryID As String

    Private _mySQLRulesTableName As String

    Private _myHashSQL As New Hashtable

    Private _xAxisTitle As String
    Private _xAxisDataType As SoftwareFX.ChartFX.DataType
    ''' <summary>
    ''' Filled only by LoadCLBInOrderDescribedInBVERules with the three visible boxes, in the order
    ''' top-only, top-left, top-right.
    ''' </summary>
    Private _listOfCheckedListBoxes As New ArrayList

    ''' <summary>
    ''' Runs designer setup only, so category, axis settings and table name stay Nothing and no
    ''' lists are loaded.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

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


    Public ReadOnly Property XAxisDataType() As DataType Implements IViewEditor.XAxisDataType
        Get
            Return _xAxisDataType
        End Get
    End Property

    ''' <summary>
    ''' Charts for this view start as bar charts.
    ''' </summary>
    Public ReadOnly Property DefaultGraphType() As Gallery Implements IViewEditor.DefaultGraphType
        Get
            Return Gallery.Bar
        End Get
    End Property


    ''' <summary>
    ''' Walks every control that CLBFiller.GetCLBs returns and casts each to CheckedListBox, so the
    ''' order is that list's order, then check order within each box.
    ''' </summary>
    Public ReadOnly Property CheckedItems() As SelectableQueryObject() Implements IViewEditor.CheckedItems
        Get
            Dim list As New ArrayList
            Dim listOfCLBs As ArrayList = CLBFiller.GetCLBs(Me)
            Dim aCLBAsControl As Control
            Dim aSelectedQO As SelectableQueryObject

            'retrieve the selected items from all the CLBs
            For Each aCLBAsControl In listOfCLBs
                For Each aSelectedQO In CType(aCLBAsControl, CheckedListBox).CheckedItems
                    list.Add(aSelectedQO)
                Next
            Next

            'return an array containing the selected items
            Dim arrayOfSelected(list.Count - 1) As SelectableQueryObject
            Dim count As Integer
            For count = 0 To arrayOfSelected.Length - 1
                arrayOfSelected.SetValue(list(count), count)
            Next count

            Return arrayOfSelected
        End Get
    End Property


    ''' <summary>
    ''' Shows the SelectedItem's QueryDescription as the tooltip for the whole list box, not for
    ''' each item.
    ''' </summary>
    Public Sub DisplayQueryDescription(ByVal clb As CheckedListBox) Implements IViewEditor.DisplayQueryDescription
        Try
            Dim theItemObject As SelectableQueryObject = CType(clb.SelectedItem, SelectableQueryObject)
            ttQDescription.SetToolTip(clb, theItemObject.QueryDescription)
        Catch ex As Exception
            'do nothing--this is caused when the last click was the first click on a new window(clb)

            '(when a new list/window is selected, the previously selected list keeps focus, 
            'and also retains the SelectedObject as selected, (even though it is not Selected)
            'this throws off the user control.  If Focus moved to new CLB, ignore the 
            'SelectedObject in the previous (last focused upon) CLB ( i.e. don't do anything )
            'When a new selection is made in the current CLB (the one that has focus by the user)
            'then SET the tooltiptext to display the Object that has been selected

        End Try
    End Sub


    ''' <summary>
    ''' Clears all five boxes by name, including the hidden bottom ones. A box added elsewhere but
    ''' not listed here would keep its checks.
    ''' </summary>
    Public Sub ClearCheckedItems() Implements IViewEditor.ClearCheckedItems
        Dim i As Integer

        For i = 0 To clbOnlyTheLonly.Items.Count - 1
            clbOnlyTheLonly.SetItemChecked(i, False)
        Next
        For i = 0 To clbTopLeft.Items.Count - 1
            clbTopLeft.SetItemChecked(i, False)
        Next
        For i = 0 To clbTopRight.Items.Count - 1
            clbTopRight.SetItemChecked(i, False)
        Next
        For i = 0 To clbBottomLeft.Items.Count - 1
            clbBottomLeft.SetItemChecked(i, False)
        Next
        For i = 0 To clbBottomRight.Items.Count - 1
            clbBottomRight.SetItemChecked(i, False)
        Next

    End Sub

    ''' <summary>
    ''' The names passed to CLBFiller are those of the same three boxes added to
    ''' _listOfCheckedListBoxes, so the name lookups in the returned table find them. Items are
    ''' appended, so a second call would duplicate both the boxes in the list and their items.
    ''' </summary>
    Private Sub LoadCLBInOrderDescribedInBVERules(ByVal imageOf_BVERuleTable As DataTable, ByVal imageof_tblPossibleContainerNames As DataTable)

        _listOfCheckedListBoxes.Add(clbOnlyTheLonly)
        _listOfCheckedListBoxes.Add(clbTopLeft)
        _listOfCheckedListBoxes.Add(clbTopRight)
        clbBottomLeft.Visible = False
        clbBottomRight.Visible = False

        Dim aCheckedListBox As CheckedListBox
        Dim listBoxes As New ArrayList
        listBoxes.Add(clbOnlyTheLonly.Name)
        listBoxes.Add(clbTopLeft.Name)
        listBoxes.Add(clbTopRight.Name)
        Dim clbFiller As New CLBFiller(imageOf_BVERuleTable, imageof_tblPossibleContainerNames, _version)
        Dim returnedHashTable As Hashtable = clbFiller.LoadCheckedListBoxes(listBoxes)
        Dim count As Integer

        For Each aCheckedListBox In _listOfCheckedListBoxes
            ' The returned table is keyed by box name and holds a CheckedListBox per name. A box
            ' whose name is absent is left empty.
            If returnedHashTable.Item(aCheckedListBox.Name) IsNot Nothing Then
                For count = 0 To CType(returnedHashTable.Item(aCheckedListBox.Name), CheckedListBox).Items.Count - 1
                    ' Copies each item object into the visible box rather than reusing the
                    ' returned box itself.
                    aCheckedListBox.Items.Add(CType(returnedHashTable.Item(aCheckedListBox.Name), CheckedListBox).Items(count))
                Next
            End If
        Next
    End Sub


    '''<Summary>This constructor draws the tabpage for fluxStockChanges</Summary>
    <Welvevik.VB.Comments.VBXmlComment("This constructor draws the tabpage for fluxStockChanges")> _
    Public Sub New(ByVal version As Integer, ByRef BVERulesAgent As RulesDB)
        MyBase.New()
        ' Set before InitializeComponent and the string-resource lookups below, so any
        ' culture-dependent work in them uses this culture.
        System.Threading.Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci


        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Fixes keyboard tab order across the four group boxes, top row first.
        grbTopLeft.TabIndex = 0
        grbTopRight.TabIndex = 1
        grbBottomLeft.TabIndex = 2
        grbBottomRight.TabIndex = 3

        _categoryID = [Global].StringUtilities.GetStringResource("PostVisStockChanges")
        _version = version

        ' Used both as the rules table to fetch below and as the SQLRulesTableName exposed to
        ' callers.
        _mySQLRulesTableName = "tblStockChangesSQL"
        _xAxisTitle = [Global].StringUtilities.GetStringResource("PostVisYears")
        _xAxisDataType = SoftwareFX.ChartFX.DataType.Date

        ' Must follow the assignments above, because the table name and _version are read during
        ' loading.
        Me.LoadCLBInOrderDescribedInBVERules(BVERulesAgent.GetRuleTable(_mySQLRulesTableName), BVERulesAgent.GetRuleTable("tblPossibleContainerNames"))


    End Sub

    ''' <summary>
    ''' Each SelectedIndexChanged handler forwards the sending box so the tooltip attaches to the
    ''' list the user is working in.
    ''' </summary>
    Private Sub clbTopLeft_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbTopLeft.SelectedIndexChanged
        Me.DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub

    Private Sub clbOnlyTheLonly_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbOnlyTheLonly.SelectedIndexChanged
        Me.DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub

    Private Sub clbBottomLeft_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbBottomLeft.SelectedIndexChanged
        Me.DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub

    Private Sub clbBottomRight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbBottomRight.SelectedIndexChanged
        Me.DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub
    Private Sub clbTopRight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbTopRight.SelectedIndexChanged
        Me.DisplayQueryDescription(CType(sender, CheckedListBox))
    End Sub
End Class
