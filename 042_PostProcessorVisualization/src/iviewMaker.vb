' Holds one saved report view definition: its SQL, applied filters, query objects, grid columns
' and chart settings, all of which the user edits through the frmBVEvTwo dialog. EditGUI opens
' that dialog, prefilled from this view when it already has SQL, and copies every result back only
' when the user presses OK. Persistence and cloning both go through GetObjectData and the
' protected constructor, which write and read each serializable field under its own field name.
' Clone round-trips the view through an in-memory BinaryFormatter and then gives the copy a fresh
' GUID, which is the only caller the GUID setter accepts.
Imports System.Data
Imports System.Data.Odbc
Imports System.Runtime.Serialization
Imports System.Collections.ArrayList
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.IO
Imports System.Reflection


''' <summary>
''' A report view that the view manager can edit, clone, run against a results database and persist
''' as a whole object.
''' </summary>
<Serializable()> Public Class IviewMaker
    Implements IView
    Implements ISerializable
    '///*Private members*/
    Private _title As String
    ''' <summary>
    ''' Identity of the view, created in the constructor; only Clone replaces it, so every copy gets
    ''' its own identity.
    ''' </summary>
    Private _guid As System.Guid
    Private _description As String

    Private _mdiParent As Form

    Private _version As Integer
    Private _divideByArea As Boolean
    Private _madeForThisProjectOnly As Boolean


    ''' <summary>
    ''' Starts as an empty SqlObject rather than Nothing; EditGUI uses its text to decide whether to
    ''' open the dialog blank or prefilled.
    ''' </summary>
    Private _sql As SqlObject = New SqlObject()

    Private _listOfQueryObjects As ArrayList

    Private _gridTitle As String
    Private _colCollection As GridColumnCollection

    Private _chartEnabled As Boolean
    Private _chartTitle As String
    Private _chartType As SoftwareFX.ChartFX.Gallery
    Private _chartAxisXTitle As String
    Private _chartAxisXValue As String
    Private _chartAxisDataType As SoftwareFX.ChartFX.DataType
    Private _chartAxisYTitle As String
    Private _chartAxisXColumn As String
    Private _chartToolbar As Boolean
    Private _chartLegend As Boolean

    'if the user chooses to apply filters then the uniqueID and version number for each filter is stored here
    Private _categoryID As String
    Private _appliedFiltersList As ArrayList

    ''' <summary>
    ''' Cached result of TotalArea; as a field it is also serialized along with the rest of the
    ''' view.
    ''' </summary>
    Private simulationArea As Double = 0

    '/*Constructor*/
    Public Sub New()
        ' A new view gets a new identity; deserialized views take theirs from the stream instead,
        ' since that constructor does not run this one.
        _guid = System.Guid.NewGuid()
        _colCollection = New GridColumnCollection()
    End Sub
    '/*Deserialization Constructor*/
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        Dim MemberCount As Integer
        ' Reads back the same member list GetObjectData writes, so names and types line up field
        ' by field.
        Dim Fields() As MemberInfo = FormatterServices.GetSerializableMembers(Me.GetType(), context)
        MemberCount = 0
        Dim MemberField As FieldInfo
        For MemberCount = 0 To Fields.Length - 1
            MemberField = CType(Fields(MemberCount), FieldInfo)
            Try
                ' Each value is fetched by field name and converted to that field's declared type
                ' before it is set.
                MemberField.SetValue(Me, info.GetValue(MemberField.Name, MemberField.FieldType))
            Catch ex As SerializationException
                ' GetValue raises SerializationException when a name is absent from the stream, as
                ' in data saved before a field existed; such fields keep whatever value they held
                ' before the loop.
                If ex.Message.EndsWith("was not found.") Then
                    'Member not serialized, keep default values
                Else
                    ' Any other deserialization failure is rethrown with a localized message,
                    ' keeping the original as the inner exception.
                    Throw New Exception([Global].StringUtilities.GetStringResource("ErrorWhileDeserelizing"), ex)
                End If
            End Try
        Next
    End Sub

    ''the GUI is shared by many other modules and they want to display the slightly different versions of the GUI which could be identified from the EditorbyWhich view was created, it is used currently in frmViewManager to toggle between showgraph, showgrid dropdown options to only show graph for datadelegation retrieved views and showgrid for graphview retrieved views as such.
    Public ReadOnly Property EditorByWhichViewIsCreated() As enumEditorNames Implements IView.EditorByWhichViewIsCreated
        Get
            ' Always reports the Views editor, so the view manager treats every IviewMaker as an
            ' editor-built view.
            Return enumEditorNames.Views
        End Get
    End Property
    'this indicates if this view is specified for this project only or not 
    Public ReadOnly Property madeForThisProjOnly() As Boolean Implements IView.madeForThisProjOnly
        Get
            Return _madeForThisProjectOnly
        End Get
    End Property
    Public Property DivideByArea() As Boolean Implements IView.DivideByArea
        Get
            Return _divideByArea
        End Get
        Set(ByVal Value As Boolean)
            ' The setter stores False whatever value it is given; EditGUI writes the field
            ' directly to keep the dialog's choice.
            _divideByArea = False
        End Set
    End Property
    ''determines total area of simulation at time step=0
    Public Function TotalArea(ByVal dbPath As String) As Double Implements IView.TotalArea
        ' Sums Area over the rows at time step 0 only; with no such rows Sum yields NULL, which
        ' the DBNull check below turns into 0.
        Dim Query As String = "SELECT Sum(tblAgeIndicators.Area) AS SumOfArea FROM(tblAgeIndicators) WHERE ((tblAgeIndicators.TimeStep)=0);"
        Dim TotAreaConn As dbConnector = New dbConnector(dbPath)
        Dim Result As System.Data.DataTable = TotAreaConn.ExecuteQuery(Query)
        If Convert.IsDBNull(Result.Rows(0)(0)) Then
            Me.simulationArea = 0
        Else
            ' For example, two time-step-0 rows of area 10 and 15.5 give 25.5, which is cached and
            ' returned.
            Me.simulationArea = Convert.ToDouble(Result.Rows(0)(0))
        End If
        Return Me.simulationArea
    End Function
    Public ReadOnly Property ViewCategory() As ViewType Implements IView.ViewCategory
        Get
            ' The category ID is turned into an English name first, so the cases below match fixed
            ' English strings; a name outside this list throws.
            Dim categoryName As String = frmBVEvTwo.GetEnglishCategoryName(Me.categoryID)
            Select Case categoryName
                Case "Stocks"
                    Return ViewType.Stocks
                Case "Stock Changes"
                    Return ViewType.StockChanges
                Case "Ecosystem Indicators"
                    Return ViewType.EcoSystemIndicators
                Case "Ecosystem Transfers"
                    Return ViewType.EcoSystemTransfers
                Case "Emissions"
                    Return ViewType.Emissions
                Case "Disturbed Area"
                    Return ViewType.DisturbedArea
                Case "Age Classes"
                    Return ViewType.AgeClasses
                Case "Age Classes by Time Step"
                    Return ViewType.AgeClassesByTimeStep
                Case "Disturbance Transfers"
                    Return ViewType.DisturbanceTransfers
                Case "Unrealized Disturbance"
                    Return ViewType.UnrealizedDisturbances
                Case Else
                    Throw New InvalidOperationException("Invalid view category")
            End Select
        End Get
    End Property
    Public Property Title() As String Implements IView.Title
        Get
            Return _title
        End Get
        Set(ByVal Value As String)
            _title = Value
        End Set
    End Property
    Public Property GUID() As System.Guid Implements IView.GUID
        Get
            Return _guid
        End Get
        Set(ByVal Value As System.Guid)
            ' The setter inspects its own call stack; frame 1 is the immediate caller.
            Dim m_Stack As System.Diagnostics.StackTrace
            m_Stack = New System.Diagnostics.StackTrace(False)
            ' The caller's frame text contains "Clone at offset " only when the caller is Clone,
            ' so any other assignment throws.
            If m_Stack.GetFrame(1).ToString().IndexOf("Clone at offset ") = -1 Then
                Throw New Exception([Global].StringUtilities.GetStringResource("GUIinCloneOnly"))
            End If
            _guid = Value
        End Set
    End Property
    Public Property Description() As String Implements IView.Description
        Get
            Return _description
        End Get
        Set(ByVal Value As String)
            _description = Value
        End Set
    End Property
    Public Property Parent() As Form Implements IView.Parent
        Get
            Return _mdiParent
        End Get
        Set(ByVal Value As Form)
            _mdiParent = Value
        End Set
    End Property
    Public Property categoryID() As String
        Get
            Return _categoryID
        End Get
        Set(ByVal Value As String)
            _categoryID = Value
        End Set
    End Property
    Public Property version() As Integer
        Get
            Return _version
        End Get
        Set(ByVal Value As Integer)
            _version = Value
        End Set
    End Property
    Public Property SQLItem() As SqlObject Implements IView.SQLItem
        Get
            Return _sql
        End Get
        Set(ByVal Value As SqlObject)
            _sql = Value
        End Set
    End Property
    Public Property AppliedFiltersList() As ArrayList Implements IView.AppliedFiltersList
        Get
            Return _appliedFiltersList
        End Get
        Set(ByVal Value As ArrayList)
            _appliedFiltersList = Value
        End Set
    End Property
    Public Property listOfQueryObjects() As ArrayList
        Get
            Return _listOfQueryObjects
        End Get
        Set(ByVal Value As ArrayList)
            _listOfQueryObjects = Value
        End Set
    End Property
    Public Property IsGraphable() As Boolean Implements IView.IsGraphable
        Get
            Return _chartEnabled
        End Get
        Set(ByVal Value As Boolean)
            _chartEnabled = Value
        End Set
    End Property
    Public Property GraphType() As SoftwareFX.ChartFX.Gallery Implements IView.GraphType
        Get
            Return _chartType
        End Get
        Set(ByVal Value As SoftwareFX.ChartFX.Gallery)
            _chartType = Value
        End Set
    End Property
    Public Property GraphXAxisTitle() As String Implements IView.GraphXAxisTitle
        Get
            Return _chartAxisXTitle
        End Get
        Set(ByVal Value As String)
            _chartAxisXTitle = Value
        End Set
    End Property
    Public Property GraphXAxisValue() As String Implements IView.GraphXAxisValue
        Get
            Return _chartAxisXValue
        End Get
        Set(ByVal Value As String)
            _chartAxisXValue = Value
        End Set
    End Property
    Public Property GraphYAxisTitle() As String Implements IView.GraphYAxisTitle
        Get
            Return _chartAxisYTitle
        End Get
        Set(ByVal Value As String)
            _chartAxisYTitle = Value
        End Set
    End Property
    Public Property GraphLegend() As Boolean Implements IView.GraphLegend
        Get
            Return _chartLegend
        End Get
        Set(ByVal Value As Boolean)
            _chartLegend = Value
        End Set
    End Property
    Public Property GraphToolbar() As Boolean Implements IView.GraphToolbar
        Get
            Return _chartToolbar
        End Get
        Set(ByVal Value As Boolean)
            _chartToolbar = Value
        End Set
    End Property
    Public Property XAxisDataType() As SoftwareFX.ChartFX.DataType Implements IView.XAxisDataType
        Get
            Return _chartAxisDataType
        End Get
        Set(ByVal Value As SoftwareFX.ChartFX.DataType)
            _chartAxisDataType = Value
        End Set
    End Property
    Public Property GridColumns() As GridColumnCollection Implements IView.GridColumns
        Get
            Return _colCollection
        End Get
        Set(ByVal Value As GridColumnCollection)
            _colCollection = Value
        End Set
    End Property

    '/*Serialization*/
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        Dim MemberCount As Integer
        ' The same member list the deserialization constructor walks, so every field written here
        ' can be read back by name.
        Dim Fields() As MemberInfo = FormatterServices.GetSerializableMembers(Me.GetType(), context)
        MemberCount = 0
        For MemberCount = 0 To Fields.Length - 1
            ' Each field is stored under its declared name.
            info.AddValue(Fields(MemberCount).Name, CType(Fields(MemberCount), FieldInfo).GetValue(Me))
        Next
    End Sub

    ' /*Calls appropraite generator form for the view manager to use*/
    ' /*It is a gridview because only grids are saved as Views*/
    Public Function EditGUI() As DialogResult Implements IView.EditGUI

        ' A blank dialog is built first and is only replaced when there is existing SQL to edit.
        Dim genForm As frmBVEvTwo = New frmBVEvTwo

        'now we want to send data into editGUI from clon since this function is also used when cloning  
        If _sql IsNot Nothing AndAlso _sql.ToString().Trim() <> "" Then
            ' The blank form is disposed before building one from this view, so the dialog opens
            ' with the current settings, as when editing a clone.
            genForm.Dispose()
            genForm = New frmBVEvTwo(Me)
        End If

        Try
            ' Any result other than OK leaves every field of the view untouched.
            If genForm.ShowDialog() <> DialogResult.OK Then
                'gui cancelled
                genForm.Dispose()
                Return DialogResult.Cancel
            End If
        Catch ex As Exception
            ' Errors from the dialog are logged, the log window is shown and the edit is treated
            ' as cancelled.
            Logger.Log.WriteLine(ex.Message, Logger.EnumModule.LogIcons.cross)
            Logger.Log.Show(Nothing)
            genForm.Dispose()
            Return DialogResult.Cancel
        End Try

        Title = genForm.graphTitle
        Description = genForm.description
        version = genForm.version
        ' The dialog's SQL is wrapped in a new SqlObject instead of being kept by reference.
        _sql = New SqlObject(genForm.sql)
        ' Passed ByRef so the field is replaced by a fresh list of copies, not shared with the
        ' disposed dialog.
        CopyQueryObjects(genForm.listOfQueryObjects, _listOfQueryObjects)
        ' Same copying pattern as for the query objects, applied to the filters.
        CopyAppliedFilters(genForm.ListOfAppliedFilters, _appliedFiltersList)

        _madeForThisProjectOnly = genForm.madeForThisProjectOnly
        GridColumns = genForm.gridColumns
        IsGraphable = genForm.isGraphable
        GraphXAxisTitle = genForm.xAxisTitle
        GraphYAxisTitle = genForm.yAxisTitle
        GraphXAxisValue = genForm.xAxisValue
        GraphToolbar = genForm.toolBar
        GraphLegend = genForm.graphLegend
        GraphType = genForm.graphType
        ' Written to the field; XAxisDataType would store the same value.
        _chartAxisDataType = genForm.xAxisDataType
        categoryID = genForm.categoryID
        ' Written to the field rather than through DivideByArea, whose setter stores False
        ' regardless of its argument.
        _divideByArea = genForm.DivideByArea
        _madeForThisProjectOnly = genForm.madeForThisProjectOnly
        ' The form is disposed only after every value has been read from it.
        genForm.Dispose()

        Return DialogResult.OK
    End Function

    Public Function Clone() As Object Implements IView.Clone
        ''i have split the work in two steps, first cloning the guiObj by making a copy of this view and then, copyting all the members mentioned in the practical copy constructor pattern ,p300-304 shu ang-fox to the clone.
        Try
            Dim stream As New MemoryStream
            Dim deserializer As New BinaryFormatter
            ' Serializing calls GetObjectData; deserializing below runs the protected constructor,
            ' so the copy gets its own field values.
            deserializer.Serialize(stream, Me)
            ' The stream is rewound so Deserialize reads from the first byte written.
            stream.Position = 0

            Dim guiObj As IviewMaker = CType(deserializer.Deserialize(stream), IviewMaker)

            ' Assigned from inside Clone, which is the only caller the GUID setter's stack check
            ' lets through.
            guiObj.GUID = System.Guid.NewGuid()
            Return guiObj
        Catch ex As Exception
            ' Any failure surfaces as one exception whose localized message includes the
            ' underlying error text.
            Dim msg As String = String.Format([Global].StringUtilities.GetStringResource("couldNotDuplicate"), ex.Message)
            Throw New Exception(msg)
        End Try
    End Function
    Private Sub CopyQueryObjects(ByVal srcList As ArrayList, ByRef targetList As ArrayList)
        ' Assigning the ByRef parameter replaces the caller's variable; the list it held before is
        ' not modified.
        targetList = New ArrayList
        For Each srcQueryObject As QueryObject In srcList
            ' Each element is copied through QueryObject's copy constructor and cast from the
            ' untyped ArrayList.
            Dim targetQueryObject As QueryObject = New QueryObject(srcQueryObject)
            targetList.Add(targetQueryObject)
        Next

    End Sub
    Private Sub CopyAppliedFilters(ByVal srcList As ArrayList, ByRef targetList As ArrayList)
        ' Same pattern as CopyQueryObjects: the caller's list is replaced by new AppliedFilter
        ' copies, in source order.
        targetList = New ArrayList
        For Each sourceFilter As AppliedFilter In srcList
            Dim targetFilter As New AppliedFilter(sourceFilter)
            targetList.Add(targetFilter)
        Next
    End Sub
End Class
