' Holds a grid column's name, sort direction and width, and serializes them by hand through
' ISerializable. GetObjectData writes the three values under fixed keys, with the sort stored as
' its enum member name. The protected deserialization constructor reads the same keys back and
' turns the text into the enum again, so the key names and spellings in both places must stay in
' step.
Imports System
Imports System.Runtime.Serialization
<Serializable()> Public Class GridColumn
    Implements System.Runtime.Serialization.ISerializable

    'Constructors
    Public Sub New(ByVal name As String, ByVal SortType As SortEnum, ByVal ColWidth As Integer)
        _name = name
        _sort = SortType
        _colWidth = ColWidth
    End Sub
    'Deserialization
    Protected Sub New(ByVal info As SerializationInfo, ByVal context As StreamingContext)
        _name = info.GetString("_name")
        Dim tmp As String

        tmp = info.GetString("_sort")
        ' Any stored text other than the three known names leaves _sort at the enum's zero value
        ' instead of failing.
        If tmp = "ASC" Then
            _sort = PostProcessorVisualization.SortEnum.ASC
        ElseIf tmp = "DESC" Then
            _sort = PostProcessorVisualization.SortEnum.DESC
        ElseIf tmp = "UNKNOWN" Then
            _sort = PostProcessorVisualization.SortEnum.UNKNOWN
        End If

        _colWidth = info.GetInt32("_colWidth")

    End Sub
    'Feilds
    Private _name As String
    Private _sort As PostProcessorVisualization.SortEnum
    Private _colWidth As Integer

    'Properties
    Public Property Name() As String
        Get
            Return _name
        End Get
        Set(ByVal Value As String)
            _name = Value
        End Set
    End Property

    Public Property SortType() As PostProcessorVisualization.SortEnum
        Get
            Return _sort
        End Get
        Set(ByVal Value As PostProcessorVisualization.SortEnum)
            _sort = Value
        End Set
    End Property

    Public Property ColWidth() As Integer
        Get
            Return _colWidth
        End Get
        Set(ByVal Value As Integer)
            _colWidth = Value
        End Set
    End Property

#Region "Serialization"
    Public Sub GetObjectData(ByVal info As SerializationInfo, ByVal context As StreamingContext) Implements ISerializable.GetObjectData
        info.AddValue("_name", _name)

        ' Stored as text rather than a number, so the string comparisons in the deserialization
        ' constructor depend on these enum member names.
        info.AddValue("_sort", _sort.ToString())

        info.AddValue("_colWidth", _colWidth)


    End Sub
#End Region
End Class
