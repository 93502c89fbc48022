Imports System.Collections.Specialized
Imports System.Data.OleDb
Imports Logger
Imports [Global].StringUtilities
Imports System.Collections
Imports System.IO
Imports System.Text.RegularExpressions

Public Class DEERetriev
    Inherits BaseRetriever

#Region " Fields "
    '----DataTables---
    Private tblDGScen As String = "tblDGScen"
    Private tblDT As String = "tblDT"
    Private tblSPUGroup As String = "tblSPUGroup"
    Private tblDefClassif As String = "tblDefClassif"
    Private tblTSS As String = "tblTSS"
    Private tblSourceCSet As String = "tblSourceCSet"
    Private tblDECT As String = "tblDECT"
    Private tblMaxDevID As String = "tblMaxDevID"
    Private tblCSet As String = "tblCSet"
    Private tblAgeClass As String = "tblAgeClass"
    Private tblMaxDCID As String = "tblMaxDCID"
    'Remaining tables in Disturbance Event hierarchy
    'tblDisturbanceEvents, tblDisturbanceEventPrimaryProduct, tblDisturbanceEventPrimaryTransition, tblDisturbanceEventSecondaryTransition, tblDisturbanceEventSecondarySequence


    '----Queries---
    Private _qryDGScen As String = "Select * from tblDisturbanceGroupScenario"
    ''' <summary>
    ''' Rows with a DistTypeID of zero or below never reach the loaded table.
    ''' </summary>
    Private _qryDT As String = _
   "SELECT tblDisturbanceType.DistTypeName, tblDisturbanceType.DistTypeID, tblDisturbanceType.OnOffSwitch FROM(tblDisturbanceType) " & _
     " WHERE(((tblDisturbanceType.DistTypeID) > 0 ))"
    Private _qrySPUGroup As String = "Select * from tblSPUGroup"
    Private _qryDefClassif As String = "Select * from tblClassifiers"
    ''' <summary>
    ''' GROUP BY with no aggregate returns each start time step once, in ascending order.
    ''' </summary>
    Private _qryTSS As String = _
        "SELECT tblDisturbanceEvents.TimeStepStart " & _
            "FROM tblDisturbanceEvents GROUP BY tblDisturbanceEvents.TimeStepStart ORDER BY tblDisturbanceEvents.TimeStepStart"
    ''' <summary>
    ''' The inner join keeps only classifier sets used by at least one disturbance event and returns
    ''' one row per event, so a name repeats for every event that uses it.
    ''' </summary>
    Private _qrySourceCSet As String = _
         "SELECT tblClassifierSets.Name " & _
         "FROM tblClassifierSets INNER JOIN tblDisturbanceEvents ON tblClassifierSets.ClassifierSetID = tblDisturbanceEvents.ClassifierSetID"
    Private _qryDECT As String = "SELECT * from tblDisturbanceEventCriteriaType"

    ''' <summary>
    ''' Max over an empty table still returns one row whose value is null, so readers of this table
    ''' must handle DBNull rather than a missing row.
    ''' </summary>
    Private _qryMaxDEvID As String = _
        "SELECT Max(tblDisturbanceEvents.DisturbanceEventID) AS MaxOfDisturbanceEventID " & _
        "FROM tblDisturbanceEvents"

    Private _qryCSet As String = _
        "SELECT * from tblClassifierSets"

    Private _qryAgeClass As String = "Select * from tblAgeClass"

    ''' <summary>
    ''' Same single-row result as the maximum event ID query: null when the lookup table is empty.
    ''' </summary>
    Private _qryMaxDCID As String = _
        "SELECT Max(tblDisturbanceEventCriteriaLookup.CriteriaID) AS MaxOfCriteriaID " & _
        " FROM(tblDisturbanceEventCriteriaLookup)"

    Private _htDGScenIDs As New Hashtable
    Private _htDGScenNames As New Hashtable
    Private _htCSetIDs As New Hashtable
    Private _htAgeClass As New Hashtable
    Private row As DataRow
    Private _selectQry As String

#End Region

#Region " Properties "
    ''' <summary>
    ''' The setter swaps the reference only; a later full load in getDTable adds into whichever map
    ''' is current.
    ''' </summary>
    Public Property htCSetIDs() As Hashtable
        Get
            Try
                Return _htCSetIDs
            Catch ex As Exception
                'Log the event 
                Log.WriteLine(ex.ToString, EnumModule.DEETool)
                Trace.WriteLine(ex.ToString)
                Throw ex
            End Try
        End Get
        Set(ByVal value As Hashtable)
            Try
                _htCSetIDs = value
            Catch ex As Exception
                'Log the event 
                Log.WriteLine(ex.ToString, EnumModule.DEETool)
                Trace.WriteLine(ex.ToString)
                Throw ex
            End Try
        End Set
    End Property
    Public Property ppt_htDGScenNames() As Hashtable
        Get
            Try
                Return _htDGScenNames
            Catch ex As Exception
                'Log the event 
                Log.WriteLine(ex.ToString, EnumModule.DEETool)
                Trace.WriteLine(ex.ToString)
                Throw ex
            End Try
        End Get
        Set(ByVal value As Hashtable)
            Try
                _htDGScenNames = value
            Catch ex As Exception
                'Log the event 
                Log.WriteLine(ex.ToString, EnumModule.DEETool)
                Trace.WriteLine(ex.ToString)
                Throw ex
            End Try
        End Set
    End Property
    Public Property htAgeClass() As Hashtable
        Get
            Try
                Return _htAgeClass
            Catch ex As Exception
                'Log the event 
                Log.WriteLine(ex.ToString, EnumModule.DEETool)
                Trace.WriteLine(ex.ToString)
                Throw ex
            End Try
        End Get
        Set(ByVal value As Hashtable)
            Try
                _htAgeClass = value
            Catch ex As Exception
                'Log the event 
                Log.WriteLine(ex.ToString, EnumModule.DEETool)
                Trace.WriteLine(ex.ToString)
                Throw ex
            End Try
        End Set
    End Property

#End Region

#Region " Constructor "

    ''' <summary>
    ''' Constructor initializes the DEE Retriever object and fills it with data
    ''' </summary>
    ''' <param name="path">path to the Database</param>
    Public Sub New(Optional ByVal path As String = "")
        MyBase.New(path)
        Try
            ' A failure of getDTable is passed on, so no object is created with empty or partial
            ' maps.
            getDTable()
        Catch ex As Exception
            Trace.WriteLine("Error creating DEEREtriever object! ")
            Throw
        End Try
    End Sub
#End Region

#Region " Methods "
    ''' <summary>
    ''' Gets the data tables necessary for the DEE Tool
    ''' Is passed an argument for the Disturbance Group Scenario to be retrieved; otherwise gets the entire Management Regime table
    ''' Is also called when a new Simulation Properties File is selected or created.
    ''' </summary>
    ''' <param name="DGScen">The name of the Disturbance Group Scenario to be retrieved.</param>
    ''' <remarks></remarks>
    Public Sub getDTable(Optional ByVal DGScen As String = "Get the entire table...")
        Dim row As DataRow
        Try
            ' Only the default text triggers a load; any other scenario name leaves the tables and
            ' maps as they are. The maps are cleared before each full load, so a second full load
            ' rebuilds them from the newly loaded rows.
            If DGScen = "Get the entire table..." Then
                getTable(tblDGScen, _qryDGScen, -999)
                getTable(tblDT, _qryDT, -999)
                getTable(tblSPUGroup, _qrySPUGroup, -999)
                getTable(tblDefClassif, _qryDefClassif, -999)
                getTable(tblTSS, _qryTSS, -999)
                getTable(tblSourceCSet, _qrySourceCSet, -999)
                getTable(tblDECT, _qryDECT, -999)
                getTable(tblMaxDevID, _qryMaxDEvID, -999)
                getTable(tblCSet, _qryCSet, -999)
                getTable(tblAgeClass, _qryAgeClass, -999)
                getTable(tblMaxDCID, _qryMaxDCID, -999)

                _htDGScenNames.Clear()
                _htDGScenIDs.Clear()
                _htCSetIDs.Clear()
                _htAgeClass.Clear()

                For Each row In ds.Tables(tblDGScen).Rows
                    Try
                        ' Builds two reverse maps over the same rows: column 3 to column 0 and
                        ' column 0 to column 3. Hashtable.Add throws on a duplicate key, so a
                        ' repeated value in either column ends this loop. If the first Add
                        ' succeeds and the second throws, the two maps differ by that entry.
                        _htDGScenNames.Add(row.Item(3), row.Item(0))
                        _htDGScenIDs.Add(row.Item(0), row.Item(3))
                    Catch ex As Exception
                        Trace.WriteLine("Error retrieving information from disturbance group assumption hash tables!")
                        Throw ex
                    End Try
                Next

                For Each row In ds.Tables(tblCSet).Rows
                    Try
                        ' Maps column 1 to column 0; a duplicate value in column 1 stops the loop
                        ' and is passed on by the outer handler.
                        _htCSetIDs.Add(row.Item(1), row.Item(0))
                    Catch ex As Exception
                        Trace.WriteLine("Error retrieving information from classifier set hash tables!")
                        Throw ex
                    End Try
                Next

                For Each row In ds.Tables(tblAgeClass).Rows
                    Try
                        ' Maps column 3 to column 1, the same pairing htShared uses; a duplicate
                        ' value in column 3 stops the loop.
                        _htAgeClass.Add(row.Item(3), row.Item(1))
                    Catch ex As Exception
                        Trace.WriteLine("Error retrieving information from age class hash tables!")
                        Throw ex
                    End Try
                Next
            End If
        Catch ex As Exception
            ' Every failure ends here, including the rethrows from the loops above, and is passed
            ' on, so callers learn that loading stopped part way.
            Trace.WriteLine("Error in the getDTable Sub of the DEE Retriever! ")
            Throw
        End Try
    End Sub

    Private Sub getDistGroups(ByRef _nvc As System.Collections.Specialized.NameValueCollection, ByRef tblDistGroup As DataTable)
        Dim row As DataRow
        Try
            For Each row In tblDistGroup.Rows
                _nvc.Add(row.Item(0), row.Item(1))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getDistGroups Sub of the DEE retriever! ")
            Throw ex
        End Try
    End Sub

