' Holds one set of growth-curve parameters for a GCID, SPUID and forest type. The values are set
' once at construction and are then exposed only through read-only properties. One constructor
' builds a default set from the three identifiers, and the other reads every value from named
' columns of a DataRow. Both derive SpeciesTypeID from the forest type in the same way, so the two
' paths give matching identifiers for the same input. Nothing changes the fields after
' construction, so repeated reads of an instance return the same values.
Option Strict Off
Option Explicit On 
'''<summary>
''' The Retriever GCFAC retrieves the values stored in a data row
''' The method provide property accessors for the values that are 
''' stored in the Database
'''</summary>
''' <remarks></remarks>
Public Class GCFAC
    ''' <summary>
    ''' Identifier fields; _SpeciesTypeID is never read from input but is derived from the forest
    ''' type in both constructors.
    ''' </summary>
    Private _GCID As Integer
    Private _SPUID As Integer
    Private _ForestTypeID As Integer
    Private _SpeciesTypeID As Integer
    Private _A As Double
    Private _B As Double
    ''' <summary>
    ''' The four nonmerch and four sap values come from columns of the same names; in the default
    ''' constructor all of them are zero except b_sap and cap_sap.
    ''' </summary>
    Private _a_nonmerch As Double
    Private _b_nonmerch As Double
    Private _k_nonmerch As Double
    Private _cap_nonmerch As Double
    Private _a_sap As Double
    Private _b_sap As Double
    Private _k_sap As Double
    Private _cap_sap As Double
    ''' <summary>
    ''' Nine coefficients, a1 to c3, read from same-named columns and zero in a default-built
    ''' instance.
    ''' </summary>
    Private _a1 As Double
    Private _a2 As Double
    Private _a3 As Double
    Private _b1 As Double
    Private _b2 As Double
    Private _b3 As Double
    Private _c1 As Double
    Private _c2 As Double
    Private _c3 As Double
    ''' <summary>
    ''' The volume bounds and the low/high proportion pairs below are exposed under properties with
    ''' different names, such as MinVolume and Low_Stemwood_Proportion, so trace a value by its
    ''' field rather than by its property name.
    ''' </summary>
    Private min_volume As Double
    Private max_volume As Double
    Private low_stemwood_prop As Double
    Private high_stemwood_prop As Double
    Private low_stembark_prop As Double
    Private high_stembark_prop As Double
    Private low_branches_prop As Double
    Private high_branches_prop As Double
    Private low_foliage_prop As Double
    Private high_foliage_prop As Double
    ''' <summary>
    ''' Filled from the SoftwoodTopProportion, SoftwoodStumpProportion, HardwoodTopProportion and
    ''' HardwoodStumpProportion columns, not from columns named after these fields.
    ''' </summary>
    Private top_prop_sw As Double
    Private stump_prop_sw As Double
    Private top_prop_hw As Double
    Private stump_prop_hw As Double

    ''' <summary>
    ''' Builds a default parameter set without any data access. SpeciesTypeID is 1 only when
    ''' forestTypeId is 1; any other value, for example 3 or 0, gives 2. Every coefficient and
    ''' proportion is zero apart from the two sap defaults set below.
    ''' </summary>
    Sub New(ByVal gcid As Integer, ByVal forestTypeId As Integer, ByVal spuid As Integer)
        _GCID = gcid
        If forestTypeId = 1 Then
            _SpeciesTypeID = 1
        Else
            _SpeciesTypeID = 2

        End If
        _ForestTypeID = forestTypeId
        _SPUID = spuid
        _A = 0.0
        _B = 0.0
        _a_nonmerch = 0.0
        _b_nonmerch = 0.0
        _k_nonmerch = 0.0
        _cap_nonmerch = 0.0
        _a_sap = 0.0
        ' b_sap starts at 1.0 and cap_sap at 1.5 rather than zero, so a default instance does not
        ' return zero for these two properties.
        _b_sap = 1.0
        _k_sap = 0.0
        _cap_sap = 1.5
        _a1 = 0.0
        _a2 = 0.0
        _a3 = 0.0
        _b1 = 0.0
        _b2 = 0.0
        _b3 = 0.0
        _c1 = 0.0
        _c2 = 0.0
        _c3 = 0.0
        min_volume = 0.0
        max_volume = 0.0
        low_stemwood_prop = 0.0
        high_stemwood_prop = 0.0
        low_stembark_prop = 0.0
        high_stembark_prop = 0.0
        low_branches_prop = 0.0
        high_branches_prop = 0.0
        low_foliage_prop = 0.0
        high_foliage_prop = 0.0
        top_prop_sw = 0.0
        stump_prop_sw = 0.0
        top_prop_hw = 0.0
        stump_prop_hw = 0.0


    End Sub

    ''' <summary>
    ''' Reads each value from a named column of the row; ByRef has no effect here because the row is
    ''' never reassigned. A missing column throws ArgumentException, and a DBNull value makes CInt
    ''' or CDbl throw InvalidCastException, so the row must carry every column listed below with
    ''' non-null values.
    ''' </summary>
    Sub New(ByRef row As DataRow)
        _GCID = CInt(row("GCID"))
        ' With Option Strict Off this comparison is late bound on the raw column value, so a
        ' ForestTypeID of 1 stored in any numeric type gives SpeciesTypeID 1, and any other value
        ' gives 2.
        If row("ForestTypeID") = 1 Then
            _SpeciesTypeID = 1
        Else
            _SpeciesTypeID = 2
        End If
        _ForestTypeID = CInt(row("ForestTypeID"))
        _SPUID = CInt(row("SPUID"))
        _A = CDbl(row("A"))
        _B = CDbl(row("B"))
        _a_nonmerch = CDbl(row("a_nonmerch"))
        _b_nonmerch = CDbl(row("b_nonmerch"))
        _k_nonmerch = CDbl(row("k_nonmerch"))
        _cap_nonmerch = CDbl(row("cap_nonmerch"))
        _a_sap = CDbl(row("a_sap"))
        _b_sap = CDbl(row("b_sap"))
        _k_sap = CDbl(row("k_sap"))
        _cap_sap = CDbl(row("cap_sap"))
        _a1 = CDbl(row("a1"))
        _a2 = CDbl(row("a2"))
        _a3 = CDbl(row("a3"))
        _b1 = CDbl(row("b1"))
        _b2 = CDbl(row("b2"))
        _b3 = CDbl(row("b3"))
        _c1 = CDbl(row("c1"))
        _c2 = CDbl(row("c2"))
        _c3 = CDbl(row("c3"))
        min_volume = CDbl(row("min_volume"))
        max_volume = CDbl(row("max_volume"))
        low_stemwood_prop = CDbl(row("low_stemwood_prop"))
        high_stemwood_prop = CDbl(row("high_stemwood_prop"))
        low_stembark_prop = CDbl(row("low_stembark_prop"))
        high_stembark_prop = CDbl(row("high_stembark_prop"))
        low_branches_prop = CDbl(row("low_branches_prop"))
        high_branches_prop = CDbl(row("high_branches_prop"))
        low_foliage_prop = CDbl(row("low_foliage_prop"))
        high_foliage_prop = CDbl(row("high_foliage_prop"))
        top_prop_sw = CDbl(row("SoftwoodTopProportion"))
        stump_prop_sw = CDbl(row("SoftwoodStumpProportion"))
        top_prop_hw = CDbl(row("HardwoodTopProportion"))
        stump_prop_hw = CDbl(row("HardwoodStumpProportion"))

    End Sub

    ''' <summary>
    ''' The properties below only return the stored fields; none has a setter, so changing a value
    ''' means building a new instance.
    ''' </summary>
    Public ReadOnly Property GCID() As Integer
        Get
            Return _GCID
        End Get
    End Property

    Public ReadOnly Property SpeciesTypeID() As Integer
        Get
            Return _SpeciesTypeID
        End Get
    End Property

    Public ReadOnly Property SPUID() As Integer
        Get
            Return _SPUID
        End Get
    End Property

    Public ReadOnly Property ForestTypeID() As Integer
        Get
            Return _ForestTypeID
        End Get
    End Property

    Public ReadOnly Property A() As Double
        Get
            Return _A
        End Get
    End Property

    Public ReadOnly Property B() As Double
        Get
            Return _B
        End Get
    End Property

    Public ReadOnly Property a_nonmerch() As Double
        Get
            Return _a_nonmerch
        End Get
    End Property


    Public ReadOnly Property b_nonmerch() As Double
        Get
            Return _b_nonmerch
        End Get
    End Property


    Public ReadOnly Property k_nonmerch() As Double
        Get
            Return _k_nonmerch
        End Get
    End Property

    Public ReadOnly Property cap_nonmerch() As Double
        Get
            Return _cap_nonmerch
        End Get
    End Property


    Public ReadOnly Property a_sap() As Double
        Get
            Return _a_sap
        End Get
    End Property


    Public ReadOnly Property b_sap() As Double
        Get
            Return _b_sap
        End Get
    End Property

    Public ReadOnly Property k_sap() As Double
        Get
            Return _k_sap
        End Get
    End Property


    Public ReadOnly Property cap_sap() As Double
        Get
            Return _cap_sap
        End Get
    End Property


    Public ReadOnly Property a1() As Double
        Get
            Return _a1
        End Get
    End Property


    Public ReadOnly Property a2() As Double
        Get
            Return _a2
        End Get
    End Property

    Public ReadOnly Property a3() As Double
        Get
            Return _a3
        End Get
    End Property


    Public ReadOnly Property b1() As Double
        Get
            Return _b1
        End Get
    End Property


    Public ReadOnly Property b2() As Double
        Get
            Return _b2
        End Get
    End Property

    Public ReadOnly Property b3() As Double
        Get
            Return _b3
        End Get
    End Property

    Public ReadOnly Property c1() As Double
        Get
            Return _c1
        End Get
    End Property


    Public ReadOnly Property c2() As Double
        Get
            Return _c2
        End Get
    End Property


    Public ReadOnly Property c3() As Double
        Get
            Return _c3
        End Get
    End Property

    ''' <summary>
    ''' MinVolume and MaxVolume return min_volume and max_volume, which are read from columns of the
    ''' same names; both are 0 in a default-built instance.
    ''' </summary>
    Public ReadOnly Property MinVolume() As Double
        Get
            Return min_volume
        End Get
    End Property
    Public ReadOnly Property MaxVolume() As Double
        Get
            Return max_volume
        End Get
    End Property
    Public ReadOnly Property Low_Stemwood_Proportion() As Double
        Get
            Return low_stemwood_prop
        End Get
    End Property
    Public ReadOnly Property High_Stemwood_Proportion() As Double
        Get
            Return high_stemwood_prop
        End Get
    End Property

    Public ReadOnly Property Low_Stembark_Proportion() As Double
        Get
            Return low_stembark_prop
        End Get
    End Property
    Public ReadOnly Property High_Stembark_Proportion() As Double
        Get
            Return high_stembark_prop
        End Get
    End Property
    Public ReadOnly Property Low_Branches_Proportion() As Double
        Get
            Return low_branches_prop
        End Get
    End Property

    Public ReadOnly Property High_Branches_Proportion() As Double
        Get
            Return high_branches_prop
        End Get
    End Property
    Public ReadOnly Property Low_Foliage_Proportion() As Double
        Get
            Return low_foliage_prop
        End Get
    End Property
    Public ReadOnly Property High_Foliage_Proportion() As Double
        Get
            Return high_foliage_prop
        End Get
    End Property
    ''' <summary>
    ''' The SW and HW prefixes map to the softwood and hardwood proportion columns; the class does
    ''' not pick a pair by SpeciesTypeID, so callers choose it themselves.
    ''' </summary>
    Public ReadOnly Property SWTopProportion() As Double
        Get
            Return top_prop_sw
        End Get
    End Property
    Public ReadOnly Property SWStumpProportion() As Double
        Get
            Return stump_prop_sw
        End Get
    End Property
    Public ReadOnly Property HWTopProportion() As Double
        Get
            Return top_prop_hw
        End Get
    End Property
    Public ReadOnly Property HWStumpProportion() As Double
        Get
            Return stump_prop_hw
        End Get
    End Property

End Class
