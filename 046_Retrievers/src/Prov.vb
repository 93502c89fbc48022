Option Strict Off
Option Explicit On 
Imports InventoryDefinitionDataset
Imports SimulationDataset
Imports Logger
Imports System.Text

''' <summary>
''' Builds one space-separated inventory line from a single data row. The text is assembled once
''' in the constructor and is only read afterwards.
''' </summary>
Public Class Prov
    Dim SPUID As Integer
    Dim AdminBoundaryID As Integer
    Dim EcoboundaryID As Integer
    Dim historicGCID_ As Integer
    Dim lastPassGCID_ As Integer
    Dim _intAgeClass As Integer
    Dim Age As Integer
    Dim _sbProv As New StringBuilder
    Dim _sbClassif As New StringBuilder
    Dim _sglArea As Single
    Dim _intDistType As Integer = 2   'set to fire disturbance
    Dim _strProv As String
    '--------------------------------------------------------
    Dim i As Integer
    Dim row1 As DataRow
    Dim bl As Boolean = True
    Dim HistoricDisturbanceType As Integer
    Dim LastPassDisturbanceType As Integer
    Dim Delay As Integer
    Dim LandClass As Integer
    Dim PolygonID As Integer
    '--------------------------------------------------------

    Public Sub New(ByVal row As DataRow, ByVal Age As Integer, _
                  ByVal tblAgeClass As DataTable, ByVal tblClassif As DataTable, _
                  ByVal historicDMID As Integer, ByVal lastPassDMID As Integer, ByVal ISSpatial As Boolean)

        'Spatial Information is only used once to create the AU file(s).
        'The contents of the files are then stored in the 
        'ange apps support table at plot level. 

        'Sorting the columns to have the appropriate values for the AU
        'file
        Dim iRowIndex As Integer = 0
        Dim iAuditID As Integer = 1
        Dim iSPUID As Integer = 2
        Dim iAdminBoundaryID As Integer = 3
        Dim iEcoboundaryID As Integer = 4
        Dim isliverybarren As Integer = 5
        Dim iTreeStartAge As Integer = 6
        Dim iArea As Integer = 7
        Dim iDelay As Integer = 8
        Dim iCarbonContent As Integer = 9
        Dim iHistoricGCID As Integer = 10
        Dim iLastPassGCID As Integer = 11
        Dim iHistoricDistType As Integer = 12
        Dim iLastPassDisType As Integer = 13
        Dim iPolygonID As Integer = 14

        ' Columns are read by position, not by name, so the source table must keep this column
        ' order. A null cell makes CType throw InvalidCastException.
        SPUID = CType(row.Item(iSPUID), Integer)                        'SPUID
        AdminBoundaryID = CType(row.Item(iAdminBoundaryID), Integer)    'AdminBoundary
        EcoboundaryID = CType(row.Item(iEcoboundaryID), Integer)        'EcoBoundary
        historicGCID_ = CType(row.Item(iHistoricGCID), Integer)         'historicGrowthCurve
        lastPassGCID_ = CType(row.Item(iLastPassGCID), Integer)         'lastPassGrowthCurve
        Age = CType(row.Item(iTreeStartAge), Integer)                   'This is the adjusted start age, because of delay
        HistoricDisturbanceType = CType(row.Item(iHistoricDistType), Integer)     'this is the disturbance code for the historic disturbance
        LastPassDisturbanceType = CType(row.Item(iLastPassDisType), Integer)      'This is the lastPass disturbance code
        Delay = CType(row.Item(iDelay), Integer)                        'delay use with llivery
        LandClass = CType(row.Item(iCarbonContent), Integer)            'Landclass to differentiate carbon content
        PolygonID = CType(row.Item(iPolygonID), Integer)                'PolygonID for spatial data

        Dim str As String = ""
        ' The spatial layout puts PolygonID first. Every other field keeps the same relative
        ' order.
        If ISSpatial Then
            str = PolygonID & " " & SPUID & " " & AdminBoundaryID & " " & EcoboundaryID & " " & lastPassGCID_ & " " & historicGCID_ & " "
        Else
            str = SPUID & " " & AdminBoundaryID & " " & EcoboundaryID & " " & lastPassGCID_ & " " & historicGCID_ & " "

        End If

        ' One value per classifier row, taken from column 2 in the table's row order. A value
        ' of -1 is written as 99.
        For Each row1 In tblClassif.Rows
            If CType(row1(2), Integer) = -1 Then
                _sbClassif.Append("99" & " ")
            Else
                _sbClassif.Append(row1(2).ToString & " ")
            End If
        Next

        ' Each classifier already ends in a space, so an extra space follows the last one.
        ' Example, non-spatial, with SPUID 5, admin 1, eco 2, last-pass GC 3, historic GC 4
        ' and classifiers 7 and -1: the line starts "5 1 2 3 4 7 99  ". Area is the only value
        ' written as a Double.
        _sbProv.Append(str & _sbClassif.ToString & " " & HistoricDisturbanceType & " " & LastPassDisturbanceType & " " & Convert.ToDouble(row.Item(iArea)) & " " & Age & " " & historicDMID & " " & lastPassDMID & " " & Delay & " " & LandClass & " " & vbCrLf)
    End Sub

    '***********************************************************************************************
    ' String    :   Le string du province
    '***********************************************************************************************
    Public ReadOnly Property strProv() As String
        Get
            Return _sbProv.ToString
        End Get
    End Property
    ''' <summary>
    ''' The Integer ID is widened to Double.
    ''' </summary>
    Public ReadOnly Property HistoricGCID() As Double
        Get
            Return historicGCID_
        End Get
    End Property
    Public ReadOnly Property LastPassGCID() As Double
        Get
            Return lastPassGCID_
        End Get
    End Property
End Class