#End Region

End Class

''' <summary>
''' Reads age classes and management types on its own connection, independent of DEERetriev, and
''' exposes forward and reverse lookup maps for both.
''' </summary>
Public Class htShared

    Private _htAgeClass As New Hashtable
    Private _htAgeClassNo As New Hashtable
    Private _htMT As New Hashtable
    Private _htMTID As New Hashtable

#Region " Private Variables "

    '----Queries---
    Private _qryAgeClass As String = "Select * from tblAgeClass"
    Private _qryMT As String = "Select * from tblManagementType"


    '----Table Names---
    Private tblAgeClass As String = "tblAgeClass"
    Private tblMT As String = "tblMT"

    'For db interaction 
    Private _db As String = _
        Global.Global.Options.getInstance("", True).InputDbPath & Global.Global.Options.getInstance("", True).InputDbFileName
    Private _cn As OleDbConnection
    Private _cm As OleDbCommand
    Private _da As OleDbDataAdapter
    Private _ds As New DataSet
    Private _cb As OleDbCommandBuilder
    Private _dr As OleDbDataReader
    Private _tn As OleDbTransaction
    Private _cs As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="

    ''' <summary>
    ''' Constructor intializes the htShared object and fills the tables from the Input database. 
    ''' </summary>
    ''' <param name="path">The path that is passed to the object if one is known. </param>
    ''' <remarks></remarks>
    Public Sub New(Optional ByVal path As String = "")
        Try
            If path = "" Then
                path = Global.Global.Options.getInstance("", True).InputDbPath & Global.Global.Options.getInstance("", True).InputDbFileName
            End If
            ' A path that does not exist is ignored and _db keeps the options path from its
            ' initializer, so a wrong path silently reads the configured input database.
            If IO.File.Exists(path) Then _db = path
            _cn = New OleDbConnection(_cs & _db)
            'Get the entire table
            getSharedTables()
        Catch ex As Exception
            Trace.WriteLine("Error creating the htShared object in DEE Retriever!")
            Throw ex
        End Try
    End Sub

#End Region

#Region " Methods "

    ''' <summary>
    ''' GetsSharedTables, the tables that will be populated into the hash tables
    ''' </summary>
    ''' <param name="TRScen"> the targeted TRScen coming from the TR List box.</param>
    ''' <remarks>Do not run code if the target TR is already selected and not already run.</remarks>
    Public Sub getSharedTables(Optional ByVal TRScen As String = "Get the entire table...")
        Dim row As DataRow
        Try
            ' Any other value skips the queries but still rebuilds the maps from tables already in
            ' _ds; if they were never loaded, _ds.Tables returns Nothing and the loop throws.
            If TRScen = "Get the entire table..." Then
                getTable(tblAgeClass, _qryAgeClass)
                getTable(tblMT, _qryMT)
            End If
            'Populating the hash tables from the readin tables
            For Each row In _ds.Tables(tblMT).Rows
                Try
                    ' Errors from Add, such as a duplicate key, are only traced per row. If the
                    ' first Add succeeds and the second throws, the two maps differ by that entry.
                    _htMT.Add(row.Item(1), row.Item(0))
                    _htMTID.Add(row.Item(0), row.Item(1))
                Catch ex As Exception
                    Trace.WriteLine("Error encountered adding information to management type hash tables!")
                End Try
            Next
            For Each row In _ds.Tables(tblAgeClass).Rows
                Try
                    ' Column 3 to column 1, reversed in _htAgeClassNo, which is exposed as
                    ' htAgeClassID.
                    _htAgeClass.Add(row.Item(3), row.Item(1))
                    _htAgeClassNo.Add(row.Item(1), row.Item(3))
                Catch ex As Exception
                    Trace.WriteLine("Error encountered adding information to age class hash tables!")
                End Try
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in getSharedTables Sub of the htShared object! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Creates the SQL select query and fills the table with data 
    ''' Fills the table with the Selection Query. 
    ''' </summary>
    ''' <param name="TargetTableName">The name of the table to be filled</param>
    ''' <param name="SelQuery">The select query provided</param>
    ''' <param name="TableID">The table ID</param>
    ''' <remarks></remarks>
    Public Sub getTable(ByVal TargetTableName As String, ByVal SelQuery As String, Optional ByVal TableID As Integer = -999)
        Try
            ' Any other TableID leaves the table untouched and raises no error.
            If TableID = -999 Then
                _cm = New OleDbCommand(SelQuery, _cn)
                _da = New OleDbDataAdapter(_cm)
                ' Fill appends to an existing table without a primary key, so clearing first keeps
                ' only the latest result. On the first call the table is not in the dataset yet,
                ' ClearTable gets Nothing and returns, and Fill creates it.
                ClearTable(_ds.Tables.Item(TargetTableName))
                ' Fill opens the closed connection and closes it again afterwards.
                _da.Fill(_ds, TargetTableName)
            End If
        Catch ex As Exception
            Trace.WriteLine("Error in the getTable Sub of the htShared object! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Clears the data from the data table provided. Checks to ensure the table exists.
    ''' </summary>
    ''' <param name="myTable">The table to be cleared.</param>
    ''' <remarks></remarks>
    Public Sub ClearTable(ByVal myTable As DataTable)
        Try
            If myTable Is Nothing Then
                Exit Sub
            Else
                myTable.Clear()
            End If
        Catch ex As Exception
            Trace.WriteLine("Error in the ClearTable Sub of the htShared object! ")
            Throw ex
        End Try
    End Sub

#End Region

#Region " Properties "

    Public Property htMT() As Hashtable
        Get
            Try
                Return _htMT
            Catch ex As Exception
                Trace.WriteLine("Error in the Property htMT get method of the htShared object! ")
                Throw ex
            End Try
        End Get
        Set(ByVal Value As Hashtable)
            Try
                _htMT = Value
            Catch ex As Exception
                Trace.WriteLine("Error in the Property htMT set method of the htShared object! ")
                Throw ex
            End Try
        End Set
    End Property


    Public Property htMTID() As Hashtable
        Get
            Try
                Return _htMTID
            Catch ex As Exception
                Trace.WriteLine("Error in the Property htMTID get method of the htShared object! ")
                Throw ex
            End Try
        End Get
        Set(ByVal Value As Hashtable)
            Try
                _htMTID = Value
            Catch ex As Exception
                Trace.WriteLine("Error in the Property htMTID set method of the htShared object! ")
                Throw ex
            End Try
        End Set
    End Property

    Public Property htAgeClassID() As Hashtable
        Get
            Try
                Return _htAgeClassNo
            Catch ex As Exception
                Trace.WriteLine("Error in the Property htAgeClassID get method of the htShared object! ")
                Throw ex
            End Try
        End Get
        Set(ByVal Value As Hashtable)
            Try
                _htAgeClassNo = Value
            Catch ex As Exception
                Trace.WriteLine("Error in the Property htAgeClassID set method of the htShared object! ")
                Throw ex
            End Try
        End Set
    End Property
    Public Property htAgeClass() As Hashtable
        Get
            Try
                Return _htAgeClass
            Catch ex As Exception
                Trace.WriteLine("Error in the Property htAgeClass get method of the htShared object! ")
                Throw ex
            End Try
        End Get
        Set(ByVal Value As Hashtable)
            Try
                _htAgeClass = Value
            Catch ex As Exception
                Trace.WriteLine("Error in the Property htAgeClass set method of the htShared object! ")
                Throw ex
            End Try
        End Set
    End Property
#End Region
End Class
