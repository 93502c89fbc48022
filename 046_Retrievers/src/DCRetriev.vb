Imports System.Data.OleDb

''' <summary>
''' Loads lookup tables through BaseRetriever and builds two-way maps for maturity types and
''' merchantability from them.
''' </summary>
Public Class DCRetriev
    Inherits BaseRetriever

        ''' <summary>
        ''' Built in the constructor with an empty string, not with the path given to the base
        ''' class; only its age-class and management-type maps are read here.
        ''' </summary>
        Dim _htShared As htShared
        ''' <summary>
        ''' getDCTable passes these names to getTable and then reads Me.ds.Tables by the same names,
        ''' so each name used for a load must match the name used for the lookup.
        ''' </summary>
        Dim tblMaturityType As String = "tblMaturityType"
        Dim tblMerchantability As String = "tblMerchantability"
        Dim tblDefClassif As String = "tblDefClassif"
        Dim tblDECT As String = "tblDECT"
        Dim tblDECL As String = "tblDECL"
        Dim tblMaxCID As String = "tblMaxCID"
        Dim tblAgeClass As String = "tblAgeClass"
        Dim tblMT As String = "tblMT"
        Dim _qryMaturityType As String = "Select * from tblMaturityType"
        Dim _qryMerchantability As String = "Select * from tblMerchantability"
        Dim _qryDefClassif As String = "Select * from tblClassifiers"
        Dim _qryClassifVals As String = "Select * from tblClassifierValues"
        Dim _qryMT As String = "Select * from tblManagementType"
        ''' <summary>
        ''' Between is inclusive, so IDs 1 to 10, 17, 18, 21 and 22 pass; 11 to 16, 19, 20 and
        ''' anything above 22 are left out.
        ''' </summary>
        Dim _qryDECT As String = "SELECT tblDisturbanceEventCriteriaType.CriteriaTypeID, tblDisturbanceEventCriteriaType.Name FROM " & _
        "tblDisturbanceEventCriteriaType WHERE (((tblDisturbanceEventCriteriaType.CriteriaTypeID) Between 1 And 10 Or (tblDisturbanceEventCriteriaType.CriteriaTypeID) " & _
        "Between 17 And 18 Or (tblDisturbanceEventCriteriaType.CriteriaTypeID) Between 21 And 22))"
        Dim _qryDECL As String = "Select * from tblDisturbanceEventCriteriaLookup"
        ''' <summary>
        ''' Returns one row with a single column, MaxOfCriteriaID.
        ''' </summary>
        Dim _qryMaxCID As String = "SELECT Max(tblDisturbanceEventCriteriaLookup.CriteriaID) AS MaxOfCriteriaID FROM tblDisturbanceEventCriteriaLookup"
        Dim _qryAgeClass As String = "Select * from tblAgeClass"

        ''' <summary>
        ''' Each pair is a map and its reverse: _htMaturity and _htMerch take a column 1 value to
        ''' column 0, and the ID maps go the other way.
        ''' </summary>
        Dim _htMaturity As New Hashtable
        Dim _htMaturityID As New Hashtable
        Dim _htMT As New Hashtable
        Dim _htMTID As New Hashtable
        Dim _htAgeClass As New Hashtable
        Dim _htAgeClassNo As New Hashtable
        Dim _htMerch As New Hashtable
        Dim _htMerchID As New Hashtable
        Dim row As DataRow
        Dim _selectQry As String

    ''' <summary>
    ''' Order matters here: the shared maps are taken before getDCTable runs, and getDCTable is
    ''' called with the default marker, so every table is loaded once during construction.
    ''' </summary>
    Public Sub New(Optional ByVal path As String = "")
        MyBase.New(path)


        _htShared = New htShared("")

        ' The age-class and management-type maps come from htShared, not from tblAgeClass and
        ' tblMT loaded below.
        _htAgeClass = _htShared.htAgeClass
        _htAgeClassNo = _htShared.htAgeClassID
        _htMT = _htShared.htMT
        _htMTID = _htShared.htMTID

        getDCTable()
    End Sub


    ''' <summary>
    ''' With the default marker every table is reloaded first. Any other value only rebuilds the
    ''' maps from the tables already loaded.
    ''' </summary>
    Public Sub getDCTable(Optional ByVal TRScen As String = "Get the entire table...")

        ' The marker is compared as a whole string; any other value, including an empty string,
        ' skips all eight loads and reuses whatever Me.ds already holds.
        If TRScen = "Get the entire table..." Then
            ' The eight queries run one after another, but the loops below read only
            ' tblMaturityType and tblMerchantability.
            Me.getTable(tblMaturityType, _qryMaturityType, -999)
            Me.getTable(tblMerchantability, _qryMerchantability, -999)
            Me.getTable(tblDefClassif, _qryDefClassif, -999)
            Me.getTable(tblDECT, _qryDECT, -999)
            Me.getTable(tblDECL, _qryDECL, -999)
            Me.getTable(tblMaxCID, _qryMaxCID, -999)
            Me.getTable(tblAgeClass, _qryAgeClass, -999)
            Me.getTable(tblMT, _qryMT, -999)
        End If

        ' Column 1 maps to column 0, and the ID map is the reverse. The maps are never cleared, so
        ' keys already present stay.
        For Each row As DataRow In Me.ds.Tables(tblMaturityType).Rows
            ' Hashtable.Add throws on a key already present, and the empty Catch drops the rest of
            ' that row. With rows (1,"A") then (2,"A"), the second row's first Add fails, so
            ' neither map gets it. With rows (1,"A") then (1,"B"), "B" maps to 1 but the reverse
            ' Add fails, which leaves the two maps out of step.
            Try
                System.Console.WriteLine(row(0).GetType.ToString & "\n" & row(1).GetType.ToString)
                _htMaturity.Add(row(1), row(0))
                _htMaturityID.Add(row(0), row(1))
            Catch ex As Exception
            End Try
        Next
        ' Same pattern and same skipping rules as the maturity loop; a repeat call adds nothing
        ' for rows already loaded, because every key is already present.
        For Each row As DataRow In Me.ds.Tables(tblMerchantability).Rows
            Try
                _htMerch.Add(row(1), row(0))
                _htMerchID.Add(row(0), row(1))
            Catch ex As Exception
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Getters hand out the live Hashtable, so changes a caller makes show up here. A setter swaps
    ''' the field, and later getDCTable calls add into the new table.
    ''' </summary>
    Public Property htMaturity() As Hashtable
        Get
            Return _htMaturity
        End Get
        Set(ByVal Value As Hashtable)
            _htMaturity = Value
        End Set
    End Property

    Public Property htMaturityID() As Hashtable
        Get
            Return _htMaturityID
        End Get
        Set(ByVal Value As Hashtable)
            _htMaturityID = Value
        End Set
    End Property

    Public Property htMerch() As Hashtable
        Get
            Return _htMerch
        End Get
        Set(ByVal Value As Hashtable)
            _htMerch = Value
        End Set
    End Property

    Public Property htMerchID() As Hashtable
        Get
            Return _htMerchID
        End Get
        Set(ByVal Value As Hashtable)
            _htMerchID = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this map or the age-class maps changes only this object's field; the htShared
    ''' instance keeps its own.
    ''' </summary>
    Public Property htMT() As Hashtable
        Get
            Return _htMT
        End Get
        Set(ByVal Value As Hashtable)
            _htMT = Value
        End Set
    End Property

    Public Property htMTID() As Hashtable
        Get
            Return _htMTID
        End Get
        Set(ByVal Value As Hashtable)
            _htMTID = Value
        End Set
    End Property

    Public Property htAgeClass() As Hashtable
        Get
            Return _htAgeClass
        End Get
        Set(ByVal Value As Hashtable)
            _htAgeClass = Value
        End Set
    End Property

    Public Property htAgeClassNo() As Hashtable
        Get
            Return _htAgeClassNo
        End Get
        Set(ByVal Value As Hashtable)
            _htAgeClassNo = Value
        End Set
    End Property

    ''' <summary>
    ''' Passes straight through to the base class DataSet.
    ''' </summary>
    Public Property _ds() As DataSet
        Get
            Return Me.ds
        End Get
        Set(ByVal Value As DataSet)
            ' After the DataSet is replaced, a later getDCTable call without the default marker
            ' reads its maps from the new set, which must then hold tables under the
            ' tblMaturityType and tblMerchantability names.
            Me.ds = Value
        End Set
    End Property

End Class
