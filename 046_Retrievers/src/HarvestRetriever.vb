' Loads disturbance (harvest) scenario tables from an OLE DB database into the inherited dataset,
' and keeps hashtables that turn scenario names into IDs and back. The constructor registers the
' named dataset tables and creates the hashtables. getRunDisturbanceScenarioTable, called with its
' default argument, fills the tables and maps, and the lookup, add and delete methods read those
' dataset rows and maps, so that full load must come first. New rows get the next ID from
' getMaxID, are appended to a dataset table by position and are written back through commitTbl.
' getMaxID and addNewHarvestScenarioType use whatever connection was last stored in the inherited
' _cn field, as does GetDisturbanceGroup when it creates one.
Option Strict On
Option Explicit On 

Imports System.IO
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports Microsoft.VisualBasic
Imports Logger
Imports [Global].StringUtilities


'This class retrieves the harvest (disturbance) scenario tables from the database
Public Class HarvestRetriever
    Inherits BaseRetriever


    ''' <summary>
    ''' Dataset table names. The same string is passed to getTable, ClearTable and commitTbl and is
    ''' used to index ds.Tables, so changing a value here renames that table's key everywhere it
    ''' goes through the field.
    ''' </summary>
    Private tblRunDisturbanceTypeScenarioLookUp As String = "tblRunDisturbanceTypeScenarioLookUp"
    Private tblRunDisturbanceScenario As String = "tblRunDisturbanceScenario"

    Private tblDisturbanceTypeScenario_byDistTypeID As String = "tblDisturbanceTypeScenario_byDistTypeID"
    Private tblDisturbanceType As String = "tblDisturbanceType"
    Private tblDisturbanceEvents As String = "tblDisturbanceEvents"
    Private tblDisturbanceGroups As String = "tblDisturbanceGroups"
    Private tblCriteriaBySpecies As String = "tblCriteriaBySpecies"
    Private tblOtherCriteria As String = "tblOtherCriteria"
    Private tblWhatNext As String = "tblWhatNext"
    Private tblRunDisturbanceScenario_byDistTypeID As String = "RunDisturbanceScenario_byDistTypeID"
    Private DistGroup_byDistGroupID As String = "DistGroup_byDistGroupID"
    Private tblDistGroups_All As String = "tblDistGroups_All"
    ''' <summary>
    ''' addNewHarvestScenarioType also indexes the dataset with the literal "SelDistTypeSc", so this
    ''' value and that literal must stay equal.
    ''' </summary>
    Private tblSelDistTypeSc As String = "SelDistTypeSc"

    ''' <summary>
    ''' Each table that gets committed is committed with the same query text it was loaded with, so
    ''' keep these pairs in step when editing a query.
    ''' </summary>
    Private _qryRunDisturbanceTypeScenarioLookUp As String = "Select * from tblRunDisturbanceTypeScenarioLookUp"
    Private _qryRunDisturbanceScenario As String = "Select * from tblRunDisturbanceScenario"
    ''' <summary>
    ''' Returns each run scenario ID linked to at least one type scenario whose DistTypeID is 3, 4,
    ''' 5, 6 or 10. GROUP BY collapses a run with several such links into one row.
    ''' </summary>
    Private _qryRunDisturbanceScenario_byDistTypeID As String = "SELECT tblRunDisturbanceTypeScenarioLookUp.RunDisturbanceScenarioID FROM tblDisturbanceTypeScenario INNER JOIN tblRunDisturbanceTypeScenarioLookUp ON tblDisturbanceTypeScenario.DisturbanceTypeScenarioID = tblRunDisturbanceTypeScenarioLookUp.DisturbanceTypeScenarioID  WHERE (((tblDisturbanceTypeScenario.DistTypeID)=3 Or (tblDisturbanceTypeScenario.DistTypeID)=4 Or (tblDisturbanceTypeScenario.DistTypeID)=5 Or (tblDisturbanceTypeScenario.DistTypeID)=6 Or (tblDisturbanceTypeScenario.DistTypeID)=10))  GROUP BY tblRunDisturbanceTypeScenarioLookUp.RunDisturbanceScenarioID"
    ''' <summary>
    ''' The column order is ID, Name, DistTypeID, Description. getRunDisturbanceScenarioTable reads
    ''' row(0) as the ID and row(1) as the name, so that order must be kept.
    ''' </summary>
    Private _qryDisturbanceTypeScenario_byDistTypeID As String = "SELECT tblDisturbanceTypeScenario.DisturbanceTypeScenarioID, tblDisturbanceTypeScenario.Name, tblDisturbanceTypeScenario.DistTypeID, tblDisturbanceTypeScenario.Description FROM tblDisturbanceTypeScenario WHERE (((tblDisturbanceTypeScenario.DistTypeID)=3 Or (tblDisturbanceTypeScenario.DistTypeID)=4 Or (tblDisturbanceTypeScenario.DistTypeID)=5 Or (tblDisturbanceTypeScenario.DistTypeID)=6 Or (tblDisturbanceTypeScenario.DistTypeID)=10))"
    Private _qryDisturbanceType As String = "Select * from tblDisturbanceType"
    Private _qryDisturbanceEvents As String = "Select * from tblDisturbanceEvents"
    ''' <summary>
    ''' The columns are type scenario name, DistGroupID and DistTypeScenarioID. Only the first two
    ''' are copied into _nvcDistGroups, so its keys are type scenario names and its values are group
    ''' IDs.
    ''' </summary>
    Private _qryDisturbanceGroups_byDistTypeID As String = "SELECT tblDisturbanceTypeScenario.Name, tblDisturbanceEvents.DistGroupID, tblDisturbanceEvents.DistTypeScenarioID FROM tblDisturbanceTypeScenario INNER JOIN tblDisturbanceEvents ON tblDisturbanceTypeScenario.DisturbanceTypeScenarioID = tblDisturbanceEvents.DistTypeScenarioID WHERE (((tblDisturbanceTypeScenario.DistTypeID)=3 Or (tblDisturbanceTypeScenario.DistTypeID)=4 Or (tblDisturbanceTypeScenario.DistTypeID)=5 Or (tblDisturbanceTypeScenario.DistTypeID)=6 Or (tblDisturbanceTypeScenario.DistTypeID)=10)) GROUP BY tblDisturbanceTypeScenario.Name, tblDisturbanceEvents.DistGroupID, tblDisturbanceEvents.DistTypeScenarioID"
    Private _qryCriteriaBySpecies As String = "Select * from _tblCriteriaBySpecies"
    Private _qryOtherCriteria As String = "Select * from _tblOtherCriteria"
    Private _qryWhatNext As String = "Select * from _tblWhatNext"
    Private _qryTreeViews As String
    Private _qryDistGroups_All As String = "Select * from tblDisturbanceGroup"
    ''' <summary>
    ''' getMaxID reads this single value with GetInt32. When the table is empty the maximum is null,
    ''' GetInt32 throws, and getMaxID reports -1.
    ''' </summary>
    Private _qryMaxDisturbScenarioID As String = "SELECT max  (tblRunDisturbanceScenario.RunDisturbanceScenarioID) AS Expr1 FROM tblRunDisturbanceScenario"
    Private _qryMaxDistTypeScenarioID As String = "SELECT Max(tblDisturbanceTypeScenario.DisturbanceTypeScenarioID) AS MaxOfDisturbanceTypeScenarioID FROM tblDisturbanceTypeScenario"
    Private _qrySelDistTypeSc As String = " SELECT * from tblDisturbanceTypeScenario"


    ''' <summary>
    ''' In these pairs the ...Names table maps a name to an ID and the ...IDs table maps an ID to a
    ''' name. The disturbance type pair is the reverse: _htDisturbanceTypeIDs is keyed by name. Keys
    ''' are the raw column objects, so a lookup only matches a key of the same type as the stored
    ''' value.
    ''' </summary>
    Private _htRunDisturbanceScenarioIDs As Hashtable
    Private _htRunDisturbanceScenarioNames As Hashtable
    Private _htDisturbanceTypeScenarioIDs As Hashtable
    Private _htDisturbanceTypeScenarioNames As Hashtable
    Private _htDisturbanceTypeScenario_byDistTypeIDIDs As Hashtable
    Private _htDisturbanceTypeScenario_byDistTypeNames As Hashtable
    Private _htDisturbanceTypeIDs As Hashtable
    Private _htDisturbanceTypeNames As Hashtable

    ''' <summary>
    ''' NameValueCollection.Add appends a further value under an existing key instead of throwing.
    ''' Nothing in this class clears this collection, so every call of
    ''' getRunDisturbanceScenarioTable adds its rows again.
    ''' </summary>
    Private _nvcDistGroups As New Specialized.NameValueCollection()

    ''' <summary>
    ''' Class-level loop variable. getDistGroups, addNewHarvestScenarioType and
    ''' addNewHarvestScenario iterate with it, so after they run it holds the last row they visited.
    ''' </summary>
    Private row As DataRow
    Private _selectQry As String

    Private _harvestScenarioID As Integer = -1

    '/// <summary>
    '    /// Property for all the Harvest Scenario IDs
    '    /// </summary>
    Public Property ppt_htRunDisturbanceScenarioIDs() As Hashtable
        Get
            Try
                ' Returns the live table, not a copy, so a caller that adds or removes keys
                ' changes what GetRunScenarioID and the add methods see.
                Return _htRunDisturbanceScenarioIDs
            Catch ex As Exception
                Trace.WriteLine("Error in the Property ppt_htRunDisturbanceScenarioIDs get method of the harvest retriever! ")
                Throw ex
            End Try
        End Get
        Set(ByVal Value As Hashtable)
            Try
                ' Replaces the table reference. The next full getRunDisturbanceScenarioTable
                ' clears and refills whatever table was set here, and a Nothing set here makes
                ' that Clear call throw NullReferenceException.
                _htRunDisturbanceScenarioIDs = value
            Catch ex As Exception
                Trace.WriteLine("Error in the Property ppt_htRunDisturbanceScenarioIDs set method of the harvest retriever! ")
                Throw ex
            End Try
        End Set
    End Property

    '/// <summary>
    '    /// Property for all the Harvest Scenario Names
    '    /// </summary>
    Public Property ppt_htRunDisturbanceScenarioNames() As Hashtable
        Get
            Try
                Return _htRunDisturbanceScenarioNames
            Catch ex As Exception
                Trace.WriteLine("Error in the Property ppt_htRunDisturbanceScenarioNames get method of the harvest retriever! ")
                Throw ex
            End Try
        End Get
        Set(ByVal Value As Hashtable)
            Try
                _htRunDisturbanceScenarioNames = value
            Catch ex As Exception
                Trace.WriteLine("Error in the Property ppt_htRunDisturbanceScenarioNames set method of the harvest retriever! ")
                Throw ex
            End Try
        End Set
    End Property

    'constructor
    Public Sub New(Optional ByVal path As String = "")
        ' The base is built with an empty path. _db is assigned only when the given path names an
        ' existing file; otherwise it keeps whatever the base constructor left.
        MyBase.New("")
        Try

            If System.IO.File.Exists(path) Then
                _db = path
            End If


            ' Registers empty named tables so later getTable, ClearTable and ds.Tables(name) calls
            ' find them. DataTableCollection.Add throws DuplicateNameException if a name is
            ' already present, which this Try rethrows.
            ds.Tables.Add(tblRunDisturbanceScenario)
            ds.Tables.Add(tblDisturbanceTypeScenario_byDistTypeID)

            ds.Tables.Add(tblRunDisturbanceTypeScenarioLookUp)
            ds.Tables.Add(tblDisturbanceGroups)

            ds.Tables.Add(tblRunDisturbanceScenario_byDistTypeID)
            ds.Tables.Add(tblDisturbanceEvents)
            ds.Tables.Add(DistGroup_byDistGroupID)
            ds.Tables.Add(tblDistGroups_All)

            ds.Tables.Add(tblSelDistTypeSc)
            ds.Tables.Add(tblDisturbanceType)

            ' The maps are created here, so lookups made before any load find no key. They get
            ' Nothing, which CInt turns into 0.
            _htRunDisturbanceScenarioIDs = New Hashtable
            _htRunDisturbanceScenarioNames = New Hashtable
            _htDisturbanceTypeScenarioIDs = New Hashtable
            _htDisturbanceTypeScenarioNames = New Hashtable
            _htDisturbanceTypeIDs = New Hashtable
            _htDisturbanceTypeNames = New Hashtable

            _htDisturbanceTypeScenario_byDistTypeNames = New Hashtable
            _htDisturbanceTypeScenario_byDistTypeIDIDs = New Hashtable

        Catch ex As Exception
            Trace.WriteLine("Error the the harvest retriever object! ")
            Throw ex
        End Try
    End Sub

    '/// <summary>
    '    /// Sub to get run disturbance assumptions and fill the dataset and hashtables
    '    /// </summary>
    Public Sub getRunDisturbanceScenarioTable(Optional ByVal RunHarvestScenarioName As String = "Get the entire table...")

        Dim row As DataRow

        ' With the default marker string it loads run scenarios, type scenarios, the run-to-type
        ' lookup, the grouped run IDs and the group pairs, then the rest. Any other argument skips
        ' that block and loads only events, all groups and disturbance types. For example, passing
        ' "RunA" starts at the events load, leaving the name maps and the lookup table as they
        ' were.
        Try

            If RunHarvestScenarioName = "Get the entire table..." Then
                ' addNewRunHarvestScenario calls this with the default argument to refresh these
                ' maps before it checks a new name.
                getTable(tblRunDisturbanceScenario, _qryRunDisturbanceScenario, -999)
                _htRunDisturbanceScenarioNames.Clear()
                _htRunDisturbanceScenarioIDs.Clear()
                For Each row In ds.Tables(tblRunDisturbanceScenario).Rows
                    Try
                        ' This table is keyed by name (column 1) and gives the ID (column 0);
                        ' the IDs table is the reverse. Hashtable.Add throws on a key already
                        ' present, so these tables are cleared before each load. Two rows with
                        ' the same name therefore end in the catch and rethrow.
                        _htRunDisturbanceScenarioNames.Add(row(1), row(0))
                        _htRunDisturbanceScenarioIDs.Add(row(0), row(1))
                    Catch ex As Exception
                        Trace.WriteLine("Error filling run disturbance assumption hash tables in the getRunDisturbanceScenarioTable Sub of the harvest retriever! ")
                        Throw ex
                    End Try
                Next

                ' Only type scenarios with DistTypeID 3, 4, 5, 6 or 10 enter these maps.
                ' GetDisturbTypeScenarioID therefore returns 0 for any other name, and a name
                ' repeated within that set makes Add throw.
                getTable(tblDisturbanceTypeScenario_byDistTypeID, _qryDisturbanceTypeScenario_byDistTypeID, -999)
                _htDisturbanceTypeScenario_byDistTypeNames.Clear()
                _htDisturbanceTypeScenario_byDistTypeIDIDs.Clear()
                For Each row In ds.Tables(tblDisturbanceTypeScenario_byDistTypeID).Rows
                    Try
                        _htDisturbanceTypeScenario_byDistTypeNames.Add(row(1), row(0))
                        _htDisturbanceTypeScenario_byDistTypeIDIDs.Add(row(0), row(1))
                    Catch ex As Exception
                        Trace.WriteLine("Error filling disturbance type hash tables in the getRunDisturbanceScenarioTable Sub of the harvest retriever! ")
                        Throw ex
                    End Try
                Next

                ' The lookup table loaded here is read from the dataset by
                ' GetAllDisturbTypeScs_forSeldRunSc, addNewHarvestScenarioType,
                ' addNewHarvestScenario and deleteHarvestScenarioData. Those methods depend on
                ' this full load having run.
                getTable(tblRunDisturbanceTypeScenarioLookUp, _qryRunDisturbanceTypeScenarioLookUp, -999)
                getTable(tblRunDisturbanceScenario_byDistTypeID, _qryRunDisturbanceScenario_byDistTypeID, -999)
                For Each row In ds.Tables(tblRunDisturbanceScenario_byDistTypeID).Rows
                    Try
                    Catch ex As Exception
                        Trace.WriteLine("Error filling run disturbance assumption hash tables in the getRunDisturbanceScenarioTable Sub of the harvest retriever! ")
                        Throw ex
                    End Try
                Next

                ' A type scenario name used with several groups gets several values under one key
                ' rather than an exception.
                getTable(tblDisturbanceGroups, _qryDisturbanceGroups_byDistTypeID, -999)
                For Each row In ds.Tables(tblDisturbanceGroups).Rows
                    Try
                        _nvcDistGroups.Add(CStr(row(0)), CStr(row(1)))
                    Catch ex As Exception
                        Trace.WriteLine("Error filling disturbance group hash tables in the getRunDisturbanceScenarioTable Sub of the harvest retriever! ")
                        Throw ex
                    End Try
                Next

            End If

            ' Runs on every call. It adds the first two event columns to the same collection, and
            ' a DBNull in either column makes CStr throw InvalidCastException, which is rethrown
            ' before the disturbance types load.
            getTable(tblDisturbanceEvents, _qryDisturbanceEvents, -999)
            For Each row In ds.Tables(tblDisturbanceEvents).Rows
                Try
                    _nvcDistGroups.Add(CStr(row(0)), CStr(row(1)))
                Catch ex As Exception
                    Trace.WriteLine("Error filling disturbance event hash tables in the getRunDisturbanceScenarioTable Sub of the harvest retriever! ")
                    Throw ex
                End Try
            Next


            getTable(tblDistGroups_All, _qryDistGroups_All, -999)
            ' The query is replaced on every call with one that also admits DistTypeID 7, which
            ' the scenario queries above exclude. The initial Select * text is never used once
            ' this runs.
            _qryDisturbanceType = "SELECT tblDisturbanceType.DistTypeID, tblDisturbanceType.DistTypeName, tblDisturbanceType.OnOffSwitch FROM tblDisturbanceType  WHERE (((tblDisturbanceType.DistTypeID)=3 Or (tblDisturbanceType.DistTypeID)=4 Or (tblDisturbanceType.DistTypeID)=5 Or (tblDisturbanceType.DistTypeID)=6 Or (tblDisturbanceType.DistTypeID)=7 Or (tblDisturbanceType.DistTypeID)=10))"
            getTable(tblDisturbanceType, _qryDisturbanceType, -999)
            ' The type maps are cleared on every call, so a repeated load does not hit duplicate
            ' keys here, unlike _nvcDistGroups.
            _htDisturbanceTypeIDs.Clear()
            _htDisturbanceTypeNames.Clear()
            For Each row In ds.Tables(tblDisturbanceType).Rows
                Try
                    _htDisturbanceTypeIDs.Add(row(1), row(0))
                    _htDisturbanceTypeNames.Add(row(0), row(1))
                Catch ex As Exception
                    Trace.WriteLine("Error filling disturbance type hash tables in the getRunDisturbanceScenarioTable Sub of the harvest retriever! ")
                    Throw ex
                End Try
            Next

        Catch ex As Exception
            Trace.WriteLine("Error in the getRunDisturbanceScenarioTable Sub of the harvest retriever! ")
            Throw ex
        End Try

    End Sub

    '/// <summary>
    '    /// Sub to get all the  disturbance groups
    '    /// </summary>
    Private Sub getDistGroups(ByRef _nvc As Specialized.NameValueCollection, ByRef tblDistGroup As DataTable)

        Try
            ' Iterates with the class-level row field, so that field holds the last row of
            ' tblDistGroup afterwards. A DBNull in either of the first two columns makes CStr
            ' throw.
            For Each row In tblDistGroup.Rows
                _nvc.Add(CStr(row(0)), CStr(row(1)))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getDistGroups Sub of the harvest retriever! ")
            Throw ex
        End Try

    End Sub

    '/// <summary>
    '    /// Function to get the disturbance type Scenarios names using the run scenario id as the key.
    '    /// </summary>
    '/// <param name="runDisturbanceScenarioId"></param>
    '    /// <returns></returns>
    Public Function GetDisturbanceTypeScenariosNames(ByVal RunDisturbanceScenarioID As Integer) As String
        Try
            ' A missing key gives Nothing from the Hashtable, and CStr passes that on as Nothing,
            ' so an unknown ID returns Nothing instead of raising an error. The key is a boxed
            ' Integer, so it matches only Int32 keys.
            Return CStr(_htDisturbanceTypeScenarioIDs(RunDisturbanceScenarioID))
        Catch ex As Exception
            Trace.WriteLine("Error in the Function GetDisturbanceTypeScenariosNames of the harvest retriever! ")
            Throw ex
        End Try
    End Function

    '/// <summary>
    '    /// Sub to get a harvest Scenario from the Database
    '    /// </summary>
    Public Sub GetDisturbanceGroup(ByVal DistGroup As Integer, ByVal DistTypeScenario As String, ByVal RunDisturbScenario As String)

        Dim _selectQry As String

        Try


            ' OLE DB binds each ? placeholder by position, not by parameter name. The parameters
            ' below must therefore be added in the order run scenario name, type scenario name,
            ' group ID. Results are restricted to type scenarios with DistTypeID 3, 4, 5, 6 or 10.
            _selectQry = "SELECT tblRunDisturbanceScenario.Name, tblDisturbanceTypeScenario.Name, tblDisturbanceEvents.DistGroupID, " &
                                "tblDisturbanceEvents.DisturbanceEventID, tblDisturbanceEvents.DistTypeScenarioID, " &
                                "tblDisturbanceEvents.SVOID, tblDisturbanceEvents.TimeStepStart, tblDisturbanceEvents.TimeStepFinish, " &
                                "tblDisturbanceEvents.Efficiency, tblDisturbanceEvents.SortingCondition, tblDisturbanceEvents.DistFormat, " &
                                "tblDisturbanceEvents.DistArea, tblDisturbanceEvents.MerchCarbonToDisturb, tblDisturbanceEvents.PropOfRecordToDisturb, tblDisturbanceTypeScenario.DistTypeID " &
                                " FROM (tblDisturbanceTypeScenario INNER JOIN (tblRunDisturbanceScenario INNER JOIN " &
                                "tblRunDisturbanceTypeScenarioLookUp ON tblRunDisturbanceScenario.RunDisturbanceScenarioID = tblRunDisturbanceTypeScenarioLookUp.RunDisturbanceScenarioID) " &
                                "ON tblDisturbanceTypeScenario.DisturbanceTypeScenarioID = tblRunDisturbanceTypeScenarioLookUp.DisturbanceTypeScenarioID) INNER JOIN tblDisturbanceEvents ON tblDisturbanceTypeScenario.DisturbanceTypeScenarioID = tblDisturbanceEvents.DistTypeScenarioID " &
                                " WHERE (((tblRunDisturbanceScenario.Name)=?) AND ((tblDisturbanceTypeScenario.Name)=?) AND ((tblDisturbanceEvents.DistGroupID)=?) " &
                                "AND ((tblDisturbanceTypeScenario.DistTypeID)=3 Or (tblDisturbanceTypeScenario.DistTypeID)=4 Or (tblDisturbanceTypeScenario.DistTypeID)=5 Or (tblDisturbanceTypeScenario.DistTypeID)=6 Or (tblDisturbanceTypeScenario.DistTypeID)=10))"

            ' A new connection is stored in the shared _cn field, and later getMaxID and
            ' addNewHarvestScenarioType calls reuse it. The adapter opens and closes the
            ' connection itself during Fill.
            _cn = New OleDbConnection(_cs & _db)
            _cm = New OleDbCommand(_selectQry, _cn)
            ' A Nothing argument is sent as an empty string, so the placeholder always gets a
            ' value.
            _cm.Parameters.AddWithValue("@RunDisturbScenario", If(RunDisturbScenario, String.Empty))
            _cm.Parameters.AddWithValue("@DistTypeScenario", If(DistTypeScenario, String.Empty))
            _cm.Parameters.AddWithValue("@DistGroup", DistGroup)
            _da = New OleDbDataAdapter(_cm)
            ' Fill appends to existing rows, so the table is cleared first and holds only this
            ' group's result afterwards.
            ClearTable(ds.Tables(DistGroup_byDistGroupID))
            _da.Fill(ds, DistGroup_byDistGroupID)

        Catch ex As Exception
            Trace.WriteLine("Error in the GetDisturbanceGroup Sub of the harvest retriever! ")
            Throw ex
        End Try

    End Sub

    '/// <summary>
    '    /// Funciton to get a  RunScenario ID using its name as a key
    '    /// </summary>
    '/// <param name="runScenarioName"></param>
    '    /// <returns></returns>
    Public Function GetRunScenarioID(ByVal RunScenarioName As String) As Integer
        Try
            Dim _RunScenarioID As Integer
            ' An unknown name gives Nothing, which CInt turns into 0. deleteHarvestData relies on
            ' that 0 to mean no such scenario.
            _RunScenarioID = CInt(_htRunDisturbanceScenarioNames(RunScenarioName))
            Return _RunScenarioID
        Catch ex As Exception
            Trace.WriteLine("Error in the Function GetRunScenarioID of the harvest retriever! ")
            Throw ex
        End Try

    End Function

    '/// <summary>
    '    /// Functon to get a DisturbanceTypeScenario ID using its name as a key from the All disturbance type scenarios
    '    /// </summary>
    '/// <param name="DistTypeScenarioName"></param>
    '    /// <returns></returns>
    Public Function GetDisturbTypeScenarioID(ByVal DistTypeScenarioName As String) As Integer
        Try
            Dim _DistTypeScenarioID As Integer
            ' The map holds only type scenarios with DistTypeID 3, 4, 5, 6 or 10, so any other
            ' name, or a call made before the full load, returns 0.
            _DistTypeScenarioID = CInt(_htDisturbanceTypeScenario_byDistTypeNames(DistTypeScenarioName))
            Return _DistTypeScenarioID
        Catch ex As Exception
            Trace.WriteLine("Error in the Function GetDisturbTypeScenarioID of the harvest retriever! ")
            Throw ex
        End Try

    End Function


    '/// <summary>
    '    /// Sub to select disturbance type scenarios that are associated with a run scenario
    '    /// </summary>
    '/// <param name="RunScenarioName"></param>
    Public Sub GetAllDisturbTypeScs_forSeldRunSc(ByVal RunScenarioName As String)
        Try
            Dim row1 As DataRow
            Dim row2 As DataRow

            For Each row1 In ds.Tables(tblRunDisturbanceTypeScenarioLookUp).Rows
                If CInt(row1(0)) = (GetRunScenarioID(RunScenarioName)) Then

                    For Each row2 In ds.Tables(tblDisturbanceTypeScenario_byDistTypeID).Rows
                    Next
                End If
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the GetAllDisturbTypeScs_forSeldRunSc Sub of the harvest retriever! ")
            Throw ex
        End Try

    End Sub

    'adds a new run disturbance scenario to the database
    Public Sub addNewRunHarvestScenario(ByVal runHarvestScenarioName As String, Optional ByVal rgsDescription As String = "", Optional ByVal HarvestEfficiency As Double = 1)
        Dim maxID As Integer
        Dim newID As Integer
        Dim newRow As Object()

        Try
            ' An empty description is replaced with the creation time, formatted by
            ' DateTime.ToString in the current culture.
            If rgsDescription = "" Then
                rgsDescription = "Created: " & DateTime.Now.ToString
            End If

            ' The new ID is one above the stored maximum. A maximum of 7 gives 8, a maximum of 0
            ' is reported as 1 and gives 2, and an empty table gives -1 and so 0. getMaxID needs a
            ' connection already assigned to _cn.
            maxID = getMaxID(_qryMaxDisturbScenarioID)
            newID = maxID + 1

            ' Reloading from the database lets the duplicate check below see every stored name. It
            ' also appends the event and group pairs to _nvcDistGroups again.
            getRunDisturbanceScenarioTable("Get the entire table...")
            Try
                ' Here the name is the key of the Names table and the new ID is the key of the
                ' IDs table. Add throwing is taken to mean the scenario already exists. The
                ' method then shows a message and leaves before any row is added, without
                ' raising anything to the caller.
                _htRunDisturbanceScenarioNames.Add(runHarvestScenarioName, newID)
            Catch ex As Exception
                MsgBox(String.Format(GetStringResource("TRERetrScenarioAlreadyExists"), GetStringResource("TRERetrRunHarvest"), runHarvestScenarioName))
                Exit Sub
            End Try

            Try
                ' A clash here means newID is already a key in the IDs map, although the name was
                ' new.
                _htRunDisturbanceScenarioIDs.Add(newID, runHarvestScenarioName)
            Catch ex As Exception
                'remove the key added to the previous hashtable so the existence check does not fail next time
                _htRunDisturbanceScenarioNames.Remove(runHarvestScenarioName)
                Log.WriteLine(String.Format(GetStringResource("TRERetrFailedToAddScenario"), GetStringResource("TRERetrRunHarvest"), runHarvestScenarioName), EnumModule.LogIcons.Information)
                Log.WriteLine(ex.ToString, EnumModule.LogIcons.Information)
                Trace.WriteLine("Failed to add the run harvest scenario: " & runHarvestScenarioName)
                MsgBox(String.Format(GetStringResource("TRERetrFailedToAddScenario"), GetStringResource("TRERetrRunHarvest"), runHarvestScenarioName))
                Exit Sub
            End Try


            ' Rows.Add assigns values by position. tblRunDisturbanceScenario's columns must
            ' therefore begin with ID, name and description, in that order, before commitTbl
            ' writes the row.
            newRow = New Object(2) {newID, runHarvestScenarioName, rgsDescription}
            ds.Tables("tblRunDisturbanceScenario").Rows.Add(newRow)
            commitTbl(_qryRunDisturbanceScenario, tblRunDisturbanceScenario)

        Catch ex As Exception
            Trace.WriteLine("Error in the addNewRunHarvestScenario Sub of the harvest retriever! ")
            Throw ex
        End Try

    End Sub

    '/// <summary>
    '    /// Function to get the currently highest IDNo
    '    /// </summary>
    '/// <param name="_qryMaxID"></param>
    '    /// <returns></returns>
    Public Function getMaxID(ByVal _qryMaxID As String) As Integer
        ' Only the first column of the first row is read. Opening with CloseConnection means
        ' closing the reader also closes _cn, so the later Close call finds it already closed.
        Try
            Dim maxID As Integer
            _cm = New OleDbCommand(_qryMaxID, _cn)

            _cn.Open()
            _dr = _cm.ExecuteReader(CommandBehavior.CloseConnection)

            Do While _dr.Read()
                Try
                    maxID = _dr.GetInt32(0)
                    Exit Do
                Catch ex As Exception
                    maxID = -1
                    Exit Do
                End Try
            Loop
            _dr.Close()
            _cn.Close()
            ' A maximum of 0, or no row read at all, is reported as 1.
            If maxID = 0 Then maxID = 1
            Return maxID
        Catch ex As Exception
            Trace.WriteLine("Error in the getMaxID Function of the harvest retriever! ")
            Throw ex
        End Try

    End Function

    '/// <summary>
    '    /// Sub to add a new Harvest Scenario type in the DisturbanceTypeScenarios Table
    '    /// </summary>
    Public Sub addNewHarvestScenarioType(ByVal HarvestTypeName As String, ByVal runHarvestScenarioName As String, Optional ByVal Dist_Multiplier As Integer = 1)
        Dim maxID As Integer
        Dim newDistTypeScenarioID = 0
        Dim TypeID = 0
        Dim maxID_DistTypeScenarioID As Integer
        Dim NewID As Integer
        Dim newTc As Object()
        Dim _selectQry As String

        ' Looks for an existing link between this run scenario and a type scenario of the same
        ' name so the new row can reuse that DistTypeID. When there is no such link, TypeID stays
        ' 0.
        Try

            maxID = 0
            TypeID = 0

            _selectQry = "SELECT tblRunDisturbanceScenario.Name, tblDisturbanceTypeScenario.Name, " & _
                                    "tblDisturbanceTypeScenario.DisturbanceTypeScenarioID, tblDisturbanceTypeScenario.DistTypeID, " & _
                                    "tblDisturbanceTypeScenario.Description, tblRunDisturbanceTypeScenarioLookUp.DistMultiplier" & _
                                    " FROM tblDisturbanceTypeScenario INNER JOIN (tblRunDisturbanceScenario INNER JOIN " & _
                                    "tblRunDisturbanceTypeScenarioLookUp ON tblRunDisturbanceScenario.RunDisturbanceScenarioID = tblRunDisturbanceTypeScenarioLookUp.RunDisturbanceScenarioID) " & _
                                    "ON tblDisturbanceTypeScenario.DisturbanceTypeScenarioID = tblRunDisturbanceTypeScenarioLookUp.DisturbanceTypeScenarioID " & _
                                      " WHERE (((tblRunDisturbanceScenario.Name)=?) AND ((tblDisturbanceTypeScenario.Name)=?))"
            ' Uses the last connection stored in _cn. The two placeholders bind by position: run
            ' scenario name first, then type name.
            _cm = New OleDbCommand(_selectQry, _cn)
            _cm.Parameters.AddWithValue("@runHarvestScenarioName", If(runHarvestScenarioName, String.Empty))
            _cm.Parameters.AddWithValue("@HarvestTypeName", If(HarvestTypeName, String.Empty))
            _da = New OleDbDataAdapter(_cm)
            Dim tbl As New datatable
            _da.fill(tbl)

            ' Only the first row counts. Column 3 of the select above is DistTypeID.
            For Each row In tbl.Rows
                TypeID = CInt(row(3))
                Exit For
            Next

            If newDistTypeScenarioID = 0 Then
                ' Takes the next type scenario ID from the database, as in
                ' addNewRunHarvestScenario. A stored maximum of 41 gives 42.
                maxID_DistTypeScenarioID = getMaxID(_qryMaxDistTypeScenarioID)
                newDistTypeScenarioID = maxID_DistTypeScenarioID + 1
                getTable(tblSelDistTypeSc, _qrySelDistTypeSc, -999)
                ' Values go in by position in the Select * column order of
                ' tblDisturbanceTypeScenario: new ID, TypeID, name, and Nothing for the fourth
                ' column.
                ds.Tables("SelDistTypeSc").Rows.Add(New Object() {newDistTypeScenarioID, TypeID, HarvestTypeName, Nothing})

                commitTbl(_qrySelDistTypeSc, tblSelDistTypeSc)
            End If

            ' The run ID comes from the name map, which must already hold this run. An unknown
            ' name gives 0, and the lookup row is then written with run ID 0.
            NewID = CInt(_htRunDisturbanceScenarioNames(runHarvestScenarioName))

            ' The value order is run ID, type scenario ID, multiplier. deleteHarvestScenarioData
            ' reads the same layout as column 0 for the run and column 1 for the type scenario.
            newTc = New Object(2) {NewID, newDistTypeScenarioID, Dist_Multiplier}
            ds.Tables("tblRunDisturbanceTypeScenarioLookUp").Rows.Add(newTc)
            ' Rows that addNewHarvestScenario appended to this dataset table and did not commit
            ' are still in it, so they are part of what this commit receives.
            commitTbl(_qryRunDisturbanceTypeScenarioLookUp, tblRunDisturbanceTypeScenarioLookUp)

        Catch ex As Exception
            Trace.WriteLine("Error in the addNewHarvestScenarioType Sub of the harvest retriever! ")
            Throw ex
        End Try

    End Sub


    '/// <summary>
    '    /// Sub to add a new Harvest Scenario type in the tc table.
    '    /// </summary>
    Public Sub addNewHarvestScenario(ByVal HarvestTypeName As String, ByVal runHarvestScenarioName As String)

        Dim RunDistScenID, maxID As Integer
        Dim _selectQry As String
        Dim newTc As Object() = Nothing
        Dim newTc_2 As Object()

        Try

            'get runscenarioID
            RunDistScenID = CInt(_htRunDisturbanceScenarioNames(runHarvestScenarioName))

            ' This takes the maximum from tblDisturbanceTypeScenario, and the next ID above it
            ' is used for the new type scenario.
            _selectQry = _qryMaxDistTypeScenarioID
            maxID = getMaxID(_selectQry) + 1

            ' A lookup row is added only when the run already has at least one link in the loaded
            ' lookup table. At most one row is added, and nothing is committed here.
            For Each row In ds.Tables(tblRunDisturbanceTypeScenarioLookUp).Rows
                If CInt(row(0)) = RunDistScenID Then
                    newTc = New Object(2) {RunDistScenID, maxID, 1}
                    ds.Tables("tblRunDisturbanceTypeScenarioLookUp").Rows.Add(newTc)
                    Exit For

                End If
            Next

            _selectQry = _qryMaxDistTypeScenarioID
            ' Nothing has been written since the previous query, so the same maximum comes back
            ' and both new rows share one ID. A stored maximum of 41 gives 42 for the lookup row
            ' and for the type scenario row.
            maxID = getMaxID(_selectQry) + 1

            For Each row In ds.Tables(tblDisturbanceTypeScenario_byDistTypeID).Rows
                ' This row is added only when a lookup row was added above and the type scenario
                ' table has at least one row.
                If newTc IsNot Nothing Then
                    ' The row holds the new ID, the fixed value 4, the name, and the name with
                    ' "Description" appended, so "Thin" becomes "ThinDescription".
                    newTc_2 = New Object(3) {maxID, 4, HarvestTypeName, HarvestTypeName & "Description"}
                    ds.Tables("tblDisturbanceTypeScenario_byDistTypeID").Rows.Add(newTc_2)
                    Exit For
                End If
            Next

        Catch ex As Exception
            Trace.WriteLine("Error in the addNewHarvestScenario Sub of the harvest retriever! ")
            Throw ex
        End Try

    End Sub


    ''' <summary>
    ''' The name is turned into a run ID first. When the grid list is empty, the whole scenario is
    ''' deleted through deleteHarvestScenarioData.
    ''' </summary>
    Public Sub deleteHarvestData(ByVal HarvestScenarioName As String, ByVal dgRawList As System.Collections.IEnumerable)

        Dim row As DataRow
        Try

            Dim x As Integer


            x = CInt(_htRunDisturbanceScenarioNames(HarvestScenarioName))

            Dim ieData As IEnumerator = dgRawList.GetEnumerator
            ' An unknown name maps to 0 through CInt(Nothing), so 0 means no such scenario and the
            ' method returns without deleting anything.
            Select Case x
                Case 0
                    Exit Sub
                Case Else
                    ' MoveNext on the first call reports whether the list holds any item. Only a
                    ' list with no items leads to the scenario delete below.
                    If ieData.MoveNext Then ' check if DataGrid contains any rows.
                        Try
                            ' Some enumerators throw NotSupportedException on Reset. That ends in
                            ' this catch, which logs the error and shows the log instead of
                            ' rethrowing.
                            ieData.Reset()
                            Do While ieData.MoveNext
                            Loop
                        Catch ex As Exception
                            Trace.WriteLine("Error in the deleteHarvestData Sub of the harvest retriever! ")
                            Log.WriteLine(GetStringResource("TRERetrFailedToDeleteAssumption"), EnumModule.LogIcons.Error)
                            Log.Show(Nothing)
                        End Try
                    Else
                        If row IsNot Nothing Then row.Delete()

                        deleteHarvestScenarioData(HarvestScenarioName)

                    End If
            End Select

            _cn = New OleDbConnection(_cs & _db)
            _da = New OleDbDataAdapter(_cm)
            _cb = New OleDbCommandBuilder(_da)

            _cn = New OleDbConnection(_cs & _db)
            _da = New OleDbDataAdapter(_cm)
            _cb = New OleDbCommandBuilder(_da)

            _cn.Close()
        Catch ex As Exception
            Trace.WriteLine("Error in the deleteHarvestData Sub of the harvest retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Marks rows deleted in three dataset tables and then commits them, so it needs the run
    ''' scenario, lookup and event tables from a full getRunDisturbanceScenarioTable load. Rows in
    ''' tblDisturbanceTypeScenario are left in place.
    ''' </summary>
    Public Sub deleteHarvestScenarioData(ByVal HarvestScenarioName As String)

        Dim row As DataRow

        Try

            Dim x, z As Integer
            Dim typeScenarioIDs As New ArrayList

            ' An unknown name gives 0 here, and only rows whose ID is 0 would then be marked.
            x = CInt(_htRunDisturbanceScenarioNames(HarvestScenarioName))

            For Each row In ds.Tables(tblRunDisturbanceScenario).Rows
                If CInt(row(0)) = x Then
                    row.Delete()
                End If
            Next

            ' The type scenario IDs are gathered before their lookup rows are marked so the event
            ' pass can still find them. For example, run 5 linked to type scenarios 12 and 13
            ' causes every event whose column 1 is 12 or 13 to be marked.
            For Each row In ds.Tables(tblRunDisturbanceTypeScenarioLookUp).Rows
                If CInt(row(0)) = x Then
                    z = CInt(row(1))
                    typeScenarioIDs.Add(z)
                    row.Delete()
                End If
            Next

            For Each row In ds.Tables(tblDisturbanceEvents).Rows
                If typeScenarioIDs.Contains(CInt(row(1))) Then
                    row.Delete()
                End If
            Next

            ' The event rows marked above are committed with the other tables.
            commitTbl(_qryDisturbanceEvents, tblDisturbanceEvents)
            commitTbl(_qryRunDisturbanceScenario, tblRunDisturbanceScenario)
            commitTbl(_qryRunDisturbanceTypeScenarioLookUp, tblRunDisturbanceTypeScenarioLookUp)
            commitTbl(_qryRunDisturbanceScenario, tblRunDisturbanceScenario)

        Catch ex As Exception
            Trace.WriteLine("Error in the deleteHarvestScenarioData Sub of the harvest retriever! ")
            Throw ex
        End Try

    End Sub
End Class 'end of HarvestRetriever class definition
