' Loads one row of stemwood biomass parameters and exposes its values through read-only
' properties. The row is chosen by conversion scenario, spatial unit and leading species type. The
' constructor and UpdatePERD fill the same private fields in the same way, so one instance can be
' pointed at another row without being rebuilt. When no row matches, nothing is assigned: a new
' instance keeps zeros and a False softwood flag, and an updated instance keeps its earlier
' values. Root coefficients go into three arrays, and the softwood flag comes from the species
' type's forest type.
Option Explicit On 

Public Class PERDFactors
    Public Enum BIOMASS_ID
        Merchantable = 0
        Foliage = 1
        Other = 2
        Submerchantable = 3
        CoarseRoot = 4
        FineRoot = 5
        TotalBiomass = 6
        TotalAboveGround = 7
        TotalRoot = 8
    End Enum
    Public Const NUMFACTORS As Integer = 5
    Public Const MERCH_EQUATION_ID As Integer = 1
    Public Const NONMERCH_EQUATION_ID As Integer = 2
    Public Const SAPLING_EQUATION_ID As Integer = 4
    Public Const OTHER_EQUATION_ID As Integer = 7

    Public Const SoftWoodTopPercent As Single = 1.794
    Public Const SoftWoodStumpPercent As Single = 5.39
    Public Const HardWoodTopPercent As Single = 3.002
    Public Const HardWoodStumpPercent As Single = 5.52
    Private speciesID As Integer
    Private merchA As Single
    Private merchB As Single
    Private nonMerchA As Single
    Private nonMerchB As Single
    Private nonMerchK As Single
    Private nonMerchCap As Single
    Private saplingA As Single
    Private saplingB As Single
    Private saplingK As Single
    Private saplingCap As Single
    ''' <summary>
    ''' Each array declared with bound 5 has six elements, indices 0 to 5. A load writes row values
    ''' to slots 0 to 2 and zero to slots 3 and 4. Slot 5 is never written and is not exposed by any
    ''' property.
    ''' </summary>
    Private a(5) As Single
    Private b(5) As Single
    Private c(5) As Single
    ''' <summary>
    ''' This is True only when the leading species type's ForestTypeID is 1. It is set on each
    ''' successful load.
    ''' </summary>
    Private IsSoftWood As Boolean
    ''' <summary>
    ''' SPUID defaults to 1, so callers that omit it get spatial unit 1's row. The lookup keys are
    ''' passed in the order scenario, SPUID, species type. If nothing matches, every field stays at
    ''' its default value.
    ''' </summary>
    Public Sub New(ByVal RunBiomassConversionID As Short, ByVal LeadingSpeciesTypeID As Short, Optional ByVal SPUID As Integer = 1)
        Dim d As GeneratedDataset.BioTotalStemwoodData.tblBioTotalStemwoodRow
        d = GeneratedDataset.BioTotalStemwoodForm.Table.FindByRunBiomassConversionScenarioIDSPUIDSpeciesTypeID(RunBiomassConversionID, SPUID, LeadingSpeciesTypeID)
        If Not IsNothing(d) Then
            speciesID = d.SpeciesTypeID
            merchA = d.A
            merchB = d.B
            nonMerchA = d.a_nonmerch
            nonMerchB = d.b_nonmerch
            nonMerchK = d.k_nonmerch
            nonMerchCap = d.cap_nonmerch
            saplingA = d.a_sap
            saplingB = d.b_sap
            saplingK = d.k_sap
            saplingCap = d.cap_sap

            'Set the root A B C values
            a(0) = d.a1
            a(1) = d.a2
            a(2) = d.a3
            ' Slots 3 and 4 are zeroed on every load, so properties a4, a5, b4, b5, c4 and c5
            ' always read zero.
            a(3) = 0
            a(4) = 0
            b(0) = d.b1
            b(1) = d.b2
            b(2) = d.b3
            b(3) = 0
            b(4) = 0
            c(0) = d.c1
            c(1) = d.c2
            c(2) = d.c3
            c(3) = 0
            c(4) = 0
            ' The species type row is looked up by LeadingSpeciesTypeID and dereferenced directly.
            ' That type must therefore exist in the species table, or this line fails after the
            ' parameters have already been assigned. IIf evaluates both branches, which costs
            ' nothing here because both are constants.
            IsSoftWood = IIf(GeneratedDataset.SpeciesTypeForm.Table.FindBySpeciesTypeID(LeadingSpeciesTypeID).ForestTypeID = 1, True, False)
        End If
    End Sub
    ''' <summary>
    ''' This repeats the constructor's load on an existing instance. If the new keys match no row,
    ''' the fields silently keep the previous row's values, so callers cannot tell from the
    ''' properties whether the update took effect.
    ''' </summary>
    Public Sub UpdatePERD(ByVal RunBiomassConversionID As Short, ByVal LeadingSpeciesTypeID As Short, Optional ByVal SPUID As Integer = 1)
        Dim d As GeneratedDataset.BioTotalStemwoodData.tblBioTotalStemwoodRow
        d = GeneratedDataset.BioTotalStemwoodForm.Table.FindByRunBiomassConversionScenarioIDSPUIDSpeciesTypeID(RunBiomassConversionID, SPUID, LeadingSpeciesTypeID)
        If Not IsNothing(d) Then
            speciesID = d.SpeciesTypeID
            merchA = d.A
            merchB = d.B
            nonMerchA = d.a_nonmerch
            nonMerchB = d.b_nonmerch
            nonMerchK = d.k_nonmerch
            nonMerchCap = d.cap_nonmerch
            saplingA = d.a_sap
            saplingB = d.b_sap
            saplingK = d.k_sap
            saplingCap = d.cap_sap

            'Set the root A B C values
            a(0) = d.a1
            a(1) = d.a2
            a(2) = d.a3
            a(3) = 0
            a(4) = 0
            b(0) = d.b1
            b(1) = d.b2
            b(2) = d.b3
            b(3) = 0
            b(4) = 0
            c(0) = d.c1
            c(1) = d.c2
            c(2) = d.c3
            c(3) = 0
            c(4) = 0
            ' As in the constructor, this needs LeadingSpeciesTypeID to exist in the species type
            ' table.
            IsSoftWood = IIf(GeneratedDataset.SpeciesTypeForm.Table.FindBySpeciesTypeID(LeadingSpeciesTypeID).ForestTypeID = 1, True, False)
        End If
    End Sub

    ''' <summary>
    ''' Each property below returns what the last successful load stored. On a fresh instance with
    ''' no matching row, they all return zero.
    ''' </summary>
    Public ReadOnly Property SpeciesTypeID() As Integer
        Get
            Return speciesID
        End Get
    End Property
    Public ReadOnly Property MerchParamA() As Single
        Get
            Return merchA
        End Get
    End Property
    Public ReadOnly Property MerchParamB() As Single
        Get
            Return merchB
        End Get
    End Property
    Public ReadOnly Property NonMerchParamA() As Single
        Get
            Return nonMerchA
        End Get
    End Property
    Public ReadOnly Property NonMerchParamB() As Single
        Get
            Return nonMerchB
        End Get
    End Property
    Public ReadOnly Property NonMerchParamK() As Single
        Get
            Return nonMerchK
        End Get
    End Property
    Public ReadOnly Property NonMerchCapValue() As Single
        Get
            Return nonMerchCap
        End Get
    End Property
    Public ReadOnly Property SaplingParamA() As Single
        Get
            Return saplingA
        End Get
    End Property
    Public ReadOnly Property SaplingParamB() As Single
        Get
            Return saplingB
        End Get
    End Property
    Public ReadOnly Property SaplingParamK() As Single
        Get
            Return saplingK
        End Get
    End Property
    Public ReadOnly Property SaplingCapValue() As Single
        Get
            Return saplingCap
        End Get
    End Property

    ''' <summary>
    ''' Properties a1 to a5 read array slots 0 to 4, with a one-based name for each zero-based
    ''' index. The b and c properties follow the same mapping.
    ''' </summary>
    Public ReadOnly Property a1() As Single
        Get
            Return a(0)
        End Get
    End Property

    Public ReadOnly Property a2() As Single
        Get
            Return a(1)
        End Get
    End Property
    Public ReadOnly Property a3() As Single
        Get
            Return a(2)
        End Get
    End Property
    ''' <summary>
    ''' This is always zero, because each load writes zero to slot 3 and the array starts at zero.
    ''' </summary>
    Public ReadOnly Property a4() As Single
        Get
            Return a(3)
        End Get
    End Property
    Public ReadOnly Property a5() As Single
        Get
            Return a(4)
        End Get
    End Property
    Public ReadOnly Property b1() As Single
        Get
            Return b(0)
        End Get
    End Property
    Public ReadOnly Property b2() As Single
        Get
            Return b(1)
        End Get
    End Property
    Public ReadOnly Property b3() As Single
        Get
            Return b(2)
        End Get
    End Property
    Public ReadOnly Property b4() As Single
        Get
            Return b(3)
        End Get
    End Property
    Public ReadOnly Property b5() As Single
        Get
            Return b(4)
        End Get
    End Property
    Public ReadOnly Property c1() As Single
        Get
            Return c(0)
        End Get
    End Property
    Public ReadOnly Property c2() As Single
        Get
            Return c(1)
        End Get
    End Property
    Public ReadOnly Property c3() As Single
        Get
            Return c(2)
        End Get
    End Property
    Public ReadOnly Property c4() As Single
        Get
            Return c(3)
        End Get
    End Property
    Public ReadOnly Property c5() As Single
        Get
            Return c(4)
        End Get
    End Property
    ''' <summary>
    ''' This is False both for non-softwood forest types and when no parameter row was found.
    ''' </summary>
    Public ReadOnly Property SoftWood() As Boolean
        Get
            Return IsSoftWood
        End Get
    End Property
End Class
