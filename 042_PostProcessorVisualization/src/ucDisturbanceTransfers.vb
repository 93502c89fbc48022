' Presents disturbance transfer queries in a single checked list box on a user control and exposes
' it to a charting host through the IViewEditor members. The versioned constructor sets the UI
' culture, builds the layout, fixes the category, rules table name and numeric year axis, then
' fills the box from two rule tables via CLBFiller. The host then reads CheckedItems for the
' ticked queries. Selection changes show the query description as a tooltip, and ClearCheckedItems
' unticks the box.
Imports System
Imports System.Windows.Forms
Imports System.Collections
Imports StringUtilities

Public Class ucDisturbanceTransfers
    Inherits UserControl
    Implements IViewEditor

    Dim _imageOf_tblFluxStockChangesSQL As New DataTable
    Private _version As Integer
    Private _categoryID As String
    Private _mySQLRulesTableName As String
    Private _myHashSQL As New Hashtable()
    Private _xAxisTitle As String
    Private _listOfCheckedListBoxes As New ArrayList
    Private _xAxisDataType As SoftwareFX.ChartFX.DataType

    ''' <summary>
    ''' Builds only the designer layout: the rule loading of the other constructor is skipped, so
    ''' the box and _listOfCheckedListBoxes stay empty, _version is 0 and the string properties
    ''' return Nothing.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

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
            ' Collects checked items from whatever boxes CLBFiller.GetCLBs returns for this
            ' control, not from _listOfCheckedListBoxes, and flattens them into one array; with no
            ' ticks, ReDim(-1) yields an empty array.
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

            ' With no selection, SelectedItem is Nothing, the QueryDescription read throws and the
            ' empty Catch leaves the tooltip unchanged.
            selectedQO = clb.SelectedItem

            ttQDescription.SetToolTip(clb, selectedQO.QueryDescription)

        Catch ex As Exception
            'do nothing
        End Try
    End Sub

    Public Sub ClearCheckedItems() Implements IViewEditor.ClearCheckedItems
        Dim i As Integer

        ' Unticks each item in the single box by index; the items remain listed.
        For i = 0 To clbOnlyTheLonly.Items.Count - 1
            clbOnlyTheLonly.SetItemChecked(i, False)
        Next
    End Sub

    ''' <summary>
    ''' Follows the same flow as the four-box emissions view with one box: register it, have
    ''' CLBFiller build a filled box keyed by its name, then copy those items across in order.
    ''' </summary>
    Private Sub LoadCLBInOrderDescribedInBVERules(ByVal imageOf_BVERuleTable As DataTable, ByVal imageof_tblPossibleContainerNames As DataTable)
        Dim currclb As CheckedListBox
        Dim listOfCLBNames As ArrayList
        Dim myCLBFiller As CLBFiller
        Dim myHashtable As Hashtable
        Dim i As Integer

        Me._listOfCheckedListBoxes.Add(Me.clbOnlyTheLonly)

        listOfCLBNames = New ArrayList()
        listOfCLBNames.Add(clbOnlyTheLonly.Name)

        ' _version must already hold the constructor argument here, since CLBFiller receives it.
        myCLBFiller = New CLBFiller(imageOf_BVERuleTable, imageof_tblPossibleContainerNames, _version)
        myHashtable = myCLBFiller.LoadCheckedListBoxes(listOfCLBNames)

        For Each currclb In Me._listOfCheckedListBoxes
            ' A missing name key in the returned table gives Nothing, and the Items access throws.
            For i = 0 To CType(myHashtable(currclb.Name), CheckedListBox).Items.Count - 1
                currclb.Items.Add(CType(myHashtable(currclb.Name), CheckedListBox).Items(i))
            Next
        Next
    End Sub
#End Region

#Region "STUFF THAT SPECIFIES THIS TAB PAGE"
    <Welvevik.VB.Comments.VBXmlComment("This constructor draws the tabpage for fluxStockChanges")> _
    Public Sub New(ByVal version As Integer, ByRef BVERulesAgent As RulesDB)

        MyBase.New()

        ' The culture is set before InitializeComponent and the string lookups, so anything read
        ' from here on under the current UI culture uses StringUtilities.ci.
        Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the WinForm Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        _categoryID = GetStringResource("PostVisDistTransfers")
        _version = version
        _mySQLRulesTableName = "tblDistTransfersSQL"
        _xAxisTitle = GetStringResource("PostVisYears")
        _xAxisDataType = SoftwareFX.ChartFX.DataType.Numeric

        ' The rules table name assigned just above selects which transfer queries fill the box.
        LoadCLBInOrderDescribedInBVERules(BVERulesAgent.GetRuleTable(_mySQLRulesTableName), BVERulesAgent.GetRuleTable("tblPossibleContainerNames"))
    End Sub

    ''' <summary>
    ''' Passes the sender box on, so its tooltip shows the description of the query just selected.
    ''' </summary>
    Private Sub clbOnlyTheLonly_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles clbOnlyTheLonly.SelectedIndexChanged
        DisplayQueryDescription(sender)
    End Sub

#End Region

End Class
