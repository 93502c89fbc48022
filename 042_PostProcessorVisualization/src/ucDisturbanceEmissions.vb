' Presents disturbance emission queries as four checked list boxes on a user control and exposes
' them to a charting host through the IViewEditor members. The versioned constructor sets the UI
' culture, builds the designer layout, fixes the category, rules table name and numeric year axis,
' then fills the boxes from two rule tables via CLBFiller. The host then reads CheckedItems to
' learn which queries were ticked. Selection changes show each query's description as a tooltip,
' and ClearCheckedItems unticks everything.
Imports System
Imports System.Windows.Forms
Imports System.Collections
Imports StringUtilities
Imports System.Threading
Imports System.ComponentModel
Imports Welvevik.VB.Comments

Public Class ucDisturbanceEmissions
    Inherits UserControl
    Implements IViewEditor

    Dim _imageOf_tblFluxStockChangesSQL As New DataTable
    Private _version As Integer
    Public _categoryID As String
    Public _mySQLRulesTableName As String
    Public _myHashSQL As New Hashtable()
    Public _xAxisTitle As String
    Public _xAxisDataType As SoftwareFX.ChartFX.DataType
    ''' <summary>
    ''' Holds the four list boxes in top-left, top-right, bottom-left, bottom-right order; this
    ''' order sets both the names sent to CLBFiller and the order in which items are copied.
    ''' </summary>
    Public _listOfCheckedListBoxes As New ArrayList

#Region "STUFF FOR VIEWEDITOR INTERFACE"
    'This is an interface: any function declared here MUST be defined in the class.
    Public ReadOnly Property CategoryID() As String Implements IViewEditor.CategoryID
        Get
            Return _categoryID
        End Get
    End Property

    Public ReadOnly Property ListOfCheckedListBoxes() As System.Collections.ArrayList Implements IViewEditor.ListOfCheckedListBoxes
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

    Public ReadOnly Property XAxisDataType() As SoftwareFX.ChartFX.DataType Implements IViewEditor.XAxisDataType
        Get
            Return _xAxisDataType
        End Get
    End Property

    Public ReadOnly Property DefaultGraphType() As SoftwareFX.ChartFX.Gallery Implements IViewEditor.DefaultGraphType
        Get
            Return SoftwareFX.ChartFX.Gallery.Lines
        End Get
    End Property

    'This function returns those SelectableQueryObject items in the CLBs which have been checked.
    Public ReadOnly Property CheckedItems() As SelectableQueryObject() Implements IViewEditor.CheckedItems
        Get
            ' Gathers the checked SelectableQueryObject items of every list box CLBFiller.GetCLBs
            ' returns for this control into one typed array, box by box in the order GetCLBs gives
            ' them.
            Dim AL As ArrayList
            Dim myArray As SelectableQueryObject()
            Dim obj As Object
            Dim i As Integer

            Dim AL2 As New ArrayList

            AL = CLBFiller.GetCLBs(Me)


            For Each obj In AL
                Dim myObj As SelectableQueryObject
                For Each myObj In CType(obj, CheckedListBox).CheckedItems
                    AL2.Add(myObj)
                Next
            Next

            ' ReDim to Count - 1 gives exactly Count slots: with two items checked in one box and
            ' one in another, Count is 3 and indexes run 0 to 2; with nothing checked it is
            ' ReDim(-1), a zero-length array, and the copy loop does not run.
            ReDim myArray(AL2.Count - 1)

            For i = 0 To myArray.Length - 1
                myArray.SetValue(AL2(i), i)
            Next

            Return myArray

        End Get
    End Property

    Public Sub DisplayQueryDescription(ByVal clb As CheckedListBox) Implements IViewEditor.DisplayQueryDescription
        Try
            Dim selectedQO As SelectableQueryObject

            ' When nothing is selected, SelectedItem is Nothing, reading QueryDescription throws,
            ' and the empty Catch leaves the tooltip as it was; an item that is not a
            ' SelectableQueryObject fails the conversion and ends the same way.
            selectedQO = clb.SelectedItem

            ttQDescription.SetToolTip(clb, selectedQO.QueryDescription)

        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Public Sub ClearCheckedItems() Implements IViewEditor.ClearCheckedItems
        Dim i As Integer

        ' Unticks every item of each of the four boxes by index; an empty box skips its loop, and
        ' the items themselves stay listed.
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
    ''' Registers the four boxes, asks CLBFiller to build a name-keyed table of filled list boxes
    ''' from the SQL rules table and the container names table, then copies each built box's items
    ''' into the matching box on this control.
    ''' </summary>
    Private Sub LoadCLBInOrderDescribedInBVERules(ByVal imageOf_BVERuleTable As DataTable, ByVal imageof_tblPossibleContainerNames As DataTable)
        Dim currclb As CheckedListBox
        Dim listOfCLBNames As ArrayList
        Dim myCLBFiller As CLBFiller
        Dim myHashtable As Hashtable
        Dim i As Integer

        Me._listOfCheckedListBoxes.Add(clbTopLeft)
        Me._listOfCheckedListBoxes.Add(clbTopRight)
        Me._listOfCheckedListBoxes.Add(clbBottomLeft)
        Me._listOfCheckedListBoxes.Add(clbBottomRight)

        listOfCLBNames = New ArrayList()
        listOfCLBNames.Add(clbTopLeft.Name)
        listOfCLBNames.Add(clbTopRight.Name)
        listOfCLBNames.Add(clbBottomLeft.Name)
        listOfCLBNames.Add(clbBottomRight.Name)

        ' CLBFiller reads _version here, so the constructor must assign it before this method
        ' runs.
        myCLBFiller = New CLBFiller(imageOf_BVERuleTable, imageof_tblPossibleContainerNames, Me._version)
        myHashtable = myCLBFiller.LoadCheckedListBoxes(listOfCLBNames)

        For Each currclb In Me._listOfCheckedListBoxes
            ' Lookup is by control name, so LoadCheckedListBoxes must return an entry under each
            ' name passed in; a missing key gives Nothing and the Items access throws. Each call
            ' appends the boxes to the list again, and the constructor calls it once.
            For i = 0 To CType(myHashtable(currclb.Name), CheckedListBox).Items.Count - 1
                currclb.Items.Add(CType(myHashtable(currclb.Name), CheckedListBox).Items(i))
            Next
        Next
    End Sub
