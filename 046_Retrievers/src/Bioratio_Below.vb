' Produces the below-ground biomass ratio table as text, with one line per spatial unit and forest
' type, taken either from database rows or from the shared default coefficients. Both constructors
' build each line the same way: the unit id, a type code, ten zero placeholders from strAppend,
' then five coefficients. The finished text is stored once and returned by strBioratio.
Imports System.Text
Public Class Bioratio_Below

    Private _strBioratio As String
    Private sb As New StringBuilder()
    Public Shared SW_FineRootProportion_a As Double = 0.072
    Public Shared SW_FineRootProportion_b As Double = 0.354
    Public Shared SW_FineRootProportion_c As Double = 16.608
    Public Shared SW_RootBiomass_a As Double = 0.0
    Public Shared SW_RootBiomass_b As Double = 0.222

    Public Shared HW_FineRootProportion_a As Double = 0.072
    Public Shared HW_FineRootProportion_b As Double = 0.354
    Public Shared HW_FineRootProportion_c As Double = 16.608
    ''' <summary>
    ''' Held already in log form, matching the hardwood branch of the row constructor, which takes
    ''' Math.Log of the row's RootBiomass_a before writing it.
    ''' </summary>
    Public Shared HW_RootBiomass_a As Double = Math.Log(1.576)
    Public Shared HW_RootBiomass_b As Double = 0.615


    Public Sub New(ByVal intSPUID As Integer, ByVal Rows() As DataRow)
        Dim Foresttypeid As Integer
        Dim Hwrootbiomass_a As Double
        '1		1	0.072	0.354	16.608	0	0.222
        '1	    2	0.1    0.354	16.608	0.447	0.222
        For Each row As DataRow In Rows
            Foresttypeid = CInt(row("ForestTypeID"))
            ' Any ForestTypeID other than 1 is written with type code 2 and has its RootBiomass_a
            ' log-transformed; a zero there yields negative infinity, and a negative value yields
            ' NaN.
            If Foresttypeid = 1 Then
                sb.Append(CStr(intSPUID) & " " & 1 & " ")
                Call strAppend(sb)
                sb.AppendFormat("{0} {1} {2} {3} {4}", row("FineRootProportion_a"), row("FineRootProportion_b"), row("FineRootProportion_c"), row("RootBiomass_a"), row("RootBiomass_b"))
            Else
                sb.Append(CStr(intSPUID) & " " & 2 & " ")
                Call strAppend(sb)
                Hwrootbiomass_a = Math.Log(CDbl(row("RootBiomass_a")))
                sb.AppendFormat("{0} {1} {2} {3} {4}", row("FineRootProportion_a"), row("FineRootProportion_b"), row("FineRootProportion_c"), Hwrootbiomass_a, row("RootBiomass_b"))
            End If
            sb.Append(vbCrLf)
        Next
        
        ' The text is fixed here, so later changes to the shared coefficient fields do not affect
        ' an existing instance.
        _strBioratio = sb.ToString()

    End Sub
    Public Sub New(ByVal intSPUID As Integer)
        ' Always emits two lines, type 1 from the SW_ fields and then type 2 from the HW_ fields;
        ' for unit 5 the first line is 5 1, ten zeros, then 0.072 0.354 16.608 0 0.222, with
        ' decimals formatted by the current culture.
        For intC As Integer = 1 To 2
            sb.Append(CStr(intSPUID) & " " & CStr(intC) & " ")
            If intC = 1 Then
                Call strAppend(sb)
                sb.AppendFormat("{0} {1} {2} {3} {4}", SW_FineRootProportion_a, SW_FineRootProportion_b, SW_FineRootProportion_c, SW_RootBiomass_a, SW_RootBiomass_b)
            Else
                Call strAppend(sb)
                sb.AppendFormat("{0} {1} {2} {3} {4}", HW_FineRootProportion_a, HW_FineRootProportion_b, HW_FineRootProportion_c, HW_RootBiomass_a, HW_RootBiomass_b)
            End If
            sb.Append(vbCrLf)
        Next

        _strBioratio = sb.ToString()

    End Sub


    ''' <summary>
    ''' Appends ten "0 " tokens to the builder in place; callers ignore the returned value.
    ''' </summary>
    Private Function strAppend(ByRef sb As StringBuilder) As StringBuilder
        For intDummy As Integer = 1 To 10
            sb.AppendFormat("{0} ", 0)
        Next
    End Function

    Public ReadOnly Property strBioratio() As String
        Get
            Return _strBioratio
        End Get
    End Property
End Class
