''' <summary>
''' Holds the settings for one query together with how its result is shown, both as a ChartFX chart
''' (title, gallery type, axis value and titles, toolbar, legend) and as a grid (title, columns,
''' sort order, column width), plus a version number and a unit. Every value is set once through the
''' constructor and only read afterwards through read-only properties, so an instance cannot change
''' after it is built. Callers pass only the settings they need by name and the rest keep their
''' defaults.
''' </summary>
Public Class BVEObject
    Private _sqlString As String
    Public ReadOnly Property SQLString() As String
        Get
            Return _sqlString
        End Get
    End Property

    Private _graphTitle As String
    Public ReadOnly Property GraphTitle() As String
        Get
            Return _graphTitle
        End Get
    End Property

    Private _graphType As SoftwareFX.ChartFX.Gallery
    Public ReadOnly Property GraphType() As SoftwareFX.ChartFX.Gallery
        Get
            Return _graphType
        End Get
    End Property

    Private _xAxisValue As String
    Public ReadOnly Property xAxisValue() As String
        Get
            Return _xAxisValue
        End Get
    End Property

    Private _xAxisTitle As String
    Public ReadOnly Property xAxisTitle() As String
        Get
            Return _xAxisTitle
        End Get
    End Property

    Private _yAxisTitle As String
    Public ReadOnly Property yAxisTitle() As String
        Get
            Return _yAxisTitle
        End Get
    End Property

    Private _isGraphable As Boolean
    Public ReadOnly Property IsGraphable() As Boolean
        Get
            Return _isGraphable
        End Get
    End Property

    Private _toolBar As Boolean
    Public ReadOnly Property Toolbar() As Boolean
        Get
            Return _toolBar
        End Get
    End Property

    Private _graphLegend As Boolean
    Public ReadOnly Property GraphLegend() As Boolean
        Get
            Return _graphLegend
        End Get
    End Property

    Private _gridTitle As String
    Public ReadOnly Property GridTitle() As String
        Get
            Return _gridTitle
        End Get
    End Property

    Private _column As GridColumn
    Public ReadOnly Property Column() As GridColumn
        Get
            Return _column
        End Get
    End Property

    Private _gridColumns As GridColumnCollection
    ''' <summary>
    ''' The property name GirdColumns is part of the public surface, so renaming it would break
    ''' every caller that reads it.
    ''' </summary>
    Public ReadOnly Property GirdColumns() As GridColumnCollection
        Get
            Return _gridColumns
        End Get
    End Property

    Private _sortType As SortEnum
    Public ReadOnly Property SortType() As SortEnum
        Get
            Return _sortType
        End Get
    End Property

    Private _colWidth As Integer
    Public ReadOnly Property ColWidth() As Integer
        Get
            Return _colWidth
        End Get
    End Property

    Private _version As Integer
    Public ReadOnly Property Version() As Integer
        Get
            Return _version
        End Get
    End Property

    Private _unit As String
    Public ReadOnly Property Unit() As String
        Get
            Return _unit
        End Get
    End Property

    ''' <summary>
    ''' With no arguments the object has empty strings for all text, a Lines chart, IsGraphable,
    ''' Toolbar and GraphLegend all False, ascending sort, zero width and version, and Nothing for
    ''' both Column and gridColumns, so readers of Column or GirdColumns must allow for Nothing.
    ''' </summary>
    Public Sub New(Optional ByVal sqlString As String = "", Optional ByVal graphTitle As String = "", Optional ByVal graphType As SoftwareFX.ChartFX.Gallery = SoftwareFX.ChartFX.Gallery.Lines, Optional ByVal xAxisValue As String = "", Optional ByVal xAxisTitle As String = "", Optional ByVal yAxisTitle As String = "", Optional ByVal isGraphable As Boolean = False, Optional ByVal toolBarReqd As Boolean = False, Optional ByVal graphLegend As Boolean = False, Optional ByVal gridTitle As String = "", Optional ByVal Column As GridColumn = Nothing, Optional ByVal gridColumns As GridColumnCollection = Nothing, Optional ByVal sortType As SortEnum = SortEnum.ASC, Optional ByVal colWidth As Integer = 0, Optional ByVal version As Integer = 0, Optional ByVal unit As String = "")
        _sqlString = sqlString
        _graphTitle = graphTitle
        _graphType = graphType
        _xAxisValue = xAxisValue
        _xAxisTitle = xAxisTitle
        _yAxisTitle = yAxisTitle
        _isGraphable = isGraphable
        ' The toolBarReqd argument is what the Toolbar property returns.
        _toolBar = toolBarReqd
        _graphLegend = graphLegend
        _gridTitle = gridTitle
        ' The single Column and the gridColumns collection are stored separately; nothing here
        ' ties the one to the other.
        _column = Column
        _gridColumns = gridColumns
        _sortType = sortType
        _colWidth = colWidth
        _version = version
        _unit = unit
    End Sub

End Class