#End Region

#Region "STUFF THAT SPECIFIES THIS TAB PAGE"
    <VBXmlComment("This constructor draws the tabpage for fluxStockChanges")> _
    Public Sub New(ByVal version As Integer, ByRef BVERulesAgent As RulesDB)

        MyBase.New()

        ' The UI culture is set before InitializeComponent and the string lookups, so anything
        ' read from here on under the current UI culture uses StringUtilities.ci.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the WinForm Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        _categoryID = GetStringResource("PostVisEmissions")
        _version = version
        _mySQLRulesTableName = "tblDistEmissionSQL"
        _xAxisTitle = GetStringResource("PostVisYears")
        _xAxisDataType = SoftwareFX.ChartFX.DataType.Numeric

        ' The rules table name assigned just above selects which queries end up in the boxes.
        LoadCLBInOrderDescribedInBVERules(BVERulesAgent.GetRuleTable(_mySQLRulesTableName), BVERulesAgent.GetRuleTable("tblPossibleContainerNames"))
    End Sub

    ''' <summary>
    ''' All four selection handlers pass the sender box on, so the tooltip follows whichever box the
    ''' user clicked.
    ''' </summary>
    Private Sub clbBottomRight_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbBottomRight.SelectedIndexChanged
        DisplayQueryDescription(sender)
    End Sub

    Private Sub clbTopLeft_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbTopLeft.SelectedIndexChanged
        DisplayQueryDescription(sender)
    End Sub

    Private Sub clbTopRight_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbTopRight.SelectedIndexChanged
        DisplayQueryDescription(sender)
    End Sub

    Private Sub clbBottomLeft_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clbBottomLeft.SelectedIndexChanged
        DisplayQueryDescription(sender)
    End Sub

#End Region

End Class
