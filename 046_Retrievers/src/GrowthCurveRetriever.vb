' Loads tblGC and its related tables, the run and SPU growth scenario tables, SPU lists and
' transition rule options from a database into named DataTables of the inherited dataset. It
' builds paired hashtables from those rows that map names to IDs and IDs back to names. The
' constructor and changeDataBase create every named table empty. Each get method then clears its
' table, hands a query to getTable and, where needed, rebuilds its lookups from the rows, so the
' lookup properties answer only after the matching get method has run. Edit methods change rows in
' the loaded tables and call a commit method, which passes the table name and its query to
' commitTbl. Several of those queries are stored in fields by the get methods, so a table must be
' loaded before it is committed.
Imports System.Data
Imports System.Diagnostics
Imports System.Data.OleDb
Imports [Global]
Imports Logger
Imports GeneratedDatasetUtilities

''' <summary>
''' Every read and write below goes through members inherited from BaseRetriever: ds, _db, getTable,
''' getSingleValue and commitTbl. This class adds the table set, the queries and the lookups built
''' from them.
''' </summary>
Public Class GrowthCurveRetriever
    Inherits BaseRetriever


    ''' <summary>
    ''' Class-level row variable. It is the loop variable for the methods that declare no row of
    ''' their own: getSPUs by name, changeSPUGrowthScenario, removeGrowthCurveFromSPUGrowthScenario,
    ''' addSPU and deleteSPU. After such a loop it still refers to the last row visited.
    ''' </summary>
    Dim row As DataRow
    ''' <summary>
    ''' Maps a run growth scenario name to its ID; its partner below maps the ID back to the name.
    ''' Both are cleared and rebuilt together by getTblRunGrowthScenario from columns 1 and 0.
    ''' addNewRunSPUGrowthScenario also adds to both directly.
    ''' </summary>
    Dim _htRunGrowthScenarioIDs As New System.Collections.Hashtable()
    ''' <summary>
    ''' Maps an SPU growth scenario name to its ID, and the table below maps the ID back to the
    ''' name. Both are rebuilt by getTblSPUGrowthScenario.
    ''' </summary>
    Dim _htSPUGrowthScenarioIDs As New System.Collections.Hashtable()

    Dim _htRunGrowthScenarioNames As New System.Collections.Hashtable()
    Dim _htSPUGrowthScenarioNames As New System.Collections.Hashtable()

    ''' <summary>
    ''' Map GC ID to name and name to ID. getTblGC rebuilds them from columns 0 and 1 of tblGC,
    ''' using the raw column values as keys without conversion.
    ''' </summary>
    Dim _htGCNames As New System.Collections.Hashtable()
    Dim _htGCIDs As New System.Collections.Hashtable()

    ''' <summary>
    ''' The first maps a GC ID to its whole tblGC row; the second maps a GC species ID to its
    ''' tblGCSpecies row. The species table is rebuilt only when getTblGCSpecies is given a nonzero
    ''' GC ID.
    ''' </summary>
    Dim _htGCAttributes As New System.Collections.Hashtable()
    Dim _htGCSpeciesAttributes As New System.Collections.Hashtable()

    ''' <summary>
    ''' Filled by getGCClassifierSetInfo from columns 0 and 1 of the classifier-set query, which are
    ''' tblGC.GCID and tblGC.Name. So the Names table maps GCID to the curve name, and the IDs table
    ''' maps the curve name to GCID.
    ''' </summary>
    Dim _htGCClassifierSetNames As New System.Collections.Hashtable()
    Dim _htGCClassifierSetIDs As New System.Collections.Hashtable()

    ''' <summary>
    ''' Map merchantability ID to name and back. getTblMerchantability rebuilds both.
    ''' </summary>
    Dim _htMerchIDs As New System.Collections.Hashtable()
    Dim _htMerchNames As New System.Collections.Hashtable()

    ''' <summary>
    ''' The first two map filter value ID to Desc and back, from getTblGCFilterValues. The LookUp
    ''' table maps column 0 to column 2 of tblGCFilterValueLookup and is rebuilt by
    ''' getTblGCFilterValueLookup.
    ''' </summary>
    Dim _htGCFilterValueIDs As New System.Collections.Hashtable()
    Dim _htGCFilterValueNames As New System.Collections.Hashtable()
    Dim _htGCFilterValueLookUp As New System.Collections.Hashtable()

    Dim _htGCFilterIDs As New System.Collections.Hashtable()
    Dim _htGCFilterNames As New System.Collections.Hashtable()

    ''' <summary>
    ''' Map species type ID to name and back. getTblSpeciesType rebuilds both.
    ''' </summary>
    Dim _htSpeciesTypeIDs As New System.Collections.Hashtable()
    Dim _htSpeciesTypeNames As New System.Collections.Hashtable()

    ''' <summary>
    ''' Map SPU group name to ID and back. getSPUGroups rebuilds both.
    ''' </summary>
    Dim _htSPUGroupIDs As New System.Collections.Hashtable()
    Dim _htSPUGroupNames As New System.Collections.Hashtable()

    ''' <summary>
    ''' _allSPUs holds column 0 of every tblSPU row and is refilled by getSPUs(). _RGSSPUs holds the
    ''' distinct SPU IDs for one run growth scenario and is refilled by getSPUs(name).
    ''' </summary>
    Dim _allSPUs As New ArrayList()
    Dim _RGSSPUs As New ArrayList()

    ''' <summary>
    ''' Parallel lists built by getTblGCSpecies for one curve. Position i holds a species row's ID
    ''' in one list and that row's column 4 value in the other.
    ''' </summary>
    Dim _GCSpeciesIDLookUp As New ArrayList()
    Dim _GCMerchIDLookUp As New ArrayList()

    ''' <summary>
    ''' Every run growth scenario appears at least once. The LEFT JOIN keeps scenarios that have no
    ''' lookup rows, and the outer RIGHT JOIN keeps every row of that join, so such a scenario comes
    ''' back with null SPUID and SPUGrowthScenarioID. Rows are ordered by scenario, then SPU.
    ''' </summary>
    Dim _qryTreeView As String = "SELECT tblRunGrowthScenario.RunGrowthScenarioID, tblRunSPUGrowthScenarioLookup.SPUID, tblSPUGrowthScenario.SPUGrowthScenarioID FROM tblSPUGrowthScenario RIGHT JOIN (tblRunGrowthScenario LEFT JOIN tblRunSPUGrowthScenarioLookup ON tblRunGrowthScenario.RunGrowthScenarioID = tblRunSPUGrowthScenarioLookup.RunGrowthScenarioID) ON tblSPUGrowthScenario.SPUGrowthScenarioID = tblRunSPUGrowthScenarioLookup.SPUGrowthScenarioID ORDER BY tblRunGrowthScenario.RunGrowthScenarioID, tblRunSPUGrowthScenarioLookup.SPUID"
    ''' <summary>
    ''' Returns only curves whose classifier set has HasGrowthCurve true. getGCClassifierSetInfo
    ''' reads columns by index and depends on the order GCID, GC name, set ID, set name.
    ''' </summary>
    Dim _qryGCClassifierSets As String = "SELECT tblGC.GCID, tblGC.Name, tblClassifierSets.ClassifierSetID, tblClassifierSets.Name, tblClassifierSets.HasGrowthCurve FROM tblClassifierSets INNER JOIN tblGC ON tblClassifierSets.ClassifierSetID = tblGC.ClassifierSetID WHERE HasGrowthCurve = TRUE"
    Dim _qryGCFilters As String = "SELECT tblGC.GCID, tblGCFilterValues.GCFilterValueID, tblGCFilterValues.Desc FROM tblGCFilterValues INNER JOIN (tblGC INNER JOIN tblGCFilterValueLookup ON tblGC.GCID = tblGCFilterValueLookup.GCID) ON tblGCFilterValues.GCFilterValueID = tblGCFilterValueLookup.GCFilterValueID"

    ''' <summary>
    ''' Each of these strings loads its table, and the matching commit method later passes the same
    ''' string to commitTbl for that table.
    ''' </summary>
    Dim _qryTblRunGrowthScenario As String = "Select * From tblRunGrowthScenario"
    ''' <summary>
    ''' The column order RunGrowthScenarioID, SPUGrowthScenarioID, SPUID fixes indexes 0, 1 and 2.
    ''' changeSPUGrowthScenario and deleteSPU compare against those indexes.
    ''' </summary>
    Dim _qryTblRunSPUGrowthScenarioLookUp As String = "SELECT tblRunSPUGrowthScenarioLookup.RunGrowthScenarioID, tblRunSPUGrowthScenarioLookup.SPUGrowthScenarioID, tblRunSPUGrowthScenarioLookup.SPUID FROM(tblRunSPUGrowthScenarioLookup) ORDER BY tblRunSPUGrowthScenarioLookup.RunGrowthScenarioID, tblRunSPUGrowthScenarioLookup.SPUID"
    ''' <summary>
    ''' Reads tblSPUGroupGrowthScenario but loads into the dataset table named tblSPUGrowthScenario.
    ''' commitTblSPUGrowthScenario passes this same query with that name.
    ''' </summary>
    Dim _qryTblSPUGroupGrowthScenario As String = "Select * From tblSPUGroupGrowthScenario"

    ''' <summary>
    ''' These stay Nothing until the matching get method runs. getTblGCAssociation, getTblGCSpecies,
    ''' getTblYieldLookUp and getTblGCBiomassEquations set them to whichever all-rows or filtered
    ''' query they used. The commit methods reuse whatever was set last.
    ''' </summary>
    Dim _qryTblGCAssociation As String
    Dim _qryTblGCSpecies As String
    Dim _qryTblGC As String = "Select * From tblGC"
    Dim _qryTblYieldLookUp As String
    Dim _qryTblGCBiomassEquations As String
    ''' <summary>
    ''' Selects only the ID and Desc, so getTblGCFilterValues can read them as columns 0 and 1.
    ''' </summary>
    Dim _qryTblGCFilterValues As String = "Select GCFilterValueID, Desc from tblGCFilterValues"

    Dim _qrySPUGroups As String = "Select * from tblSPUGroup"

    Dim _qryBaseTR As String
    Dim _qryTRByScenario As String

    ''' <summary>
    ''' Set to True by getTablesForUpdateGCAssociation and never reset in this class. While it is
    ''' True, addGrowthCurveToSPUGrowthScenario skips reloading its three tables and works on the
    ''' rows already loaded.
    ''' </summary>
    Dim updateGCAssociation As Boolean

    ''' <summary>
    ''' The default property, so the retriever itself can be indexed by a run growth scenario ID.
    ''' For a missing ID, Item returns Nothing and ToString then throws; the error is traced and
    ''' rethrown.
    ''' </summary>
    Default Public ReadOnly Property RGSNames(ByVal RGSID As Integer) As String
        Get
            Try
                Return _htRunGrowthScenarioNames.Item(RGSID).ToString()
            Catch ex As Exception
                Trace.WriteLine("Error in Property RGSNames!  ")
                Throw ex
            End Try

        End Get
    End Property

    ''' <summary>
    ''' An unknown name makes Item return Nothing, which converts to 0. So this returns 0 rather
    ''' than failing.
    ''' </summary>
    Public ReadOnly Property RGSIDs(ByVal RGSName As String) As Integer
        Get
            Try
                Return _htRunGrowthScenarioIDs.Item(RGSName)
            Catch ex As Exception
                Trace.WriteLine("Error in Property RGSIDs! ")
                Throw ex
            End Try

        End Get
    End Property

    ''' <summary>
    ''' An unknown ID returns Nothing. getTblMerchantability must have run first for any ID to be
    ''' found.
    ''' </summary>
    Public ReadOnly Property MerchNames(ByVal MerchID As Integer) As String
        Get
            Try
                Return _htMerchNames.Item(MerchID)
            Catch ex As Exception
                Trace.WriteLine("Error in Property MerchNames! ")
                Throw ex
            End Try

        End Get
    End Property

    ''' <summary>
    ''' An unknown name returns 0, because Nothing converts to 0.
    ''' </summary>
    Public ReadOnly Property MerchIDs(ByVal MerchName As String) As Integer
        Get
            Try
                Return _htMerchIDs.Item(MerchName)
            Catch ex As Exception
                Trace.WriteLine("Error in Property MerchIDs! ")
                Throw ex
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Returns the live hashtable itself, so a caller holding it sees it emptied and refilled by
    ''' each later getTblMerchantability call. The other hashtable and list properties below behave
    ''' the same way.
    ''' </summary>
    Public ReadOnly Property htMerchNames() As Hashtable
        Get
            Try
                Return _htMerchNames
            Catch ex As Exception
                Trace.WriteLine("Error in Property htMerchNames! ")
                Throw ex
            End Try
        End Get
    End Property

    Public ReadOnly Property htSpeciesTypeNames() As Hashtable
        Get
            Try
                Return _htSpeciesTypeNames
            Catch ex As Exception
                Trace.WriteLine("Error in Property htSpeciesTypeNames! ")
                Throw ex
            End Try
        End Get
    End Property

    Public ReadOnly Property htGCFilterValueNames() As Hashtable
        Get
            Try
                Return _htGCFilterValueNames
            Catch ex As Exception
                Trace.WriteLine("Error in Property htGCFilterValueNames! ")
                Throw ex
            End Try
        End Get
    End Property

    Public ReadOnly Property htGCFilterValueIDs() As Hashtable
        Get
            Try
                Return _htGCFilterValueIDs
            Catch ex As Exception
                Trace.WriteLine("Error in Property htGCFilterValueIDs! ")
                Throw ex
            End Try
        End Get
    End Property

    Public ReadOnly Property htGCFilterValueLookup() As Hashtable
        Get
            Try
                Return _htGCFilterValueLookUp
            Catch ex As Exception
                Trace.WriteLine("Error in Property htGCFilterValueLookup! ")
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the tblGC row that getTblGC stored for this ID, or Nothing for an unknown ID.
    ''' </summary>
    Public ReadOnly Property GCAttributes(ByVal gcID As Integer) As DataRow
        Get
            Try
                Return _htGCAttributes.Item(gcID)
            Catch ex As Exception
                Trace.WriteLine("Error in Property GCAttributes! ")
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Holds only the species of the last nonzero GC ID passed to getTblGCSpecies. Species of any
    ''' other curve return Nothing.
    ''' </summary>
    Public ReadOnly Property GCSpeciesAttributes(ByVal gcSpeciesID As Integer) As DataRow
        Get
            Try
                Return _htGCSpeciesAttributes.Item(gcSpeciesID)
            Catch ex As Exception
                Trace.WriteLine("Error in Property GCSpeciesAttributes! ")
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Aligned by position with GCMerchIDLookup: entry i of each list comes from the same species
    ''' row.
    ''' </summary>
    Public ReadOnly Property GCSpeciesIDLookup() As ArrayList
        Get
            Try
                Return _GCSpeciesIDLookUp
            Catch ex As Exception
                Trace.WriteLine("Error in Property GCSpeciesIDLookup! ")
                Throw ex
            End Try
        End Get
    End Property

    Public ReadOnly Property GCMerchIDLookup() As ArrayList
        Get
            Try
                Return _GCMerchIDLookUp
            Catch ex As Exception
                Trace.WriteLine("Error in Property GCMerchIDLookup! ")
                Throw ex
            End Try
        End Get
    End Property

    Public ReadOnly Property SpeciesTypeNames(ByVal speciesTypeID As Integer) As String
        Get
            Try
                Return _htSpeciesTypeNames.Item(speciesTypeID)
            Catch ex As Exception
                Trace.WriteLine("Error in Property SpeciesTypeNames! ")
                Throw ex
            End Try

        End Get
    End Property

    Public ReadOnly Property SpeciesTypeIDs(ByVal speciesTypeName As String) As Integer
        Get
            Try
                Return _htSpeciesTypeIDs.Item(speciesTypeName)
            Catch ex As Exception
                Trace.WriteLine("Error in Property SpeciesTypeIDs! ")
                Throw ex
            End Try

        End Get
    End Property

    ''' <summary>
    ''' Like RGSNames, an unknown ID throws from ToString instead of returning Nothing.
    ''' </summary>
    Public ReadOnly Property SGSNames(ByVal SGSID As Integer) As String
        Get
            Try
                Return _htSPUGrowthScenarioNames.Item(SGSID).ToString()
            Catch ex As Exception
                Trace.WriteLine("Error in Property SGSNames! ")
                Throw ex
            End Try

        End Get

    End Property

    ''' <summary>
    ''' Returns the SPU growth scenario ID-to-name table, the same one SGSNames reads.
    ''' </summary>
    Public ReadOnly Property htSpuGroupGrowthScenarioNames() As Hashtable
        Get
            Try
                Return _htSPUGrowthScenarioNames
            Catch ex As Exception
                Trace.WriteLine("Error in Property htSpuGroupGrowthScenarioNames! ")
                Throw ex
            End Try
        End Get
    End Property

    Public ReadOnly Property SGSIDs(ByVal SGSName As String) As Integer
        Get
            Try
                Return _htSPUGrowthScenarioIDs.Item(SGSName)
            Catch ex As Exception
                Trace.WriteLine("Error in Property SGSIDs! ")
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' GrowthCurveNames and GCNames read the same table. This one calls ToString, so an unknown ID
    ''' throws here, while GCNames returns Nothing.
    ''' </summary>
    Public ReadOnly Property GrowthCurveNames(ByVal GCID As Integer) As String
        Get
            Try
                Return _htGCNames.Item(GCID).ToString()
            Catch ex As Exception
                Trace.WriteLine("Error in Property GrowthCurveNames! ")
                Throw ex
            End Try

        End Get
    End Property

    Public ReadOnly Property GCIDs(ByVal GCName As String) As Integer
        Get
            Try
                Return _htGCIDs.Item(GCName)
            Catch ex As Exception
                Trace.WriteLine("Error in Property GCIDs! ")
                Throw ex
            End Try
        End Get
    End Property

    Public ReadOnly Property GCNames(ByVal GCID As Integer) As String
        Get
            Try
                Return _htGCNames.Item(GCID)
            Catch ex As Exception
                Trace.WriteLine("Error in Property GCNames! ")
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the tblGC.Name value that getGCClassifierSetInfo stored for this GCID. Curves whose
    ''' classifier set lacks HasGrowthCurve are absent and give Nothing.
    ''' </summary>
    Public ReadOnly Property GCClassifierSetNames(ByVal GCID As Integer) As String
        Get
            Try
                Return _htGCClassifierSetNames.Item(GCID)
            Catch ex As Exception
                Trace.WriteLine("Error in Property GCClassifierSetNames! ")
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Returns the tblGC.GCID that getGCClassifierSetInfo stored for the curve name, or 0 for an
    ''' unknown name.
    ''' </summary>
    Public ReadOnly Property GCClassifierSetIDs(ByVal GCName As String) As Integer
        Get
            Try
                Return _htGCClassifierSetIDs.Item(GCName)
            Catch ex As Exception
                Trace.WriteLine("Error in Property GCClassifierSetIDs! ")
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' The setter replaces the list object. getSPUs() then clears and refills whichever list was
    ''' assigned, so a list handed in here loses its contents on the next load.
    ''' </summary>
    Public Property allSPUs() As ArrayList
        Get
            Try
                Return _allSPUs
            Catch ex As Exception
                Trace.WriteLine("Error in Property allSPUs get method! ")
                Throw ex
            End Try

        End Get
        Set(ByVal Value As ArrayList)
            Try
                _allSPUs = Value
            Catch ex As Exception
                Trace.WriteLine("Error in Property allSPUs set method! ")
                Throw ex
            End Try
        End Set
    End Property

    Public ReadOnly Property SPUGroupID(ByVal SPUGroupName As String) As Integer
        Get
            Try
                Return _htSPUGroupIDs.Item(SPUGroupName)
            Catch ex As Exception
                Trace.WriteLine("Error in Property SPUGroupID! ")
                Throw ex
            End Try
        End Get
    End Property

    Public ReadOnly Property SPUGroupName(ByVal SPUGroupID As Integer) As String
        Get
            Try
                Return _htSPUGroupNames.Item(SPUGroupID)
            Catch ex As Exception
                Trace.WriteLine("Error in Property SPUGroupName! ")
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Works like allSPUs. getSPUs(name) clears the assigned list before filling it, but only when
    ''' the name resolves to a nonzero ID.
    ''' </summary>
    Public Property RGSSPUs() As ArrayList
        Get
            Try
                Return _RGSSPUs
            Catch ex As Exception
                Trace.WriteLine("Error in Property RGSSPUs get method! ")
                Throw ex
            End Try

        End Get
        Set(ByVal Value As ArrayList)
            Try
                _RGSSPUs = Value
            Catch ex As Exception
                Trace.WriteLine("Error in Property RGSSPUs set method! ")
                Throw ex
            End Try
        End Set
    End Property

 
    ''' <summary>
    ''' Adds every named table empty so the get methods can Clear them by name. Indexing ds.Tables
    ''' with a name that was never added returns Nothing, and calling Clear on that would throw. The
    ''' path goes to the base constructor unchanged.
    ''' </summary>
    Public Sub New(Optional ByVal path As String = "")
        MyBase.New(path)
        Try
            ds.Tables.Add(New DataTable("tblTreeView"))

            ds.Tables.Add(New DataTable("tblRunGrowthScenario"))
            ds.Tables.Add(New DataTable("tblRunSPUGrowthScenarioLookUp"))
            ds.Tables.Add(New DataTable("tblSPUGrowthScenario"))
            ds.Tables.Add(New DataTable("tblSPU"))
            ds.Tables.Add(New DataTable("tblSPUGroup"))

            ds.Tables.Add(New DataTable("tblGC"))
            ds.Tables.Add(New DataTable("tblGCAssociation"))
            ds.Tables.Add(New DataTable("tblGCSpecies"))
            ds.Tables.Add(New DataTable("tblYieldLookUp"))
            ds.Tables.Add(New DataTable("tblGC2Factors"))
            ds.Tables.Add(New DataTable("tblGCFilters"))
            ds.Tables.Add(New DataTable("tblGCFilterValueLookUp"))
            ds.Tables.Add(New DataTable("tblMerchantability"))
            ds.Tables.Add(New DataTable("tblGCBiomassEquations"))
            ds.Tables.Add(New DataTable("tblGCFilterValues"))

            ds.Tables.Add(New DataTable("tblSpeciesType"))

            ds.Tables.Add(New DataTable("tblGCClassifierSets"))

            ds.Tables.Add(New DataTable("tblClassifierSetNameData"))

            ds.Tables.Add(New DataTable("tblTRBase"))

            ds.Tables.Add(New DataTable("tblTRByScenario"))


            ds.Tables.Add(New DataTable("tblTROptionsLookUp"))
        Catch ex As Exception
            Trace.WriteLine("Error creating growth curve retriever object! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the same table set as the constructor. The hashtables and lists are not touched, so
    ''' they keep entries from the previous database until the matching get method runs again.
    ''' </summary>
    Public Sub changeDataBase(ByVal path As String)
        Try
            ' As in the constructor, a path that does not exist keeps the current database; the
            ' tables are created afresh, empty, for the get methods to fill from it.
            If IO.File.Exists(path) Then _db = path
            ' Removes every table from ds, including any table beyond the ones re-added below.
            ds.Tables.Clear()
            ds.Tables.Add(New DataTable("tblTreeView"))

            ds.Tables.Add(New DataTable("tblRunGrowthScenario"))
            ds.Tables.Add(New DataTable("tblRunSPUGrowthScenarioLookUp"))
            ds.Tables.Add(New DataTable("tblSPUGrowthScenario"))
            ds.Tables.Add(New DataTable("tblSPU"))
            ds.Tables.Add(New DataTable("tblSPUGroup"))

            ds.Tables.Add(New DataTable("tblGC"))
            ds.Tables.Add(New DataTable("tblGCAssociation"))
            ds.Tables.Add(New DataTable("tblGCSpecies"))
            ds.Tables.Add(New DataTable("tblYieldLookUp"))
            ds.Tables.Add(New DataTable("tblGC2Factors"))
            ds.Tables.Add(New DataTable("tblGCFilters"))
            ds.Tables.Add(New DataTable("tblGCFilterValueLookUp"))
            ds.Tables.Add(New DataTable("tblMerchantability"))
            ds.Tables.Add(New DataTable("tblGCBiomassEquations"))
            ds.Tables.Add(New DataTable("tblGCFilterValues"))

            ds.Tables.Add(New DataTable("tblSpeciesType"))

            ds.Tables.Add(New DataTable("tblGCClassifierSets"))

            ds.Tables.Add(New DataTable("tblClassifierSetNameData"))

            ds.Tables.Add(New DataTable("tblTRBase"))

            ds.Tables.Add(New DataTable("tblTRByScenario"))

            ds.Tables.Add(New DataTable("tblTROptionsLookUp"))


 
        Catch ex As Exception
            Trace.WriteLine("Error in changeDataBase Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Loads the base-case transition rule option rows that match all three IDs into tblTRBase.
    ''' </summary>
    Public Sub FillTRBase(ByVal ClassifierSetID As Integer, ByVal DefaultSPUGroupID As Integer, ByVal DistTypeID As Integer)
        Try
            'Clear the table
            ds.Tables("tblTRBase").Clear()
            Dim sql As String
            Dim qryB As System.Text.StringBuilder = New System.Text.StringBuilder
            ' Note the placeholder order: {0} is the SPU group, {1} the classifier set and {2}
            ' DistTypeID. So FillTRBase(3, 5, 1) asks for SPUGroupID=5, ClassifierSetID=3 and
            ' DistTypeID=1.
            sql = qryB.AppendFormat("SELECT tblTransitionRuleOptionsLookup.* FROM tblTRBaseCase INNER JOIN tblTransitionRuleOptionsLookup ON tblTRBaseCase.OptionID = tblTransitionRuleOptionsLookup.OptionID WHERE (((tblTRBaseCase.SPUGroupID)={0}) AND ((tblTRBaseCase.ClassifierSetID)={1}) AND ((tblTRBaseCase.DistTypeID)={2}))", DefaultSPUGroupID, ClassifierSetID, DistTypeID).ToString()
            getTable("tblTRBase", sql, -999)
        Catch ex As Exception
            Trace.WriteLine("Error in FillTRBase Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Loads the transition rule option rows for one scenario and classifier set into
    ''' tblTRByScenario. TRScenarioID fills {0} and is matched against SPUGroupTRScenarioID; the
    ''' integers are written straight into the SQL text.
    ''' </summary>
    Public Sub FillTRByScenario(ByVal TRScenarioID As Integer, ByVal ClassifierSetID As Integer)
        Try
            'Clear the table
            ds.Tables("tblTRByScenario").Clear()
            Dim sql As String
            Dim qryB As System.Text.StringBuilder = New System.Text.StringBuilder
            sql = qryB.AppendFormat("SELECT tblTransitionRuleOptionsLookup.* FROM tblSPUGroupTRScenarioLookup INNER JOIN tblTransitionRuleOptionsLookup ON tblSPUGroupTRScenarioLookup.OptionID = tblTransitionRuleOptionsLookup.OptionID WHERE (((tblSPUGroupTRScenarioLookup.SPUGroupTRScenarioID)={0}) AND ((tblSPUGroupTRScenarioLookup.ClassifierSetID)={1}))", TRScenarioID, ClassifierSetID).ToString()
            getTable("tblTRByScenario", sql, -999)
        Catch ex As Exception
            Trace.WriteLine("Error in the FillTRByScenario Sub of the growth curve retriever! ")
            Throw ex
        End Try
    End Sub


    ''' <summary>
    ''' Refills tblTreeView from _qryTreeView. No lookups are built, so callers read the rows
    ''' directly.
    ''' </summary>
    Public Sub getTreeViewInfo()
        Try
            'Clear the table
            ds.Tables("tblTreeView").Clear()
            getTable("tblTreeView", _qryTreeView, -999)
        Catch ex As Exception
            Trace.WriteLine("Error in the getTreeViewInfo Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Clears and reloads tblSPUGroup, then rebuilds both group lookups from column 0 (ID) and
    ''' column 1 (name). Hashtable.Add throws on a repeated key, so two groups with the same name
    ''' stop the loop. The exception is traced and rethrown, and entries added before it remain.
    ''' </summary>
    Public Sub getSPUGroups()

        Try
            'Clear the table
            ds.Tables("tblSPUGroup").Clear()
            getTable("tblSPUGroup", _qrySPUGroups, -999)
            'Clear the HashTables
            _htSPUGroupIDs.Clear()
            _htSPUGroupNames.Clear()
            Dim dtRow As DataRow
            For Each dtRow In ds.Tables("tblSPUGroup").Rows
                _htSPUGroupIDs.Add(dtRow(1), CInt(dtRow(0)))
                _htSPUGroupNames.Add(CInt(dtRow(0)), dtRow(1))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getSPUGroups Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Rows come from _qryGCClassifierSets, so columns 0 and 1 are the GCID and the curve name.
    ''' Those two values are what both lookups store.
    ''' </summary>
    Public Sub getGCClassifierSetInfo()

        Try
            'Clear the table
            ds.Tables("tblGCClassifierSets").Clear()
            getTable("tblGCClassifierSets", _qryGCClassifierSets, -999)
            'Clear the HashTables
            _htGCClassifierSetIDs.Clear()
            _htGCClassifierSetNames.Clear()
            Dim dtRow As DataRow
            For Each dtRow In ds.Tables("tblGCClassifierSets").Rows
                _htGCClassifierSetIDs.Add(dtRow(1), CInt(dtRow(0)))
                _htGCClassifierSetNames.Add(CInt(dtRow(0)), dtRow(1))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getGCClassifierSetInfo Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Lists classifier names with their value names for one classifier set, aliased Classifier and
    ''' Classifier Value and ordered by ClassifierID.
    ''' </summary>
    Public Sub getClassifierSetNameData(ByVal ClassifierSetID As Integer)
        Try
            'Clear the table
            ds.Tables("tblClassifierSetNameData").Clear()

            Dim sql As String
            Dim qryB As System.Text.StringBuilder = New System.Text.StringBuilder
            ' The ID fills {0} in both places it appears, so ID 4 gives ClassifierSetID=4 twice.
            sql = qryB.AppendFormat("SELECT tblClassifiers.Name as Classifier, tblClassifierValues.Name as [Classifier Value] FROM (tblClassifiers INNER JOIN tblClassifierSetValues ON tblClassifiers.ClassifierID = tblClassifierSetValues.ClassifierID) INNER JOIN tblClassifierValues ON tblClassifiers.ClassifierID = tblClassifierValues.ClassifierID WHERE (((tblClassifiers.ClassifierID)=[tblClassifierSetValues].[ClassifierID]) AND ((tblClassifierSetValues.ClassifierSetID)={0} And (tblClassifierSetValues.ClassifierSetID)={0}) AND ((tblClassifierValues.ClassifierValueID)=[tblClassifierSetValues].[ClassifierValueID]))ORDER BY tblClassifiers.ClassifierID", CStr(ClassifierSetID)).ToString()
            getTable("tblClassifierSetNameData", sql, -999)

        Catch ex As Exception
            Trace.WriteLine("Error in the getClassifierSetNameData Sub of the growth curve retriever! ")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Reloads the scenario tables in this order and refreshes the run and SPU growth scenario
    ''' lookups plus _allSPUs. changeSPUGrowthScenario calls this after committing so everything
    ''' reflects the saved data.
    ''' </summary>
    Public Sub getScenarioData()
        Try
            getTblRunSPUGrowthScenarioLookUp()
            getTblRunGrowthScenario()
            getTblSPUGrowthScenario()
            getSPUs()
        Catch ex As Exception
            Trace.WriteLine("Error in the getScenarioData Sub of the growth curve retriever! ")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Loads only the three lookup columns, in the order the index-based edits rely on.
    ''' </summary>
    Public Sub getTblRunSPUGrowthScenarioLookUp()
        Try
            'Clear the table
            ds.Tables("tblRunSPUGrowthScenarioLookUp").Clear()
            getTable("tblRunSPUGrowthScenarioLookUp", _qryTblRunSPUGrowthScenarioLookUp, -999)
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblRunSPUGrowthScenarioLookUp Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Under Select *, column 0 is the scenario ID and column 1 its name. A repeated name makes Add
    ''' throw partway through the loop.
    ''' </summary>
    Public Sub getTblRunGrowthScenario()
        Try
            'Clear the table
            ds.Tables("tblRunGrowthScenario").Clear()
            getTable("tblRunGrowthScenario", _qryTblRunGrowthScenario, -999)
            'Clear the HashTables
            _htRunGrowthScenarioIDs.Clear()
            _htRunGrowthScenarioNames.Clear()

            Dim dtRow As DataRow
            For Each dtRow In ds.Tables("tblRunGrowthScenario").Rows
                _htRunGrowthScenarioIDs.Add(dtRow(1), CInt(dtRow(0)))
                _htRunGrowthScenarioNames.Add(CInt(dtRow(0)), dtRow(1))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblRunGrowthScenario Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Fills tblSPUGrowthScenario from tblSPUGroupGrowthScenario and rebuilds its name and ID
    ''' lookups from columns 1 and 0.
    ''' </summary>
    Public Sub getTblSPUGrowthScenario()
        Try
            'Clear the table
            ds.Tables("tblSPUGrowthScenario").Clear()
            getTable("tblSPUGrowthScenario", _qryTblSPUGroupGrowthScenario, -999)
            'Clear the HashTables
            _htSPUGrowthScenarioIDs.Clear()
            _htSPUGrowthScenarioNames.Clear()
            Dim dtRow As DataRow
            For Each dtRow In ds.Tables("tblSPUGrowthScenario").Rows
                _htSPUGrowthScenarioIDs.Add(dtRow(1), CInt(dtRow(0)))
                _htSPUGrowthScenarioNames.Add(CInt(dtRow(0)), dtRow(1))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblSPUGrowthScenario Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Fills _RGSSPUs with the distinct SPU IDs that the lookup table holds for one run growth
    ''' scenario.
    ''' </summary>
    Public Sub getSPUs(ByVal RunGrowthScenarioName As String)
        Dim Query As String
        Dim RGSID As Integer
        Try
            ' A Nothing name makes Item throw. That case is traced and the method simply returns,
            ' leaving _RGSSPUs as it was.
            Try
                RGSID = _htRunGrowthScenarioIDs.Item(RunGrowthScenarioName)
            Catch ex As Exception
                Trace.WriteLine("Error in the getSPUs Sub of the growth curve retriever! Exiting Sub. ")
                Exit Sub
            End Try
            ' An unknown name makes Item return Nothing, which becomes 0, and comparing with
            ' Nothing means comparing with 0. So an unknown name, or a scenario whose ID really is
            ' 0, returns without touching _RGSSPUs.
            If RGSID = Nothing Then
                Exit Sub
            End If

            ' Cleared only once the ID is known, so a failed lookup leaves the previous list in
            ' place.
            _RGSSPUs.Clear()

            ' For example, RGSID 7 gives Where (RunGrowthScenarioID = 7 ).
            Query = "Select distinct SPUID From tblRunSPUGrowthScenarioLookUp Where (RunGrowthScenarioID = " & RGSID.ToString & " )"
            getTable("tblTemp", Query, -999)
            For Each row In ds.Tables("tblTemp").Rows
                _RGSSPUs.Add(row(0))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getSPUs Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Reloads tblSPU and collects column 0 of each row into _allSPUs.
    ''' </summary>
    Public Sub getSPUs()
        Dim query As String
        Dim row As DataRow
        Try
            _allSPUs.Clear()
            ds.Tables("tblSPU").Clear()
            query = "Select * From tblSPU"
            getTable("tblSPU", query, -999)
            For Each row In ds.Tables("tblSPU").Rows
                _allSPUs.Add(row(0))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in getSPUs Sub of the growth curve retriever! ")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Runs the SPU join for one SPUID into the dataset table tblSPUDetails and returns that table
    ''' from ds.
    ''' </summary>
    Public Function getSPUDetails(ByVal SPUID As Integer) As DataTable
        Try
            Dim dt As DataTable = New DataTable("tblSPUDetails")
            Dim SQL As String = "SELECT tblSPU.SPUID, tblAdminBoundary.AdminBoundaryName, tblEcoBoundary.EcoBoundaryName, tblSPU.SPUOnOffSwitch FROM tblEcoBoundary INNER JOIN (tblAdminBoundary INNER JOIN tblSPU ON tblAdminBoundary.AdminBoundaryID = tblSPU.AdminBoundaryID) ON tblEcoBoundary.EcoBoundaryID = tblSPU.EcoBoundaryID WHERE(((tblSPU.SPUID) = " & SPUID.ToString & "))"
            getTable("tblSPUDetails", SQL, -999)
            Return ds.Tables("tblSPUDetails")
        Catch ex As Exception
            Trace.WriteLine("Error in the Function getSPUDetails of the growth curve retriever! ")
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' The query chosen below stays in _qryTblGCSpecies. With a nonzero GC ID, the species lookups
    ''' and both position lists are rebuilt only from that curve's rows.
    ''' </summary>
    Public Sub getTblGCSpecies(Optional ByVal gcid As Integer = 0)
        Dim indexCounter As Integer = 0
        Dim row As DataRow
        Try
            'Clear the table
            ds.Tables("tblGCSpecies").Clear()
            If gcid = 0 Then
                _qryTblGCSpecies = "Select * From tblGCSpecies"
            Else
                _qryTblGCSpecies = "Select * From tblGCSpecies Where(GCID =" & gcid.ToString & ")"
            End If
            getTable("tblGCSpecies", _qryTblGCSpecies, -999)
            If gcid <> 0 Then
                _htGCSpeciesAttributes.Clear()
                _GCSpeciesIDLookUp.Clear()
                _GCMerchIDLookUp.Clear()
                For Each row In ds.Tables("tblGCSpecies").Rows
                    ' This table is cleared above, so it holds only this curve's species. A gcid
                    ' of 0 loads every row but updates none of the lookups.
                    _htGCSpeciesAttributes.Add(row(0), row)

                    ' Both lists are cleared above and rebuilt in row order for this curve. The
                    ' two lists stay aligned: the species ID at position i pairs with the
                    ' merchantability value (column 4) at the same position.
                    _GCSpeciesIDLookUp.Insert(indexCounter, row(0))
                    _GCMerchIDLookUp.Insert(indexCounter, row(4))

                    indexCounter = indexCounter + 1
                Next
            End If
        Catch ex As Exception
            Trace.WriteLine("Error in getTblGCSpecies Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' With 0, every column and row of tblYieldLookUp is loaded; with an ID, only Age and Volume
    ''' for that species come back, sorted by age. The chosen query is stored for
    ''' commitTblYieldLookUp, so a commit after a filtered load passes the two-column filtered
    ''' query.
    ''' </summary>
    Public Sub getTblYieldLookUp(Optional ByVal GCSpeciesID As Integer = 0)
        Try
            'Clear the table
            ds.Tables("tblYieldLookUp").Clear()
            If GCSpeciesID = 0 Then
                _qryTblYieldLookUp = "SELECT * From tblYieldLookUp"
            Else
                _qryTblYieldLookUp = "SELECT tblYieldLookUp.Age, tblYieldLookUp.Volume FROM(tblYieldLookUp) WHERE(((tblYieldLookUp.GCSpeciesID) = " & GCSpeciesID.ToString & ")) ORDER BY tblYieldLookUp.GCSpeciesID, tblYieldLookUp.Age"
            End If
            getTable("tblYieldLookUp", _qryTblYieldLookUp, -999)
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblYieldLookUp Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Same choice as getTblYieldLookUp: 0 loads the whole table, and an ID loads that species' row
    ''' with the named equation columns. commitTblGCBiomassEquations reuses whichever query was set
    ''' last.
    ''' </summary>
    Public Sub getTblGCBiomassEquations(Optional ByVal GCSpeciesID As Integer = 0)
        Try
            'Clear the table
            ds.Tables("tblGCBiomassEquations").Clear()
            If GCSpeciesID = 0 Then
                _qryTblGCBiomassEquations = "SELECT * From tblGCBiomassEquations"
            Else
                _qryTblGCBiomassEquations = "SELECT tblGCBiomassEquations.GCSpeciesID, tblGCBiomassEquations.RegenMinBiomass, tblGCBiomassEquations.RegenMaxBiomass, tblGCBiomassEquations.RegenDuration, tblGCBiomassEquations.Immature1, tblGCBiomassEquations.Immature2, tblGCBiomassEquations.Immature3, tblGCBiomassEquations.Immature4, tblGCBiomassEquations.CompetitionFactors_softwood, tblGCBiomassEquations.CompetitionFactors_self, tblGCBiomassEquations.MatureMinCarbon, tblGCBiomassEquations.MatureMaxBiomassCarbon, tblGCBiomassEquations.MatureDuration, tblGCBiomassEquations.OverMatureMinProp, tblGCBiomassEquations.OverMatureLossRate FROM(tblGCBiomassEquations) WHERE(((tblGCBiomassEquations.GCSpeciesID) = " & GCSpeciesID.ToString & "))"
            End If

            getTable("tblGCBiomassEquations", _qryTblGCBiomassEquations, -999)
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblGCBiomassEquations Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The default is -1, not 0, so 0 is a real filter value. getTblGCAssociation(0) loads the
    ''' associations of SPU growth scenario 0; only -1 loads every row.
    ''' </summary>
    Public Sub getTblGCAssociation(Optional ByVal sgsid As Integer = -1)
        Try
            'Clear the table
            ds.Tables("tblGCAssociation").Clear()
            If sgsid <> -1 Then
                _qryTblGCAssociation = "Select * From tblGCAssociation Where(SPUGrowthScenarioID =" & sgsid.ToString & " )"
            Else
                _qryTblGCAssociation = "Select * From tblGCAssociation"
            End If

            getTable("tblGCAssociation", _qryTblGCAssociation, -999)
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblGCAssociation Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds three lookups from the same rows: ID to row, ID to name and name to ID. A repeated
    ''' curve name throws on the third Add, after that row's first two entries were already made.
    ''' </summary>
    Public Sub getTblGC()
        Dim query As String
        Dim row As DataRow

        Try
            'Clear the table
            ds.Tables("tblGC").Clear()
            'Clear the HashTables
            _htGCIDs.Clear()
            _htGCNames.Clear()
            _htGCAttributes.Clear()
            query = "Select * From tblGC"
            getTable("tblGC", query, -999)
            For Each row In ds.Tables("tblGC").Rows
                _htGCAttributes.Add(row(0), row)
                _htGCNames.Add(row(0), row(1))
                _htGCIDs.Add(row(1), row(0))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblGC Sub of the growthe curve retriever!")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' The names table gets an Integer key and a String value; the IDs table stores the raw name
    ''' and ID values.
    ''' </summary>
    Public Sub getTblSpeciesType()
        Dim query As String
        Dim row As DataRow
        Try
            'Clear the table
            ds.Tables("tblSpeciesType").Clear()
            'Clear the HashTables
            _htSpeciesTypeIDs.Clear()
            _htSpeciesTypeNames.Clear()
            query = "Select SpeciesTypeID, SpeciesTypeName From tblSpeciesType"
            getTable("tblSpeciesType", query, -999)
            For Each row In ds.Tables("tblSpeciesType").Rows
                _htSpeciesTypeNames.Add(CInt(row(0)), CStr(row(1)))
                _htSpeciesTypeIDs.Add(row(1), row(0))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblSpeciesType Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Under Select *, column 0 is the ID and column 1 the name.
    ''' </summary>
    Public Sub getTblMerchantability()
        Dim query As String
        Dim row As DataRow
        Try
            'Clear the table
            ds.Tables("tblMerchantability").Clear()
            'Clear the HashTables
            _htMerchIDs.Clear()
            _htMerchNames.Clear()
            query = "Select * From tblMerchantability"
            getTable("tblMerchantability", query, -999)
            For Each row In ds.Tables("tblMerchantability").Rows
                _htMerchNames.Add(CInt(row(0)), row(1))
                _htMerchIDs.Add(row(1), CInt(row(0)))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblMerchantability Sub of the growth curve retriever!")
            Throw ex
        End Try


    End Sub

    ''' <summary>
    ''' Maps column 0 of each lookup row to column 2. Add throws if a column 0 value repeats, so
    ''' each must occur once. DataSet table names match case-insensitively when only one table fits,
    ''' so this name reaches the table the constructor added as tblGCFilterValueLookUp.
    ''' </summary>
    Public Sub getTblGCFilterValueLookup()
        Dim Query As String
        Dim row As DataRow

        Try
            'Clear the table
            ds.Tables("tblGCFilterValueLookup").Clear()
            'Clear the HashTables
            _htGCFilterValueLookUp.Clear()
            Query = "Select * From tblGCFilterValueLookup"
            getTable("tblGCFilterValueLookup", Query, -999)
            For Each row In ds.Tables("tblGCFilterValueLookup").Rows
                _htGCFilterValueLookUp.Add(row(0), row(2))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblGCFilterValueLookup Sub of the growth curve retriever!")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Reads only GCFilterValueID and Desc, so column 0 is the ID and column 1 the description.
    ''' </summary>
    Public Sub getTblGCFilterValues()
        Dim query As String
        Dim row As DataRow

        Try
            'Clear the table
            ds.Tables("tblGCFilterValues").Clear()
            'Clear the HashTables
            _htGCFilterValueIDs.Clear()
            _htGCFilterValueNames.Clear()
            query = _qryTblGCFilterValues
            getTable("tblGCFilterValues", query, -999)
            For Each row In ds.Tables("tblGCFilterValues").Rows
                _htGCFilterValueNames.Add(row(0), row(1))
                _htGCFilterValueIDs.Add(row(1), row(0))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in the getTblGCFilterValues Sub of the growth curve retriever!")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Writes the three scenario tables in this order: run scenarios, SPU growth scenarios, then
    ''' the lookup. The lookup goes last, after the two tables its rows refer to.
    ''' </summary>
    Public Sub commitScenarioTables()
        Try
            commitTbl(_qryTblRunGrowthScenario, "tblRunGrowthScenario")
            commitTbl(_qryTblSPUGroupGrowthScenario, "tblSPUGrowthScenario")
            commitTbl(_qryTblRunSPUGrowthScenarioLookUp, "tblRunSPUGrowthScenarioLookUp")

        Catch ex As Exception
            Trace.WriteLine("Error in the commitScenarioTables Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    Public Sub commitTblRunSPUGrowthScenarioLookUp()
        Try
            commitTbl(_qryTblRunSPUGrowthScenarioLookUp, "tblRunSPUGrowthScenarioLookUp")
        Catch ex As Exception
            Trace.WriteLine("Error in the commitTblRunSPUGrowthScenarioLookUp Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    Public Sub commitTblRunGrowthScenario()
        Try
            commitTbl(_qryTblRunGrowthScenario, "tblRunGrowthScenario")
        Catch ex As Exception
            Trace.WriteLine("Error in the commitTblRunGrowthScenario Sub of the growth curve retriever! ")
            Throw ex
        End Try
    End Sub

    Public Sub commitTblSPUGrowthScenario()
        Try
            commitTbl(_qryTblSPUGroupGrowthScenario, "tblSPUGrowthScenario")
        Catch ex As Exception
            Trace.WriteLine("Error in the commitTblSPUGrowthScenario Sub of the growth curve retriever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Passes _qryTblGCAssociation as last set by getTblGCAssociation. After
    ''' removeGrowthCurveFromSPUGrowthScenario, that is the query filtered to one SPU growth
    ''' scenario.
    ''' </summary>
    Public Sub commitTblGCAssociation()
        Try
            commitTbl(_qryTblGCAssociation, "tblGCAssociation")
        Catch ex As Exception
            Trace.WriteLine("Error in the commitTblGCAssociation Sub of the growth curve retriever!")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Depends on getTblYieldLookUp having set _qryTblYieldLookUp; before that, the field is
    ''' Nothing.
    ''' </summary>
    Public Sub commitTblYieldLookUp()
        Try
            commitTbl(_qryTblYieldLookUp, "tblYieldLookUp")
        Catch ex As Exception
            Trace.WriteLine("Error in the commitTblYieldLookUp Sub of the growth curve retiever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Uses the fixed Select * query, so it does not depend on which get method ran last.
    ''' </summary>
    Public Sub commitTblGC()
        Try
            commitTbl(_qryTblGC, "tblGC")
        Catch ex As Exception
            Trace.WriteLine("Error in the commitTblGC Sub of the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    Public Sub commitTblGCBiomassEquations()
        Try
            commitTbl(_qryTblGCBiomassEquations, "tblGCBiomassEquations")
        Catch ex As Exception
            Trace.WriteLine("Error in the commitTblGCBiomassEquations Sub of the growth curve retriever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Moves one SPU of a run growth scenario to another SPU growth scenario by rewriting column 1
    ''' of the first matching lookup row, then saves and reloads all scenario data. The scenario
    ''' lookups and tblRunSPUGrowthScenarioLookUp must already be loaded, as getScenarioData does.
    ''' </summary>
    Public Sub changeSPUGrowthScenario(ByVal RGSName As String, ByVal spuid As Integer, ByVal oldSGSName As String, ByVal newSGSName As String)
        Try
            Dim rgsid As Integer
            Dim oldSGSID As Integer
            Dim newSGSID As Integer

            ' Unknown names give 0 here. That matches no row with a nonzero ID, so nothing changes
            ' before the commit.
            rgsid = _htRunGrowthScenarioIDs.Item(RGSName)
            oldSGSID = _htSPUGrowthScenarioIDs.Item(oldSGSName)
            newSGSID = _htSPUGrowthScenarioIDs.Item(newSGSName)

            ' A match needs all three IDs. For example, run 2, old scenario 10 and SPU 5 find the
            ' row (2, 10, 5) and turn it into (2, newSGSID, 5); only the first such row changes.
            For Each row In ds.Tables("tblRunSPUGrowthScenarioLookUp").Rows
                If CInt(row(0)) = rgsid AndAlso CInt(row(1)) = oldSGSID AndAlso CInt(row(2)) = spuid Then
                    row(1) = newSGSID
                    Exit For
                End If
            Next
            ' Commits first and then calls getScenarioData, so the reload reads the saved change.
            commitTblRunSPUGrowthScenarioLookUp()
            getScenarioData()

        Catch ex As Exception
            Trace.WriteLine("Error in the changeSPUGrowthScenario Sub of the growth curve retriever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds a tblGCAssociation row of GCID, classifier set ID and SPU growth scenario ID, then
    ''' saves it. Without the flag set by getTablesForUpdateGCAssociation, the three tables are
    ''' reloaded first; with it, repeated calls reuse the rows and lookups already loaded.
    ''' </summary>
    Public Sub addGrowthCurveToSPUGrowthScenario(ByVal growthCurveName As String, ByVal SPUGrowthScenarioName As String)
        Try
            If updateGCAssociation = False Then
                getTblSPUGrowthScenario()
                ' Loaded unfiltered, so _qryTblGCAssociation holds the all-rows query when
                ' commitTblGCAssociation runs.
                getTblGCAssociation()
                getTblGC()
            End If
            Dim newrow As DataRow
            Dim newrowValues() As Object
            Dim sgsid As Integer
            Dim gcid As Integer
            Dim csetid As Integer
            Dim gc As GrowthCurve

            sgsid = _htSPUGrowthScenarioIDs.Item(SPUGrowthScenarioName)
            gcid = _htGCIDs.Item(growthCurveName)
            ' The classifier set ID comes from a GrowthCurve built from the GC ID.
            gc = New GrowthCurve(gcid)
            csetid = gc.ClassifierSetID
            ' The order gcid, csetid, sgsid must match the table's columns.
            ' removeGrowthCurveFromSPUGrowthScenario reads GCID from column 0 and the scenario ID
            ' from column 2.
            newrowValues = {gcid, csetid, sgsid}

            newrow = ds.Tables("tblGCAssociation").NewRow
            newrow.ItemArray = newrowValues
            ds.Tables("tblGCAssociation").Rows.Add(newrow)

            commitTblGCAssociation()

        Catch ex As Exception
            Trace.WriteLine("Error in the addGrowthCurveToSPUGrowthScenario Sub of the growth curve retriever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads the three tables once and sets the flag so later addGrowthCurveToSPUGrowthScenario
    ''' calls skip reloading. The flag is set before the Try, so it stays True even if a load fails.
    ''' </summary>
    Public Sub getTablesForUpdateGCAssociation()
        updateGCAssociation = True
        Try
            getTblSPUGrowthScenario()
            getTblGCAssociation()
            getTblGC()
        Catch ex As Exception
            Trace.WriteLine("Error in the getTablesForUpdateGCAssociation Sub in the growth curve retriever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Loads only the associations of the named SPU growth scenario, deletes the first row whose
    ''' GCID matches, and saves. Because the table was loaded with the filtered query, the commit
    ''' also receives that filtered query.
    ''' </summary>
    Public Sub removeGrowthCurveFromSPUGrowthScenario(ByVal growthCurveName As String, ByVal SPUGrowthScenarioName As String)
        Try
            getTblSPUGrowthScenario()

            Dim gcid As Integer
            Dim sgsid As Integer
            ' getTblSPUGrowthScenario above runs first so this lookup holds the current names.
            sgsid = _htSPUGrowthScenarioIDs.Item(SPUGrowthScenarioName)

            getTblGCAssociation(sgsid)
            getTblGC()

            gcid = _htGCIDs.Item(growthCurveName)

            ' Delete marks the row as deleted in the DataTable. The loop stops at the first match,
            ' so only one association row goes.
            For Each row In ds.Tables("tblGCAssociation").Rows
                If CInt(row(0)) = gcid AndAlso CInt(row(2)) = sgsid Then
                    row.Delete()
                    Exit For
                End If
            Next

            commitTblGCAssociation()
        Catch ex As Exception
            Trace.WriteLine("Error in the removeGrowthCurveFromSPUGrowthScenario Sub in the growth curve retriever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Creates a run growth scenario whose ID is one above the current database maximum, records it
    ''' in both lookups, adds its row and saves. An empty description becomes Created: followed by
    ''' the current date and time.
    ''' </summary>
    Public Sub addNewRunSPUGrowthScenario(ByVal runGrowthScenarioName As String, Optional ByVal rgsDescription As String = "", Optional ByVal growthMultiplier As Double = 1)

        Try
            If rgsDescription = "" Then
                rgsDescription = "Created: " & Date.Now.ToString
            End If
            Dim newID As Integer
            Dim newrowValues() As Object

            ' Read from the database before the table is reloaded. For example, a maximum of 7
            ' gives 8, and an empty table gives 1.
            newID = getMaxRunGrowthScenarioID() + 1

            ' Reloading here also rebuilds the lookups, so the duplicate-name check below sees
            ' every saved scenario.
            getTblRunGrowthScenario()

            ' Adding the name first serves as the duplicate check. An existing name makes Add
            ' throw, the user gets a message and nothing is written.
            Try
                _htRunGrowthScenarioIDs.Add(runGrowthScenarioName, newID)
            Catch ex As Exception
                MsgBox(String.Format(StringUtilities.GetStringResource("TRERetrScenarioAlreadyExists"), StringUtilities.GetStringResource("TRERetrRunGrowth"), runGrowthScenarioName))
                Exit Sub
            End Try

            ' If the new ID is already a key, the name added just above is removed again, keeping
            ' the two lookups paired before the method leaves.
            Try
                _htRunGrowthScenarioNames.Add(newID, runGrowthScenarioName)
            Catch ex As Exception
                _htRunGrowthScenarioIDs.Remove(runGrowthScenarioName)
                Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrFailedToAddScenario"), StringUtilities.GetStringResource("TRERetrRunGrowth"), runGrowthScenarioName), EnumModule.LogIcons.Icon_Error)
                Log.WriteLine(ex.ToString(), EnumModule.LogIcons.Icon_Error)
                MsgBox(String.Format(StringUtilities.GetStringResource("TRERetrFailedToAddScenario"), StringUtilities.GetStringResource("TRERetrRunGrowth"), runGrowthScenarioName))
                Exit Sub
            End Try

            ' Values follow the column order of tblRunGrowthScenario under Select *: ID as text,
            ' name, description, growth multiplier.
            newrowValues = {newID.ToString, runGrowthScenarioName, rgsDescription, growthMultiplier}
            ds.Tables("tblRunGrowthScenario").Rows.Add(newrowValues)

            commitTblRunGrowthScenario()

        Catch ex As Exception
            Trace.WriteLine("Error in the addNewRunSPUGrowthScenario Sub of the growth curve retirever! ")
            Throw ex
        End Try
    End Sub
    
    ''' <summary>
    ''' Attaches an SPU to a run growth scenario and saves all three scenario tables. It reuses the
    ''' first SPU growth scenario already stored for that SPU, or creates a base one. The run
    ''' scenario lookups and the scenario tables must be loaded first.
    ''' </summary>
    Public Sub addSPU(ByVal SPUID As Integer, ByVal RunGrowthScenarioName As String)
        Try

            Dim newSGSID As Integer
            Dim rgsid As Integer
            Dim newrowValues() As Object
            Dim SQL As String
            SQL = "SELECT * FROM(tblSPUGrowthScenario) WHERE(((tblSPUGrowthScenario.SPUID) = " & SPUID.ToString & "))"
            Dim dt As DataTable = New DataTable("dt")
            getTable("dt", SQL, -999)
            ' Only the first row's column 0 is taken. If no row is found, newSGSID keeps its
            ' default of 0.
            For Each row In ds.Tables("dt").Rows
                newSGSID = CInt(row(0))
                Exit For
            Next
            ' 0 means no scenario was found, so a new one is made; SPU 12 with a database maximum
            ' of 40 gets ID 41, named 12-Base Growth Scenario. The differently cased table name
            ' still resolves to tblSPUGrowthScenario through the DataSet's case-insensitive
            ' lookup.
            If newSGSID = 0 Then
                newSGSID = getMaxGrowthScenarioID() + 1
                ds.Tables("tblSPUGrowthSCenario").Rows.Add(newSGSID, SPUID, SPUID.ToString & "-Base Growth Scenario", Nothing)
            End If

            ' An unknown run scenario name gives 0, and the lookup row is then added with 0.
            rgsid = _htRunGrowthScenarioIDs.Item(RunGrowthScenarioName)

            ' Column order is RunGrowthScenarioID, SPUGrowthScenarioID, SPUID, as in the lookup
            ' query.
            newrowValues = {rgsid, newSGSID, SPUID}

            ds.Tables("tblRunSPUGrowthScenarioLookUp").Rows.Add(newrowValues)
            ' Commits all three tables, so a scenario row created above is saved together with the
            ' lookup row.
            commitScenarioTables()
        Catch ex As Exception
            Trace.WriteLine("Error in the addSPU Sub of the growth curve retirever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Removes the first lookup row linking the run scenario to the SPU, whatever its SPU growth
    ''' scenario, and saves. tblRunSPUGrowthScenarioLookUp must be loaded first.
    ''' </summary>
    Public Sub deleteSPU(ByVal SPUID As Integer, ByVal RunGrowthScenarioName As String)
        Try
            Dim rgsid As Integer
            rgsid = _htRunGrowthScenarioIDs.Item(RunGrowthScenarioName)

            For Each row In ds.Tables("tblRunSPUGrowthScenarioLookUp").Rows
                If CInt(row(0)) = rgsid AndAlso CInt(row(2)) = SPUID Then
                    row.Delete()
                    Exit For
                End If
            Next

            commitTblRunSPUGrowthScenarioLookUp()
        Catch ex As Exception
            Trace.WriteLine("Error in the deleteSPU Sub of the growth curve retirever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Creates an SPU growth scenario named SPUID-name, with ID one above the database maximum; SPU
    ''' 12 and Wet give 12-Wet. The table is reloaded before the add so the new row joins current
    ''' data, and again after the commit so the lookups include it.
    ''' </summary>
    Public Sub addSPUGrowthScenario(ByVal SPUID As Integer, ByVal newGrowthScenarioName As String)
        Try
            Dim newSGSID As Integer
            Dim newSGSName As String
            Dim newrowValues() As Object

            newSGSID = getMaxGrowthScenarioID() + 1
            newSGSName = SPUID.ToString & "-" & newGrowthScenarioName
            newrowValues = {newSGSID, SPUID, newSGSName, Nothing}
            getTblSPUGrowthScenario()
            ds.Tables("tblSPUGrowthScenario").Rows.Add(newrowValues)
            commitTblSPUGrowthScenario()
            getTblSPUGrowthScenario()
        Catch ex As Exception
            Trace.WriteLine("Error in the addSPUGrowthScenario Sub of the growth curve retirever! ")
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Returns the largest SPUGrowthScenarioID in tblSPUGrowthScenario, or 0 when the query yields
    ''' Nothing or DBNull, as for an empty table. Callers add 1 to get a new ID.
    ''' </summary>
    Public Function getMaxGrowthScenarioID() As Integer
        Dim maxGrowthScenarioID As Integer
        Try
            Dim MaxID As Integer = 0
            Dim Query As String = "SELECT Max(tblSPUGrowthScenario.SPUGrowthScenarioID) AS Expr1 FROM tblSPUGrowthScenario"
            Dim result As Object = getSingleValue(Query)
            ' The result is converted only when it is a real value; Nothing or DBNull leaves MaxID
            ' at 0.
            If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                MaxID = CInt(result)
            End If
            If MaxID = Nothing Then
                MaxID = 0
            End If
            maxGrowthScenarioID = MaxID

        Catch ex As Exception
            Trace.WriteLine("Error in the getMaxGrowthScenarioID Function of the growth curve retirever! ")
            Throw ex
        End Try

        Return maxGrowthScenarioID

    End Function

    ''' <summary>
    ''' Works like getMaxGrowthScenarioID, for tblRunGrowthScenario. MaxID starts at the Integer
    ''' default of 0, so an empty table gives 0.
    ''' </summary>
    Public Function getMaxRunGrowthScenarioID() As Integer
        Dim maxRunGrowthScenarioID As Integer
        Try
            Dim MaxID As Integer
            Dim Query As String = "SELECT Max(tblRunGrowthScenario.RunGrowthScenarioID) AS Expr1 FROM tblRunGrowthScenario"
            Dim result As Object = getSingleValue(Query)
            If result IsNot Nothing AndAlso Not IsDBNull(result) Then
                MaxID = CInt(result)
            End If
            If MaxID = Nothing Then
                MaxID = 0
            End If

            maxRunGrowthScenarioID = MaxID
        Catch ex As Exception
            Trace.WriteLine("Error in the getMaxRunGrowthScenarioID Function of the growth curve retirever! ")
            Throw ex
        End Try

        Return maxRunGrowthScenarioID
    End Function

    ''' <summary>
    ''' Returns the zero-based position of the first row in the named dataset table whose column 0
    ''' equals keyId. With no match the count runs past every row, so the result equals the row
    ''' count: a 5-row table without the key returns 5, one past the last valid index.
    ''' </summary>
    Public Function getRecordIndex(ByVal keyId As Integer, ByVal tblName As String) As Integer
        Dim recordIndex As Integer
        Try
            Dim RowIndex As Integer = 0
            Dim RowEnum As IEnumerator
            Dim Rows As DataRowCollection = ds.Tables(tblName).Rows
            RowEnum = Rows.GetEnumerator
            Dim row As DataRow = Nothing
            While RowEnum.MoveNext()
                row = CType(RowEnum.Current, DataRow)
                ' Exits before incrementing, so a match in the first row returns 0.
                If CInt(row(0)) = keyId Then
                    Exit While
                End If
                RowIndex += 1
            End While

            recordIndex = RowIndex

        Catch ex As Exception
            Trace.WriteLine("Error in the getRecordIndex Function of the growth curve retirever! ")
            Throw ex
        End Try

        Return recordIndex
    End Function

End Class
