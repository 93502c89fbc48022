Imports System.Data.OleDb
Imports Logger

#Region " clsTreRetrieve class Description "
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
'
'   Workfile :  clsTreRetrieve.vb
'   Purpose  :  This class contains all of the functions designed to accept the data from
'               the tfm.mdb. 
''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
#End Region

''' <summary>
''' Loads every transition-rule lookup table into ds when constructed, then builds hashtables
''' over them; nothing is reloaded after that.
''' </summary>
Public Class TreRetriev : Inherits BaseRetriever

#Region " Declarations "

    Private tblSPUGroup As String = "tblSPUGroup"
    Private tblClassif As String = "tblClassif"
    Private tblDefClassif As String = "tblDefClassif"
    Private tblClassifVals As String = "tblClassifVals"
    Private tblDT As String = "tblDT"
    Private tblMT As String = "tblMT"
    Private tblMaxOID As String = "tblMaxOID"
    Private tblAgeClass As String = "tblAgeClass"
    Private tblMaxAgeClass As String = "tblMaxAgeClass"
    Private tblTRScen As String = "tblTRScen"
    Private tblCValues As String = "tblCValues"

    ' select queries.
    Private _qrySPUGroup As String = "Select * from tblSPUGroup"
    Private _qryTRScen As String = "Select * from tblSPUGroupTRScenario"
    Private _qryClassif As String = "Select * from tblClassifierSets"
    Private _qryDefClassif As String = "Select * from tblClassifiers"
    Private _qryClassifVals As String = "Select * from tblClassifierValues"
    Private _qryMT As String = "Select * from tblManagementType"
    ''' <summary>
    ''' Column order matters: the loops below read the name as row(0) and the ID as row(1).
    ''' Types with an ID of 0 or less are left out.
    ''' </summary>
    Private _qryDT As String = "SELECT tblDisturbanceType.DistTypeName, tblDisturbanceType.DistTypeID, tblDisturbanceType.OnOffSwitch FROM(tblDisturbanceType)  WHERE(((tblDisturbanceType.DistTypeID) > 0 ))"
    Private _qryMaxOID As String = "SELECT Max(tblTransitionRuleOptionsLookup.OptionID) AS MaxOfOptionID FROM tblTransitionRuleOptionsLookup"
    Private _qryAgeClass As String = "Select * from tblAgeClass"
    Private _qryMaxAgeClass As String = "SELECT Max(tblAgeClass.AgeClassNo) AS MaxOfAgeClassNo FROM tblAgeClass"
    Private _qryCValues As String = "Select * from tblClassifierValues"

    Private _htACIDs As New Hashtable       ' hashtable containing the age class ids. 
    Private _htDTNames As New Hashtable     ' Hash table containing DT names. The column name of disturbance Types is "DistTypeName"
    Private _htDTIDs As New Hashtable       ' Hash table containing DT IDs. The column name of disturbance type id is "DistTypeID"
    Private _htSPUGroupIDs As New Hashtable   ' Column name is SPUID...NO MEANING TO DEV?
    Private _htCValIDs As New Hashtable     ' Column name is CValID for custom classifier ids...
    Private _htMTIDs As New Hashtable       ' Column name = ManagementTypeID

    Private row As DataRow
    Private _selectQry As String
    ''' <summary>
    ''' Starts True and is only ever set to False, by the checks in getTRScenTable; nothing here
    ''' sets it back.
    ''' </summary>
    Private bl As Boolean = True       ' Variable used to set/get the pDataAvailbility. It is set to true by default.
#End Region

