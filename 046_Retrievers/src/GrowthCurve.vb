Imports System
Imports System.Text
Imports System.Data

''' <summary>
''' The GrowthCurve object is responsible for holding the various growth curve components
''' </summary>
Public Class GrowthCurve
    Private _gcid As Integer 'The Growth Curve ID
    Private _gcName As String 'Growth Curve Name
    Private _defaultSPUGroup As Integer 'Default SPU Group Id
    Private _managed As Boolean
    Private _maxAge As Integer
    Private _classifierSetID As Integer
    Private _classifierSetName As String
    Private _gcSpecies() As GrowthCurveSpecies
    Friend _GCR As GrowthCurveRetriever
    Private row As DataRow
    Private _htGCTRbyDT As New Hashtable

    Private _cnt_gcSp As Integer = 0
    ''' <summary>
    ''' Creates a growth curve object.
    ''' </summary>
    Public Sub New(Optional ByVal gcID As Integer = 0)
        Try
            Dim cnt As Integer = 0
            If gcID <> 0 Then
                Me._gcid = gcID
                ' The retriever is only created for a nonzero id. With the default 0 every
                ' field keeps its default and _GCR stays Nothing, so SpeciesName, VolAgeData
                ' and the other retriever-backed properties cannot be used.
                Me._GCR = New GrowthCurveRetriever("")
                ' The tables are loaded before any attribute, classifier-set or species lookup
                ' below runs.
                Me.InitializeGCTables()
                Me.row = Me._GCR.GCAttributes(Me._gcid)
                ' Attribute columns are read by position: 1 name, 2 max age, 3 managed flag, 4
                ' classifier set id, 5 default SPU group. Reordering the query's columns would
                ' remap these fields without an error.
                Me._gcName = CStr(row.Item(1))
                Me._defaultSPUGroup = CInt(row.Item(5))
                Me._managed = CBool(row.Item(3))
                Me._maxAge = CInt(row.Item(2))
                Me._classifierSetID = CInt(row.Item(4))
                ' The classifier set name is fetched by curve id rather than read from the
                ' attribute row.
                Me._classifierSetName = Me._GCR.GCClassifierSetNames(Me._gcid)
                Me.AddGCSpecies()
                Me.AddGCStaticTRs()
            End If
        Catch ex As Exception
            ' Failures are written to the user log as well as the trace and then rethrown, so
            ' a partly built object never reaches the caller.
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TRERetrErrorCreatingGrowthCurveObject"), Logger.EnumModule.LogIcons.Error_Red)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_Red)
            Trace.WriteLine("Error creating growth curve object!")
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Initializes some tables in the retriever object.
    ''' </summary>
    Private Sub InitializeGCTables()
        Try
            Me._GCR.getTblGC()
            Me._GCR.getTblGCSpecies(Me._gcid)
            Me._GCR.getTblSpeciesType()
            Me._GCR.getGCClassifierSetInfo()
            Me._GCR.getTblMerchantability()

        Catch ex As Exception
            Trace.WriteLine("Error initializing growth curve tables!")
            ' This is only called from the constructor, whose handler logs the rethrown error
            ' before aborting the build.
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Adds the various species objects that belong to a growth curve.
    ''' </summary>
    Private Sub AddGCSpecies()
        Try
            Dim cnt As Integer = 0
            Dim spid
            For Each spid In Me._GCR.GCSpeciesIDLookup
                ' The array grows by one slot per species id. With no ids it stays Nothing,
                ' MyGCSpecies returns Nothing and cntSp stays 0.
                ReDim Preserve Me._gcSpecies(cnt)
                ' Array position follows the enumeration order of GCSpeciesIDLookup, and that
                ' position is the index GCSpecies(i) expects.
                Me._gcSpecies(cnt) = New GrowthCurveSpecies(Me._GCR.GCSpeciesAttributes(CInt(spid)))
                cnt = cnt + 1
            Next
            If cnt > 0 Then
                Me._cnt_gcSp = cnt
            End If
        Catch ex As Exception
            Trace.WriteLine("Error in AddGCSpecies Sub of the Growth Curve object! ")
            Throw ex
        End Try
    End Sub
    Private Sub AddGCStaticTRs()
    End Sub
    'PROPERTIES ########################################
    'Name
    ''' <summary>
    ''' The name of the Growth curve
    ''' </summary>
    Public ReadOnly Property GCName() As String
        Get
            Try
                Return Me._gcName
            Catch ex As Exception
                Trace.WriteLine("Error in Property GCName of the growth curve object! ")
                Throw ex
            End Try
        End Get

    End Property
    'id
    ''' <summary>
    ''' The Growth Curve GCID
    ''' </summary>
    Public ReadOnly Property GCID() As Integer
        Get
            Try
                Return Me._gcid
            Catch ex As Exception
                Trace.WriteLine("Error in the Property GCID of teh growth curve object! ")
                Throw ex
            End Try
        End Get

    End Property
    'CSID
    ''' <summary>
    ''' The classifier set id
    ''' </summary>
    Public ReadOnly Property ClassifierSetID() As Integer
        Get
            Try
                Return Me._classifierSetID
            Catch ex As Exception
                Trace.WriteLine("Error in the Property ClassifierSetID of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property
    'CSName
    ''' <summary>
    ''' The name of the Classifier set
    ''' </summary>
    Public ReadOnly Property ClassifierSetName() As String
        Get
            Try
                Return Me._classifierSetName
            Catch ex As Exception
                Trace.WriteLine("Error in the Property ClassifierSetName of the growth curve object! ")
                Throw ex
            End Try

        End Get
    End Property
    'default SPU Group ID 
    ''' <summary>
    ''' The Default SPU Grouping ID
    ''' </summary>
    Public ReadOnly Property DefaultSPUGroup() As Integer
        Get
            Try
                Return Me._defaultSPUGroup
            Catch ex As Exception
                Trace.WriteLine("Error in the Property DefaultSPUGroup of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property
    'managed or natural
    ''' <summary>
    ''' The management type of the growth curve.
    ''' </summary>
    Public ReadOnly Property ManagementType() As Boolean

        Get
            Try
                Return Me._managed
            Catch ex As Exception
                Trace.WriteLine("Error in the Property ManagementType of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property
    'max age
    ''' <summary>
    ''' The maximum age of the growth curve
    ''' </summary>
    Public ReadOnly Property MaxAge() As Integer
        Get
            Try
                Return Me._maxAge
            Catch ex As Exception
                Trace.WriteLine("Error in the Property MaxAge of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property
    'return the gcSpecies array
    ''' <summary>
    ''' Returns a collection of Growth Curve Species objects
    ''' </summary>
    Public ReadOnly Property MyGCSpecies() As GrowthCurveSpecies()
        Get
            Try
                Return Me._gcSpecies
            Catch ex As Exception
                Trace.WriteLine("Error in the Property MyGCSpecies of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property
    ''' <summary>
    ''' Returns a defined growth curve species
    ''' </summary>
    Default Public ReadOnly Property GCSpecies(ByVal i As Integer) As GrowthCurveSpecies
        Get
            Try
                ' This is a zero-based position into the species array, not a species id. An
                ' index at or past cntSp throws.
                Return Me._gcSpecies(i)
            Catch ex As Exception
                Trace.WriteLine("Error in the Property GCSpecies of the Growth curve object!")
                Throw ex
            End Try
        End Get

    End Property
    'return species name
    ''' <summary>
    ''' Returns the name of a given species based on a species type id.
    ''' </summary>
    Public ReadOnly Property SpeciesName(ByVal SpeciesTypeID As Integer) As String
        Get
            Try
                Return Me._GCR.SpeciesTypeNames(SpeciesTypeID)

            Catch ex As Exception
                Trace.WriteLine("Error in the Property SpeciesName of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property
    'return merc name
    ''' <summary>
    ''' Returns the merchantability name based of a given merchantability id.
    ''' </summary>
    Public ReadOnly Property MerchantabilityName(ByVal MerchantabilityID As Integer) As String
        Get
            Try
                Return Me._GCR.MerchNames(MerchantabilityID)
            Catch ex As Exception
                Trace.WriteLine("Error in the Property MerchantabilityName of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property
    'return species/merc/lq vol age data
    ''' <summary>
    ''' Returns the volume age data for a given gc species.
    ''' </summary>
    Public ReadOnly Property VolAgeData(ByVal GCSpeciesID As Integer) As DataTable
        Get
            Try
                ' The fill must run before the table is fetched by name from the retriever's
                ' dataset.
                Me._GCR.getTblYieldLookUp(GCSpeciesID)
                Return Me._GCR.ds.Tables("tblYieldLookup")
            Catch ex As Exception
                Trace.WriteLine("Error in the Property VolAgeData of the growth curve object! ")
                Throw ex
            End Try

        End Get
    End Property
    'return spu group data
    ''' <summary>
    ''' A table that contains the SPU group data for this growth curve.
    ''' </summary>
    Public ReadOnly Property AllSPUGroupData() As DataTable
        Get
            Try
                Me._GCR.getSPUGroups()
                Return Me._GCR.ds.Tables("tblSPUGroups")
            Catch ex As Exception
                Trace.WriteLine("Error in the Property AllSPUGroupData of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property
    'return csid name
    ''' <summary>
    ''' Returns a table from the retriever object that contains the names of the classifiers and classifier values for a given classifierset id.
    ''' </summary>
    Public ReadOnly Property ClassifierSetNamesData(ByVal ClassifierSetID As Integer) As DataTable
        Get
            Try
                Me._GCR.getClassifierSetNameData(ClassifierSetID)
                Return Me._GCR.ds.Tables("tblClassifierSetNameData")
            Catch ex As Exception
                Trace.WriteLine("Error in the Property ClassifierSetNamesData of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property
    'RUI for a given dist type and /or other attributes
    ''' <summary>
    ''' Returns Turnover Rates [and Planting/No planting] for a given disturbance type
    ''' </summary>
    Public ReadOnly Property TRBase(ByVal DistTypeID As Integer) As DataTable
        Get
            Try
                Dim sb As New StringBuilder

                ' Uses this curve's classifier set and default SPU group; only the disturbance
                ' type comes from the caller.
                Me._GCR.FillTRBase(Me.ClassifierSetID, Me.DefaultSPUGroup, DistTypeID)

                Dim vwRUI As New DataView(Me._GCR.ds.Tables("tblTRBase"))
                ' The view's Table property hands back the source table itself, with no filter
                ' or sort applied.
                Return vwRUI.Table

            Catch ex As Exception
                Trace.WriteLine("Error in the Property TRBase of teh growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property

    'RUI by Scenario
    ''' <summary>
    ''' Returns Turnover Rates [and Planting data] for a given SPUGroup/Scenario.
    ''' </summary>
    Public ReadOnly Property TRByScenario(ByVal SPUGroupScenarioID As Integer) As DataTable
        Get
            Try
                Dim sb As New StringBuilder

                ' The classifier set comes from this curve, and the scenario id takes the
                ' place of the default SPU group used by TRBase.
                Me._GCR.FillTRByScenario(SPUGroupScenarioID, ClassifierSetID)

                Dim vwRUI As New DataView(Me._GCR.ds.Tables("tblTRByScenario"))
                Return vwRUI.Table
            Catch ex As Exception
                Trace.WriteLine("Error in the Property TRByScenario of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property

    ''' <summary>
    ''' Get the number of Species in the GrowthCurve
    ''' </summary>
    Public ReadOnly Property cntSp() As Integer
        Get
            Try
                ' Set only when at least one species was loaded, so it stays 0 for an empty
                ' curve.
                Return Me._cnt_gcSp
            Catch ex As Exception
                Trace.WriteLine("Error in the Property cntSp of the growth curve object! ")
                Throw ex
            End Try
        End Get
    End Property


End Class
