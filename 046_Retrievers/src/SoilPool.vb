' Stores one soil pool's decay parameters, read by column position from a DataRow, and exposes
' each through a read-only property; no value changes after construction.
Option Explicit On 

Public Class SoilPool

    Private _ID As Integer
    Private _OrganicMatterDecayRate As Double
    Private _ReferenceTemp As Double
    Private _Q10 As Double
    ''' <summary>
    ''' Softwood and hardwood keep separate maximum decay rates, returned by MaxSoftwoodDecayRate
    ''' and MaxHardwoodDecayRate.
    ''' </summary>
    Private _MaxDecayRate_soft As Double
    Private _MaxDecayRate_hard As Double
    Private _PropToAtmosphere As Double

    ''' <summary>
    ''' Columns 0 to 6 must be, in order: ID, organic matter decay rate, reference temperature, Q10,
    ''' softwood maximum, hardwood maximum and proportion to atmosphere. Each cell is converted
    ''' implicitly, so DBNull or non-numeric values throw here.
    ''' </summary>
    Public Sub New(ByRef row As DataRow)
        '*************************************************************************************************
        'created 20060522: store the soil pool input information
        '*************************************************************************************************
        _ID = row(0)
        _OrganicMatterDecayRate = row(1)
        _ReferenceTemp = row(2)
        _Q10 = row(3)
        _MaxDecayRate_soft = row(4)
        _MaxDecayRate_hard = row(5)
        ' Stored as given, with no range check.
        _PropToAtmosphere = row(6)
    End Sub

    Public ReadOnly Property ID() As Integer
        Get
            Return _ID
        End Get
    End Property

    Public ReadOnly Property OrganicMatterDecayRate() As Double
        Get
            Return _OrganicMatterDecayRate
        End Get
    End Property

    Public ReadOnly Property ReferenceTemp() As Double
        Get
            Return _ReferenceTemp
        End Get
    End Property

    Public ReadOnly Property Q10() As Double
        Get
            Return _Q10
        End Get
    End Property

    Public ReadOnly Property MaxSoftwoodDecayRate() As Double
        Get
            Return _MaxDecayRate_soft
        End Get
    End Property

    Public ReadOnly Property MaxHardwoodDecayRate() As Double
        Get
            Return _MaxDecayRate_hard
        End Get
    End Property

    Public ReadOnly Property PropToAtmosphere() As Double
        Get
            Return _PropToAtmosphere
        End Get
    End Property

End Class
