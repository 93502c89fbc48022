' Writes a run's text input files into a working directory from tables in an input database:
' disturbance matrices, the suitcase list, transition rules, classifier sets and default
' transition rules. Each writer loads a named table into the inherited _dsTables through getTable,
' formats its rows into a StringBuilder and writes that buffer to a file it overwrites. Some
' writers then drop the table and force a garbage collection. Errors are logged and rethrown so
' they reach the caller. DefaultTRLoader does all its work in its constructor and reads the shared
' SPUs list by SPU id, so that list must be filled before createDefaultTransitionRules runs.
Imports System.Data.OleDb
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic

Imports ArchiveTables
Imports ArchiveTables.ArchiveTableAdapters
Imports Logger
Imports System.Windows.Forms

Imports Helper

Partial Public Class CommonInputFiles
    Inherits BaseRetriever

    Private _simMakelistAssumptionIDs As New ArrayList
    Private _simCBMAssumptionIDs As New ArrayList
    ''' <summary>
    ''' Every writer passes this to Path.Combine. While it is empty, Path.Combine returns the bare
    ''' file name, so files land in the process's current directory.
    ''' </summary>
    Private _workingDirectory As String = ""
    Private _numClassifiersStringBuilder As New StringBuilder
    ''' <summary>
    ''' Indexed by SPU id minus one in DefaultTRLoader, so position 0 must hold SPU 1, position 1
    ''' must hold SPU 2, and so on.
    ''' </summary>
    Private SPUs As New ArrayList
    Private maxDistGroupID As Integer = 1
    Private maxDistTypeID As Integer = 1
    Private DistGroupLookupByInputDBDGID As New Hashtable
    Public tblAgeClass As New DataTable
    Private strQuery As New StringBuilder
    Private _qrySimulations As String = "SELECT * FROM tblSimulation"
    Private _qryStandInitialization As String = "SELECT * FROM tblStandInitialization"
    Private _qryRunTable As String = "SELECT * FROM tblRunTable"
    Private _qryBioToC As String = "SELECT * FROM tblBiomassToCarbon"

    ''' <summary>
    ''' Writes disturbanceMatrices.txt. The first line holds the count of distinct matrix ids for
    ''' the scenario. Each matrix then follows as its id on one line and a full noOfRows by noOfCols
    ''' grid of values. Cells not listed for a matrix are written as 0.000.
    ''' </summary>
    Private Sub createDisturbanceMatrices(ByVal RunDMScenarioID As Integer)
        Try
            Using stream As New StreamWriter(Path.Combine(_workingDirectory, "disturbanceMatrices.txt"), False)
            Log.WriteLine("Creating disturbanceMatrices.txt ...", Logger.EnumModule.LogIcons.stepicon)

            'create array sized to number of rows and cols as defined by tblDMStructure widened by 1 for row/then col rowcounter to be same as the DMID
            'probably a nicer way to do this
            Dim stbStreamBuffer As New StringBuilder
            Dim strDMValues()() As String
            Dim noOfRows As Integer
            Dim noOfCols As Integer

            Dim i As Integer
            Dim j As Integer

            Dim query As String = String.Format("SELECT tblDMStructure.DMStructureID, tblDMStructure.NoOfRows, tblDMStructure.NoOfCols " + _
            "FROM (tblDMStructure) " + _
            "WHERE (((tblDMStructure.DMStructureID)={0:G}))", InputFileConstants.NEW_MATRIX_SIZE_ID)

            getTable("tblDMStruct", query, -999)

            ' Columns 1 and 2 of the structure row are NoOfRows and NoOfCols. Rows(0) throws if no
            ' structure row matches NEW_MATRIX_SIZE_ID, and the Catch below logs that exception.
            noOfRows = _dsTables.Tables("tblDMStruct").Rows(0).Item(1)
            noOfCols = _dsTables.Tables("tblDMStruct").Rows(0).Item(2)

            ' The outer array gets noOfRows+1 slots.
            ReDim strDMValues(noOfRows)

            For i = 0 To noOfRows - 1
                For j = 0 To noOfCols - 1
                    ' Each pass grows the inner array by one and keeps earlier cells. After the
                    ' loop every row has noOfCols+1 slots, and only the first noOfCols are
                    ' written.
                    ReDim Preserve strDMValues(i)(j + 1)
                    strDMValues(i)(j) = "0.000 "
                Next
            Next

            Dim drUniqueDMID As DataRow

            getTable("tblUniqueDMIDs", qryStrings.qryDSM.qryUniqueDMID1s & RunDMScenarioID & qryStrings.qryDSM.qryUniqueDMIDs2, -999)

            ' Uses the row count of the distinct-id query as the file's leading count line, so it
            ' always matches the number of matrix blocks that follow.
            stream.Write(_dsTables.Tables("tblUniqueDMIDs").Rows.Count.ToString & vbCrLf)

            'loop through each dmid
            For Each drUniqueDMID In _dsTables.Tables("tblUniqueDMIDs").Rows
                ' Loads the cells of one matrix by concatenating its id into the query. The table
                ' is reloaded under the same name for every id.
                getTable("tblDM", qryStrings.qryDSM.qryDM1 & CInt(drUniqueDMID(0)).ToString & qryStrings.qryDSM.qryDM2, -999)
                stream.Write(drUniqueDMID(0).ToString & vbCrLf)

                'set all values to zero
                For i = 0 To noOfRows - 1
                    For j = 0 To noOfCols - 1
                        strDMValues(i)(j) = "0.000 "
                    Next
                Next

                Dim drDMValue As DataRow

                'loop through each value in the tblDM and replace default value
                For Each drDMValue In _dsTables.Tables("tblDM").Rows
                    ' Columns 0 and 1 of each cell row are 1-based row and column numbers, and
                    ' column 2 is the value. For example, a row (3, 5, 0.25) sets
                    ' strDMValues(2)(4) to "0.25 ". A number beyond the grid raises an
                    ' IndexOutOfRangeException.
                    strDMValues(CInt(drDMValue(0)) - 1)(CInt(drDMValue(1)) - 1) = drDMValue(2).ToString & " "
                Next

                'add rows to buffer 
                For i = 0 To noOfRows - 1
                    For j = 0 To noOfCols - 1
                        ' Every value carries its own trailing space. A 2x3 matrix with one set
                        ' cell gives lines such as "0.000 0.25 0.000 ".
                        stbStreamBuffer.Append(strDMValues(i)(j))
                    Next
                    stbStreamBuffer.Append(vbCrLf)
                Next


                'when DM added write array to .txt
                stream.Write(stbStreamBuffer.ToString)
                stream.Flush()
                ' Clears the buffer so the next matrix's block does not repeat the ones already
                ' written.
                stbStreamBuffer.Length = 0

            Next
            End Using

        Catch ex As Exception
            ' Errors are logged and then passed on to the caller.
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.errormessageicon)
            ' Plain Throw keeps the original stack trace for the caller.
            Throw

        End Try

    End Sub

    ''' <summary>
    ''' gets all the tables required to check grpupinto the classiferSetID (RArea_Period) output
    ''' creates a suitcase.lst file
    ''' </summary>
    Private Sub createSuitcase(ByVal CBMRunID As Integer)
        ' SuitcaseBuilder produces the whole file content for the run. This method only writes it,
        ' replacing any existing suitcase.lst.
        Dim builder As New SuitcaseBuilder(CBMRunID)

        Dim suitcaseContent As String = builder.BuildSuitcaseFile()

        Dim s As New StreamWriter(Path.Combine(_workingDirectory, "suitcase.lst"), False)
        If Not s Is Nothing Then
            s.Write(suitcaseContent)
            s.Flush()
            s.Close()
        Else
            Throw (New IOException)
        End If
    End Sub

    Private Sub createSVLs(ByVal StandInitializationID As Integer)
        Dim dumper As New SVLDumper("svl", ".ini", StandInitializationID, _workingDirectory)
        dumper.Dump()
    End Sub

    ''' <summary>
    ''' All the work happens inside the DisturbListLoader constructor, which gets the shared SPUs
    ''' list, the scenario id, the database path and the working directory. The loader is disposed
    ''' in Finally whether or not it succeeded. If the constructor throws, the variable stays
    ''' Nothing and the Dispose call is skipped.
    ''' </summary>
    Private Overloads Sub CreateDisturbList(ByVal runDisturbanceScenarioID As Integer)
        Dim distListLoader As DisturbListLoader
        Try
            distListLoader = New DisturbListLoader(SPUs, runDisturbanceScenarioID, _db, _workingDirectory)
        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.errormessageicon)
            ' Like the file writers in this class, this failure is passed on to the caller.
            Throw (ex)
        Finally
            If distListLoader IsNot Nothing Then
                distListLoader.Dispose()
            End If
        End Try
        Exit Sub

    End Sub

    Private Sub createDisturbanceAggregate()

    End Sub

    ''' <summary>
    ''' Writes DefaultTransitionRules.txt through the DefaultTRLoader constructor, using the current
    ''' database path and the working directory as the output folder. The loader is disposed as soon
    ''' as it returns.
    ''' </summary>
    Private Sub createDefaultTransitionRules(ByVal runDisturbanceScenarioID As Integer)
        Dim loader As DefaultTRLoader
        Try
            loader = New DefaultTRLoader(SPUs, runDisturbanceScenarioID, _db, _workingDirectory)
        Catch ex As Exception
            ' Failures from loading the tables, from the path setup in the constructor or from
            ' writing the file reach this Catch. It is logged and then
            ' rethrown.
            Log.WriteLine([Global].StringUtilities.GetStringResource("TRERetrErrorPreparingDefTransRules"), Logger.EnumModule.LogIcons.errormessageicon)

            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.errormessageicon)
            Throw (ex)

        Finally
            If loader IsNot Nothing Then
                loader.Dispose()
            End If

        End Try
        Exit Sub
    End Sub

    ''' <summary>
    ''' Writes TransitionRules.txt with one line per rule row. Rows whose column 0 is -1 are
    ''' skipped.
    ''' </summary>
    Private Sub createTransitionRules()
        Try
            Dim streamBuffer As New StringBuilder
            Using s As New StreamWriter(Path.Combine(_workingDirectory, "TransitionRules.txt"), False)

            getTable("tblTransitionRules", qryStrings.qryDefaultTR.qryTRs, -999)
            For Each dtRow As DataRow In _dsTables.Tables("tblTransitionRules").Rows
                If CInt(dtRow.Item(0)) <> -1 Then

                    If CInt(dtRow.Item(4)) <> -1 Then
                        ' Column 3 is written twice, then two literal -1 fields, then column 6
                        ' twice, column 5 and finally column 4. For example, the values (10, 2, 4,
                        ' 60, 3, 0, 1) give "10 2 4 60 60 -1 -1 1 1 0 3".
                        streamBuffer.AppendFormat("{0} {1} {2} {3} {4} -1 -1 {5} {6} {7} {8}", _
                                    dtRow.Item(0), dtRow.Item(1), dtRow.Item(2), dtRow.Item(3), _
                                    dtRow.Item(3), dtRow.Item(6), dtRow.Item(6), dtRow.Item(5), _
                                    dtRow.Item(4))
                    Else
                        ' When column 4 is -1, the last field is written as 0 instead. The ninth
                        ' argument is not referenced by this format and is ignored.
                        streamBuffer.AppendFormat("{0} {1} {2} {3} {4} -1 -1 {5} {6} {7} 0", _
                                    dtRow.Item(0), dtRow.Item(1), dtRow.Item(2), dtRow.Item(3), _
                                    dtRow.Item(3), dtRow.Item(6), dtRow.Item(6), dtRow.Item(5), _
                                    dtRow.Item(4))
                    End If

                    streamBuffer.Append(vbCrLf)
                End If
            Next

            If Not s Is Nothing Then
                s.Write(streamBuffer.ToString)
                s.Flush()
                streamBuffer.Length = 0
                s.Close()
            Else
                Throw (New IOException)
            End If
            End Using

            ' Drops the table once the file is written, so its rows are not held in _dsTables for
            ' the rest of the run.
            _dsTables.Tables.Remove("tblTransitionRules")
            CollectGarbage()

        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.errormessageicon)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Writes ClassifierSet.txt with one line per classifier set: the set id followed by one value
    ''' per row of that set. Rows with id -1 are skipped.
    ''' </summary>
    Private Sub createClassifierSets()
        Try
            Dim streamBuffer As New StringBuilder
            Dim classifierSetID As Integer = 0
            Using s As New StreamWriter(Path.Combine(_workingDirectory, "ClassifierSet.txt"), False)

            getTable("tblClassifierSetValues", qryStrings.qryClassifierSets.qryClassifierSetValues, -999)
            For Each dtRow As DataRow In _dsTables.Tables("tblClassifierSetValues").Rows
                If CInt(dtRow.Item(0)) <> -1 Then
                    ' A new line starts whenever the id differs from the previous row. This relies
                    ' on the rows of each set arriving together, because a set id that reappears
                    ' later starts a second line. Since classifierSetID starts at 0, the file
                    ' opens with an empty line unless the first id is 0.
                    If CInt(dtRow.Item(0)) <> classifierSetID Then
                        streamBuffer.Append(vbCrLf)
                        streamBuffer.AppendFormat("{0} ", dtRow.Item(0))

                        classifierSetID = CInt(dtRow.Item(0))
                    End If
                    ' Values of 1 or less are written as -1. For example, the rows (5,_,3),
                    ' (5,_,1), (6,_,4) produce "5 3 -1 " and "6 4 ".
                    If CInt(dtRow.Item(2)) <= 1 Then
                        streamBuffer.Append("-1 ")
                    Else
                        streamBuffer.AppendFormat("{0} ", dtRow.Item(2))
                    End If
                End If
            Next

            If Not s Is Nothing Then
                s.Write(streamBuffer.ToString)
                s.Flush()
                streamBuffer.Length = 0
                s.Close()
            Else
                Throw (New IOException)
            End If
            End Using

            _dsTables.Tables.Remove("tblClassifierSetValues")
            CollectGarbage()
        Catch ex As Exception
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.errormessageicon)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' These shared properties return the folder and wildcard settings held by [Global].Options at
    ''' the moment they are read. Nothing is cached here.
    ''' </summary>
    Public Shared ReadOnly Property MakelistSubDirectory() As String
        Get
            Return [Global].Options.MakelistSubDirectory
        End Get
    End Property

    Public Shared ReadOnly Property CbmRunSubDirectory() As String
        Get
            Return [Global].Options.CbmRunSubDirectory
        End Get
    End Property

    Public Shared ReadOnly Property InputSubDirectory() As String
        Get
            Return [Global].Options.InputSubDirectory
        End Get
    End Property

    Public Shared ReadOnly Property OutputSubDirectory() As String
        Get
            Return [Global].Options.OutputSubDirectory
        End Get
    End Property

    Public Shared ReadOnly Property InputDbSubDirectory() As String
        Get
            Return [Global].Options.InputDbSubDirectory
        End Get
    End Property

    Public Shared ReadOnly Property OutputDbSubDirectory() As String
        Get
            Return [Global].Options.OutputDbSubDirectory
        End Get
    End Property

    Public Shared ReadOnly Property ProjectResultsDirectory() As String
        Get
            Return [Global].Options.ProjectResultsDirectory
        End Get
    End Property

    Public Shared ReadOnly Property SVLWildcardFileName() As String
        Get
            Return [Global].Options.SVLWildcardFileName
        End Get
    End Property

    Public Shared ReadOnly Property MonteCarloSummaryResultsWildcardFileName() As String
        Get
            Return [Global].Options.MonteCarloSummaryResultsWildcardFileName
        End Get
    End Property

    Public Shared ReadOnly Property TempSubDirectory() As String
        Get
            Return [Global].Options.TempSubDirectory
        End Get
    End Property

    Public Sub New()
        MyBase.New("")
    End Sub

    ''' <summary>
    ''' Forces a full collection and then blocks until pending finalizers have run. The writers call
    ''' it after dropping large tables.
    ''' </summary>
    Public Sub CollectGarbage()
        Dim message As String = [Global].StringUtilities.GetStringResource("TRERetrStartingGarbageCollection")
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
        message = [Global].StringUtilities.GetStringResource("TRERetrFinishedGarbageCollection")
    End Sub

    ''' <summary>
    ''' Opens the file at source_path through the Jet 4.0 OLE DB provider and fills a new table with
    ''' the statement's results. A failure in Open propagates to the caller. A failure in Fill shows
    ''' the exception and the statement in message boxes and returns the table with whatever rows
    ''' were filled, possibly none.
    ''' </summary>
    Public Function ReturnSQLDataTable(ByVal statement As String, ByVal source_path As String) As DataTable
        Dim adapter As OleDbDataAdapter
        Dim connection As OleDbConnection
        Dim connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
        connectionString = connectionString & source_path & ";Persist Security Info=False;"
        connection = New OleDbConnection(connectionString)
        adapter = New OleDbDataAdapter(statement, connection)
        Dim table As New DataTable
        connection.Open()
        Try
            adapter.Fill(table)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
            MessageBox.Show(statement)
        End Try
        connection.Close()
        Return table
    End Function

    Public Class InputFileConstants
        ''' <summary>
        ''' Used as the DMStructureID whose NoOfRows and NoOfCols size the grid in
        ''' createDisturbanceMatrices.
        ''' </summary>
        Public Const NEW_MATRIX_SIZE_ID As Integer = 2
        Public Const MAX_GROWTH_MULTIPLIERS As Integer = 30
        Public Const DEFAULT_GROWTH_MULTPLIER As Integer = 1
        Public Const DEFAULT_DISTURBANCE_MATRIX_END_MARKER As Integer = -1
        Public Const DEFAULT_DISTURBANCE_SENSITIVITY_MULTIPLIER As Integer = 1
        Public Const FILENAME_DROUGHT_IMPACTS As String = "DroughtImpacts.txt"
        Public Const FILENAME_KF6_ACCRULES As String = "ACCRULES.TXT"
        Public Const FILENAME_WATERSTRESS As String = "WaterStress.txt"
        Public Const FILENAME_SPECIES_LOOKUP As String = "speciesLookup.txt"
        Public Const FILENAME_BIOMASS_TO_HEIGHT_PARAMETERS As String = "height_parameters.txt"
        Public Const FILENAME_FWI_PARAMETERS As String = "fireweather.txt"
        Public Const FILENAME_CLASSIFIER_VALUE_LOOKUP As String = "classifierLookup.txt"
        Public Const FILENAME_CLASSIFIER_REPORT_ORDER As String = "repdOrder.txt"
        Public Const FILENAME_GCID_BY_CSET_LOOKUP As String = "gcID_CSet_Lookup.txt"
        Public Const FILENAME_GROWTH_MULTIPLIERS As String = "growthReductionMultipliers.txt"
        Public Const FILENAME_DISTURBANCE_MATRIX_LOOKUP As String = "disturbanceMatrixOrder.txt"
        Public Const FILENAME_DISTURBANCE_MATRICES As String = "disturbanceMatrices.txt"
        Public Const FILENAME_CLASSIFIER_AGGREGATE As String = "classifierAggregate.txt"
        Public Const FILENAME_PROV_MAKELIST_INVENTORY As String = "prov.txt"
        Public Const FILENAME_INIT_TSA As String = "initTSA001.txt"
        Public Const FILENAME_KF_INF As String = "kf.inf"
        Public Const FILENAME_BIO_TO_CARBON As String = "bioToC.dat"
        Public Const FILENAME_BIORATIO As String = "bioratio.dat"
        Public Const FILENAME_CCDIST As String = "ccdist.inf"
        Public Const FILENAME_CLIMATE As String = "climate.inf"
        Public Const FILENAME_DISTURBANCE_SENSITIVITY As String = "distsens.fil"
        Public Const FILENAME_GC_SENSITIVITY_MULTIPLIER As String = "gcsens.inf"
        Public Const FILENAME_INDICATE_REPORT_MODE As String = "indicate.inf"
        Public Const FILENAME_MODEL_SETTINGS As String = "model.inf"
        Public Const FILENAME_MAKELIST_SETTINGS As String = "makelist.ini"
        Public Const FILENAME_RANDOM_SEED As String = "seed.txt"
        Public Const FILENAME_PATHS As String = "paths.inf"
        Public Const FILENAME_RECLASS As String = "reclass.lst"
        Public Const FILENAME_SOIL_PARAMETERS As String = "soildef2.inf"
        ''' <summary>
        ''' The suitcase, classifier set, transition rule and disturbance matrix names here equal
        ''' the literal file names used by the writers above.
        ''' </summary>
        Public Const FILENAME_SUITCASE As String = "suitcase.lst"
        Public Const FILENAME_CLASSIFIERSETS As String = "ClassifierSet.txt"
        Public Const FILENAME_TRANSITIONRULES As String = "TransitionRules.txt"
    End Class

