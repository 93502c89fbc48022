Option Strict Off
Option Explicit On 
'''<summary>
''' This class is used to store the GC that are null
''' or are groth curves with hardwood and softwood
'''</summary>
''' <remarks></remarks>
Public Class GCINF
    Dim _intGCID As Integer
    Dim _intMaxSoftAge As Integer
    Dim _intMaxHardAge As Integer
    Dim _isEmptyGC As Boolean
    Dim _isOnlySoftwood As Boolean
    Dim _twoComponents As Boolean
    ''' <summary>
    ''' Fixed species type IDs that match the values found in column 1 of the table.
    ''' </summary>
    Dim _intSoft As Integer = 1
    Dim _intHard As Integer = 2
    ' ==========================================================================================================
    Public Sub New(ByVal intGCID As Integer, ByVal tblLSP As DataTable)

        Dim dvwGC As New DataView

        '
        '1=================================================================================
        _intGCID = intGCID

        '2=================================================================================
        'We obtain just the components in the growth curve.
        'The values in the state parameters table are ordered by spuID
        'Building the view or sublayer from the database
        With dvwGC
            .Table = tblLSP
            ' intGCID is an Integer, so the filter is a plain numeric comparison, for example
            ' "GCID = 42".
            .RowFilter = "GCID = " & intGCID
        End With
        'Sort the rows in the view
        Select Case dvwGC.Count
            ' With no rows the curve is empty and both maximum ages stay 0. More than two rows
            ' match no case, which leaves every flag False and both ages 0.
            Case 0 'no rows so the growth curve is empty NULL
                _isEmptyGC = True
                '3=================================================================================
                _intMaxSoftAge = 0
                _intMaxHardAge = 0
            Case 1 'There are values only in the softwood ecozone
                ' Column 1 holds the species type, and any value other than 1 is treated as
                ' hardwood. Column 3 holds the maximum age of that component.
                If dvwGC.Item(0).Item(1) = 1 Then   'value of 1 is SOFTWOOD
                    _isOnlySoftwood = True
                    '3=================================================================================
                    _intMaxSoftAge = CType(dvwGC.Item(0).Item(3), Integer)
                    _intMaxHardAge = 0
                Else ''value of 2 is HARDWOOD
                    _isOnlySoftwood = False
                    '3=================================================================================
                    _intMaxSoftAge = 0
                    _intMaxHardAge = CType(dvwGC.Item(0).Item(3), Integer)
                End If
                _twoComponents = False
                '4=====================================================================================
                If dvwGC.Item(0).Item(2) = 0 Then
                    _isEmptyGC = True
                Else
                    _isEmptyGC = False
                End If
            ' No sort is set on the view, so row order follows the table. The softwood row
            ' must come first for the two ages to land in the right fields.
            Case 2 'This growth curve has both softwood and hardwood components
                _twoComponents = True
                _isOnlySoftwood = False
                '3==========================================================================================
                _intMaxSoftAge = CType(dvwGC.Item(0).Item(3), Integer)  ' we know that the first row is Softwood
                _intMaxHardAge = CType(dvwGC.Item(1).Item(3), Integer) 'sec row hardwood

                '4======================================================================================
                If dvwGC.Item(0).Item(2) = 0 And dvwGC.Item(1).Item(2) = 0 Then
                    _isEmptyGC = True
                Else
                    _isEmptyGC = False
                End If
        End Select
    End Sub
    '''<summary>
    ''' Retrieves the Growth Curve ID (GCID)
    '''</summary>
    ''' <remarks></remarks>
    Public ReadOnly Property intGCID() As Integer
        Get
            Return _intGCID
        End Get
    End Property
    Public ReadOnly Property MaxSoftwoodAge() As Integer
        Get
            Return _intMaxSoftAge
        End Get
    End Property
    Public ReadOnly Property MaxHardwoodAge() As Integer
        Get
            Return _intMaxHardAge
        End Get
    End Property
    Public ReadOnly Property IsOnlySoftwood() As Boolean
        Get
            Return _isOnlySoftwood
        End Get
    End Property
    Public ReadOnly Property IsEmptyGrowthCurve() As Boolean
        Get
            Return _isEmptyGC
        End Get
    End Property
    Public ReadOnly Property HasBothSotwoodAndHardwood() As Boolean
        Get
            Return _twoComponents
        End Get
    End Property
    Public ReadOnly Property SoftwoodID() As Integer
        Get
            Return _intSoft
        End Get
    End Property
    Public ReadOnly Property HardwoodID() As Integer
        Get
            Return _intHard
        End Get
    End Property
End Class
