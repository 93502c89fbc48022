' Holds one spatial unit's boundary IDs, read by column position from a DataRow, plus a
' two-character on/off code and a map from disturbance type to disturbance group. The constructor
' fixes the IDs; the group map is filled afterwards and read through the default indexer.
Option Explicit On 

Public Class SPU

    Private _ID As Integer
    Private _AdminID As Integer
    Private _EcoID As Integer
    Private _On As String
    ''' <summary>
    ''' Keys are disturbance types. SetDisturbanceGroup uses Add, which throws on a duplicate type,
    ''' while UpdateDisturbanceGroup's indexer assignment adds or overwrites.
    ''' </summary>
    Private _DistGroups As New Hashtable

    ''' <summary>
    ''' Row columns 0, 1 and 2 must hold ID, admin boundary ID and eco boundary ID; implicit Integer
    ''' conversion throws on DBNull or non-numeric cells.
    ''' </summary>
    Public Sub New(ByRef row As DataRow, ByVal activeSPU As Boolean)
        '*************************************************************************************************
        'created 20060121: initialize a spatial processing unit from the data passed in a DataRow
        '*************************************************************************************************
        _ID = row(0)
        _AdminID = row(1)
        _EcoID = row(2)
        If activeSPU = True Then
            _On = "01"
        Else
            _On = "00"
        End If

    End Sub

    Public Sub SetDisturbanceGroup(ByVal disturbanceType As Integer, ByVal disturbanceGroup As Integer)
        _DistGroups.Add(disturbanceType, disturbanceGroup)
    End Sub

    Public Sub UpdateDisturbanceGroup(ByVal disturbanceType As Integer, ByVal disturbanceGroup As Integer)
        _DistGroups(disturbanceType) = disturbanceGroup
    End Sub

    Default Public ReadOnly Property Item(ByVal DisturbanceType As Integer) As Integer
        Get
            ' For an unset type the Hashtable returns Nothing, which converts to 0.
            Return _DistGroups(DisturbanceType)
        End Get
    End Property

    Public ReadOnly Property ID() As Integer
        Get
            Return _ID
        End Get
    End Property

    Public ReadOnly Property AdminBoundaryID() As Integer
        Get
            Return _AdminID
        End Get
    End Property

    Public ReadOnly Property EcoBoundaryID() As Integer
        Get
            Return _EcoID
        End Get
    End Property

    Public ReadOnly Property OnOffSwitch() As String
        Get
            Return _On
        End Get
    End Property

End Class