End Class


''' <summary>
''' Builds DefaultTransitionRules.txt entirely from its constructor. It loads the scenario's rule
''' rows and writes one line per row into the output folder. Callers dispose it afterwards.
''' </summary>
Public Class DefaultTRLoader
    Inherits BaseRetriever


    Private valueList As ArrayList
    Private row As DataRow
    Private _eligibilityView As New DataView
    Private _optionsView As New DataView
    Private _validOptionIDView As New DataView
    Private strCurrentOptionID As String
    ''' <summary>
    ''' Accumulates every formatted line, and the whole file is written from it in a single call.
    ''' </summary>
    Private defaultTRFileBuffer As New StringBuilder

    Private _TRoptionRowID As Integer
    Private _TREligibilityRowID As Integer
    Private firstRowIdOfCurrentOption As String

    ''' <summary>
    ''' Several members share the same numeric value, such as the 0 of the first eligibility index,
    ''' the default proportion and the first option index. Converting a number back to a member name
    ''' therefore cannot tell them apart.
    ''' </summary>
    Public Enum Constants

        DEFAULT_TR_COLUMNS = 99
        OPTION_FIELDS = 17                ' # of FIELDS associated with a given option
        OPTION_CLASSIFIERS = 10       ' # of CLASSIFIER_ID, CLASSIFIER_VALUE pairs associated with a given option
        MAX_OPTIONS = 5               ' this is the max # of options defined for a tr within the INPUT db
        COLUMN_PADDING = -2          ' this is used when actually determining how many ADDITIONAL fields we're writing to the defaultTRs.txt file
        ' CBMs code treats '-1' as a 'wildcard' for ALL possible values

        ' the following indicate the column index that holds information on the TR eligibility and option number
        DUMMY_VALUE = -1
        TR_ELIGIBILITY_DISTURBANCE_TYPE_ID_FIELD_INDEX = 0
        TR_ELIGIBILITY_DISTURBANCE_GROUP_ID_FIELD_INDEX = 1
        TR_ELIGIBILITY_CLASSIFIER_SET_ID_FIELD_INDEX = 2
        TR_ELIGIBILITY_CLASSIFIER_ID_FIELD_INDEX = 3
        TR_ELIGIBILITY_CLASSIFIER_VALUE_ID_FIELD_INDEX = 4
        TR_ELIGIBILITY_START_SW_AGE_FIELD_INDEX = 6
        TR_ELIGIBILITY_END_SW_AGE_FIELD_INDEX = 7
        TR_ELIGIBILITY_START_HW_AGE_FIELD_INDEX = 8
        TR_ELIGIBILITY_END_HW_AGE_FIELD_INDEX = 9
        TR_ELIGIBILITY_OPTION_ID_FIELD_INDEX = 10
        TR_ELIGIBILITY_SPU_ID_FIELD_INDEX = 11

        ' the following indicate the default 'proportion' value to be written to the defaultTRS.TXT output file
        DEFAULT_OPTION_PROPORTION_VALUE = 0

        ' the following array ALWAYS starts at 0, then makes OPTION_FIELDS number of fields in array
        ' each set of OPTION_FIELDS defies the content of the OPTIONS set associated with current OptionID
        TR_OPTION_ID_FIELD_INDEX = 0
        TR_OPTION_NUMBER_FIELD_INDEX = 1
        TR_OPTION_PROPORTION_FIELD_INDEX = 2
        TR_OPTION_MANAGEMENT_TYPE_ID_FIELD_INDEX = 3
        TR_OPTION_CLASSIFIER_ID_FIELD_INDEX = 4
        TR_OPTION_CLASSIFIER_VALUE_ID_FIELD_INDEX = 5
        TR_OPTION_RESET_AGE_VALUE_FIELD_INDEX = 6
    End Enum

    ''' <summary>
    ''' An empty outputPath falls back to InputDbPath from the global options. _db is set from
    ''' inputDBPath when that file exists, and again whenever the path is non-empty. An empty path
    ''' leaves _db as the base constructor set it. The table must be loaded before the file is
    ''' written.
    ''' </summary>
    Public Sub New(ByRef SPUs As ArrayList, Optional ByVal runDisturbanceScenarioID As Integer = 1, Optional ByVal inputDBPath As String = "", Optional ByVal outputPath As String = "")
        MyBase.New(inputDBPath)

        ' ensure we have access to (perform all error checking on) the input database
        If outputPath = "" Then
            outputPath = [Global].Options.getInstance("", True).InputDbPath
        End If

        Try
            ' make sure somewhere in the object chain we've filled the _db variable
            If System.IO.File.Exists(inputDBPath) Then
                _db = inputDBPath
            End If
        Catch ex As Exception
            Log.WriteLine("Error ", Logger.EnumModule.LogIcons.errormessageicon)
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.errormessageicon)
            Throw (ex)
        End Try

        If inputDBPath <> "" Then
            _db = inputDBPath
        End If

        getDataTables(runDisturbanceScenarioID)
        createDefaultTRFile(outputPath, runDisturbanceScenarioID, SPUs)

    End Sub

    ''' <summary>
    ''' Returns DistTypeID, SPUID, ClassifierSetID, BeginSWAge, EndSWAge, BeginHWAge, EndHWAge and
    ''' OptionID as columns 0 to 7. Grouping on every column drops duplicate rows, and the result is
    ''' ordered by disturbance type and then SPU.
    ''' </summary>
    Private Sub getDataTables(ByVal intRunDistSecnarioID As Integer)
        getTable("tblNewDefaultTRs", "SELECT tblSPUGroupTRScenario.DistTypeID, tblRunDisturbanceScenarioLookup.SPUID, " + _
        "tblSPUGroupTRScenarioLookup.ClassifierSetID, tblSPUGroupTRScenarioLookup.BeginSWAge, tblSPUGroupTRScenarioLookup.EndSWAge, tblSPUGroupTRScenarioLookup.BeginHWAge, tblSPUGroupTRScenarioLookup.EndHWAge, tblSPUGroupTRScenarioLookup.OptionID " + _
        "FROM ((tblDisturbanceGroupScenario INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) " + _
        "INNER JOIN tblSPUGroupTRScenario ON tblDisturbanceGroupScenario.SPUGroupTRScenarioID = tblSPUGroupTRScenario.SPUGroupTRScenarioID) " + _
        "INNER JOIN tblSPUGroupTRScenarioLookup ON tblSPUGroupTRScenario.SPUGroupTRScenarioID = tblSPUGroupTRScenarioLookup.SPUGroupTRScenarioID " + _
        "WHERE(((tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID) = " & intRunDistSecnarioID & _
        ")) GROUP BY tblSPUGroupTRScenario.DistTypeID, tblRunDisturbanceScenarioLookup.SPUID, tblSPUGroupTRScenarioLookup.ClassifierSetID, " & _
        "tblSPUGroupTRScenarioLookup.BeginSWAge, tblSPUGroupTRScenarioLookup.EndSWAge, tblSPUGroupTRScenarioLookup.BeginHWAge, tblSPUGroupTRScenarioLookup.EndHWAge, " & _
        "tblSPUGroupTRScenarioLookup.OptionID " + _
        "ORDER BY tblSPUGroupTRScenario.DistTypeID, tblRunDisturbanceScenarioLookup.SPUID", -999)
    End Sub

    ''' <summary>
    ''' Writes one line per rule row with a disturbance type other than -1. Each line holds the
    ''' type, its group within the row's SPU, the classifier set, the two SW age bounds and the
    ''' option id. The HW age columns are read but not written.
    ''' </summary>
    Private Sub createDefaultTRFile(ByVal outputPath As String, ByVal runDisturbanceScenarioID As Integer, ByRef SPUs As ArrayList)

        Dim intDistType As Integer
        Dim strDefaultTRFileName As String

        Dim intDistGroupID As Integer
        Dim tblSPUGroupTRScenarioLookupRow As DataRow

        Dim intLine As Integer
        Dim defaultTR As New StringBuilder

        Try

            intLine = 0
            ' now start writing the defaultTRs.txt file 

            strDefaultTRFileName = Path.Combine(outputPath, "DefaultTransitionRules.txt")
            Using streamWriter As New System.IO.StreamWriter(strDefaultTRFileName, False)

            For Each tblSPUGroupTRScenarioLookupRow In _dsTables.Tables("tblNewDefaultTRs").Rows()

                If CInt(tblSPUGroupTRScenarioLookupRow(0)) <> -1 Then
                    intDistType = CInt(tblSPUGroupTRScenarioLookupRow(0))

                    ' look up the disturbance group of this disturbance type within the row's SPU
                    intDistGroupID = CType(SPUs(CInt(tblSPUGroupTRScenarioLookupRow(1) - 1)), SPU)(intDistType)

                    defaultTR.Length = 0
                    ' A classifier set of -1 is written as 0. For example, the row (7, 3, -1, 0,
                    ' 999, 0, 999, 2), with group g for type 7 in SPU 3, gives "7 g 0 0 999 2".
                    If CInt(tblSPUGroupTRScenarioLookupRow(2)) = -1 Then
                        defaultTR.AppendFormat("{0} {1} {2} {3} {4} {5}", intDistType, intDistGroupID, 0, tblSPUGroupTRScenarioLookupRow(3), tblSPUGroupTRScenarioLookupRow(4), tblSPUGroupTRScenarioLookupRow(7))
                    Else
                        defaultTR.AppendFormat("{0} {1} {2} {3} {4} {5}", intDistType, intDistGroupID, tblSPUGroupTRScenarioLookupRow(2), tblSPUGroupTRScenarioLookupRow(3), tblSPUGroupTRScenarioLookupRow(4), tblSPUGroupTRScenarioLookupRow(7))
                    End If

                    defaultTR.Append(vbCrLf)

                    defaultTRFileBuffer.Append(defaultTR.ToString)
                End If

            Next
            streamWriter.Write(defaultTRFileBuffer.ToString)
            streamWriter.Flush()
            streamWriter.Close()
            End Using

            ' Drops the rule table once the file is written.
            _dsTables.Tables.Remove("tblNewDefaultTRs")

        Catch ex As Exception
            ' Errors are logged and passed on, so the constructor throws and the
            ' caller's Catch sees write failures.
            Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.errormessageicon)
            Throw
        End Try
    End Sub
End Class