#Region " Properties "

    ''' <summary>
    ''' Assigning a new hashtable replaces the loaded lookup and does not repopulate it.
    ''' </summary>
    Public Property htACIDs() As Hashtable
        Get
            Return _htACIDs
        End Get
        Set(ByVal Value As Hashtable)
            _htACIDs = Value
        End Set
    End Property

    Public Property htSPUGroupIDs() As Hashtable
        Get
            Return _htSPUGroupIDs
        End Get
        Set(ByVal Value As Hashtable)
            _htSPUGroupIDs = Value
        End Set
    End Property

    Public Property htDTNames() As Hashtable
        Get
            Return _htDTNames
        End Get
        Set(ByVal Value As Hashtable)
            _htDTNames = Value
        End Set
    End Property

    Public Property htDTIDs() As Hashtable
        Get
            Return _htDTIDs
        End Get
        Set(ByVal Value As Hashtable)
            _htDTIDs = Value
        End Set
    End Property

    Public Property htMTIDs() As Hashtable
        Get
            Return _htMTIDs
        End Get
        Set(ByVal Value As Hashtable)
            _htMTIDs = Value
        End Set
    End Property

    Public Property htCValueIDs() As Hashtable
        Get
            Return _htCValIDs
        End Get
        Set(ByVal Value As Hashtable)
            _htCValIDs = Value
        End Set
    End Property

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'Purpose: want to check that we have data for TR generation.                          '
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Public Property pDataAvailability() As Boolean
        Get
            Return bl
        End Get
        Set(ByVal Value As Boolean)
            bl = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Uses the sentinel default, so the full set of tables and hashtables is always loaded
    ''' here.
    ''' </summary>
    Sub New(Optional ByVal path As String = "")
        MyBase.New(path)
        ' Get the entire TR tables into dataset tables..tre requires the entire data set table ...never restricts it.
        getTRScenTable()
    End Sub

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'An extension to the constructor that only reads in the necessary tables for
    'TRE/TR without the I/O tables...cuts down on initial load time.
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    ' get the TR scenario table.
    Public Sub getTRScenTable(Optional ByVal TRScen As String = "Get the entire table...")
        Dim row As DataRow
        ' Only this exact sentinel string loads anything; any other argument returns without
        ' doing work.
        If TRScen = "Get the entire table..." Then   'Get the entire table...
            getTable(tblTRScen, _qryTRScen)
            getTable(tblDT, _qryDT)
            getTable(tblSPUGroup, _qrySPUGroup)
            getTable(tblClassif, _qryClassif)
            getTable(tblDefClassif, _qryDefClassif)
            getTable(tblClassifVals, _qryClassifVals)
            getTable(tblMT, _qryMT)
            getTable(tblMaxOID, _qryMaxOID)
            getTable(tblAgeClass, _qryAgeClass)
            getTable(tblCValues, _qryCValues)
            getTable(tblMaxAgeClass, _qryMaxAgeClass)
            ' These checks run after all tables are fetched. The first missing table stops the
            ' load, so every hashtable stays empty. tblCValues is not checked here; its
            ' loop below is skipped when it is missing.
            If IsNothing(ds.Tables(tblDT)) Then     'Check to ensure we have some data to work with 
                pDataAvailability = False
                Logger.Log.getInstance.showMessage(ErrorMessages.clsTR_Errors.strDT_Errors)
                Exit Sub
            End If
            If IsNothing(ds.Tables(tblAgeClass)) Then
                pDataAvailability = False
                Logger.Log.getInstance.showMessage(ErrorMessages.clsTR_Errors.strAC_Errors)
                Exit Sub
            End If
            If IsNothing(ds.Tables(tblSPUGroup)) Then
                pDataAvailability = False
                Logger.Log.getInstance.showMessage(ErrorMessages.clsTR_Errors.strSPUGroup_Errors)
                Exit Sub
            End If
            If IsNothing(ds.Tables(tblMT)) Then
                pDataAvailability = False
                Logger.Log.getInstance.showMessage(ErrorMessages.clsTR_Errors.strMT_Errors)
                Exit Sub
            End If
            'Populate the name hash table for quick access
            For Each row In ds.Tables(tblDT).Rows
                Try
                    ' Keyed by ID, giving the name. Hashtable.Add throws on a duplicate key;
                    ' the catch drops it, so the first row wins.
                    htDTNames.Add(row(1), row(0))
                Catch ex As Exception
                    'multiple types occur here
                End Try
            Next

            For Each row In ds.Tables(tblAgeClass).Rows
                Try
                    ' Duplicate keys are dropped by the catch, so each row(3) value maps to
                    ' the row(0) of its first row.
                    htACIDs.Add(row(3), row(0))
                Catch ex As Exception
                    'do nothing...only want to capture the unique age class names (not jsut the numbers which 
                    'are equal to the count of the distinct names)
                End Try
            Next

            For Each row In ds.Tables(tblSPUGroup).Rows
                Try
                    ' Maps row(1) to row(0); the first row wins for a repeated key.
                    htSPUGroupIDs.Add(row(1), row(0))
                Catch
                End Try
            Next

            'Reverse hashtables for retrieving items by ID
            For Each row In ds.Tables(tblDT).Rows
                Try
                    ' Reverse of htDTNames, keyed by name. If two IDs share a name, the first
                    ' ID is kept.
                    htDTIDs.Add(row(0), row(1))
                Catch
                End Try
            Next

            'Need to convert to management types with the new MT ID
            For Each row In ds.Tables(tblMT).Rows
                Try
                    ' Maps row(1) to row(0); duplicates after the first are dropped.
                    htMTIDs.Add(row(1), row(0))
                Catch ex As Exception
                End Try
            Next

            'Get the custom values
            Dim Key As String
            If Not IsNothing(ds.Tables(tblCValues)) Then
            For Each row In ds.Tables(tblCValues).Rows
                Try
                    ' Only the second part is trimmed, e.g. row(0) = 12 and row(2) = " ab "
                    ' give "12_ab". Lookups must build the key the same way.
                    Key = row(0).ToString & "_" & Trim(row(2).ToString)
                    ' The keys of the other tables are boxed column values. A lookup must pass
                    ' the same numeric type, since boxed Int16 and Int32 never compare equal.
                    htCValueIDs.Add(Key, row(1))
                Catch
                End Try
            Next
            End If
        End If
    End Sub
End Class
