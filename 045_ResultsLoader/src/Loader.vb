Option Strict Off
Option Explicit On

Imports System
Imports System.Collections
Imports System.Data.Odbc
Imports System.Data
Imports System.IO
Imports ResultsLoader.Options

''' <summary>
''' Loader keeps its settings in the shared Options instance. It checks that the model output
''' files for the run exist and carry the right run number, and it fills tblDisturbanceGroup in
''' the destination database.
''' </summary>
Public Class Loader

    Private _poDB As DestDB

    'ArchiveIndexDatabase
    Private _archInd As ArchiveIndexDB

    'Preprocessor database
    Private _inpDB As PreProcessorDB
    Private _spusProcessedThisTime As ArrayList


    Private _transMan As TranslatorManager
    Private _fileNamesFilePatterns As Hashtable
    Private _delTrans As TranslationDelegate
    Private _ar As IAsyncResult


    Public Sub New()
        MyBase.New()
    End Sub


    ''' <summary>
    ''' Every value goes into the single Options instance, so all later readers see them.
    ''' Calling this again overwrites the earlier run's paths and ID.
    ''' </summary>
    Public Sub Initialize(ByVal resultsNameAndPath As String, ByVal rrDBTemplateNameAndPath As String, ByVal inputDBNameAndPath As String, ByVal archiveIndexNameAndPath As String, ByVal conversionRulesDBNameAndPath As String, ByVal outputFilesPath As String, ByVal simulationID As Integer)
        Options.getInstance.inputDBNameAndPath = inputDBNameAndPath
        Options.getInstance.templateDBNameAndPath = rrDBTemplateNameAndPath
        Options.getInstance.resultsDBNameAndPath = resultsNameAndPath
        Options.getInstance.aIDBNameAndPath = archiveIndexNameAndPath
        Options.getInstance.conversionRulesDBNameAndPath = conversionRulesDBNameAndPath
        Options.getInstance.outputFilesPath = outputFilesPath
        Options.getInstance.simID = simulationID
    End Sub


    ''' <summary>
    ''' Builds _fileNamesFilePatterns, which maps each real output file name to its name in the
    ''' rule table. A missing file or a wrong run number is only written to the console. A file
    ''' whose first record is Nothing throws and stops the whole scan.
    ''' </summary>
    Private Sub LoadFilePatterns()
        Dim filePattern As String
        Dim rr As RecordReader = New RecordReader
        Dim patterns As Hashtable = RulesProvider.GetFileNamePatternTable()

        Dim inputSimID As Integer
        Dim currFileName As Object
        Dim currPattern As Object
        Dim rec As Object()

        _fileNamesFilePatterns = New Hashtable
        ' The comparison is trimmed and case-insensitive, and any name containing SVL in any
        ' case is skipped as well.
        For Each currFileName In patterns.Keys
            'the fullyqualifiedname column in the rule table for some reason has kf.out,  if you are not mapping spu data this shows up as fully qualified name in the rule table so skip this one
            If Not (currFileName.ToString.ToUpper.Trim = "kf.out".ToUpper) AndAlso currFileName.ToString.ToUpper.Trim.IndexOf("SVL") < 0 Then
                ' A rule with no pattern value names one fixed file. A rule with a pattern
                ' value is expanded once for each SPU in _spusProcessedThisTime.
                If patterns.Item(currFileName) Is Nothing Then
                    'This is for the first one, which will be in the ruleBase 
                    'these filenames though are Fully qualified in the ruleBase
                    'Again, we need to parse off everything before (and including) the last backslash
                    '***trying exception hack for NIROutput.txt
                    '***check if actual output files (from model) HAS NIROutput.txt in the CBM output folder. if not then we can safely ignore this file and load only when it has units in it

                    If currFileName.ToString = "NIROutput.txt" And Not File.Exists(Options.getInstance.outputFilesPath & "\" & CStr(currFileName)) Then
                        ' A missing NIROutput.txt is not added to the map, so nothing is
                        ' loaded from it.
                        Console.WriteLine("File NIROutput.txt not found in CBM output directory. The current project is assumed to not have any land use change disturbance types.")
                    Else
                        ' Path.Combine returns the second argument unchanged when it is
                        ' already rooted, so fully qualified rule names still resolve.
                        rr.TextFileName = Path.Combine(Options.getInstance.outputFilesPath, currFileName)
                        If Not File.Exists(rr.TextFileName) Then
                            Console.WriteLine(String.Format("File '{0}' does not exist. It should be part of this model run, {1}. Is this run corrupt or incomplete?" & vbCrLf & vbCrLf & "Please choose another CBM output directory.", rr.TextFileName, _
                             Options.getInstance.simID))
                        End If
                        rr.SetRecordAttributes(1, 0)
                        rec = rr.ReadRecord(0)

                        If rec Is Nothing OrElse rec.Length = 0 Then
                            Throw New Exception(currFileName.ToString & " contains no data. Please verify this!" & Chr(13) & Chr(10))
                        End If

                        '*** check if the SimulationID in the output files agrees with the InputSimulationID in tlbSimulation from the ArchiveIndex (CBM project file)
                        inputSimID = _archInd("InputSimulationID")
                        'the > 0 check is because for now both the NIROutput.txt file and the actual outputDBNameandPath can have a run value of 0 in them (NIROutput.txt because it was created in spatial SBW for aggregation and the outputDBNameAndPath because it is a brand new file), otherwise run ID is guaranteed to be >0
                        If Not currFileName.ToString.Trim.ToUpper = "NIROutput.txt".ToUpper AndAlso rec(0) IsNot Nothing AndAlso rec(0).ToString.Trim <> "" AndAlso CInt(rec(0)) <> inputSimID Then
                            Console.WriteLine("File '" & rr.TextFileName & "' has the wrong run number (" & CStr(rec(0)) & "); it should contain run number " & inputSimID & ";" & vbCrLf & vbCrLf & "Choose another CBM output directory.")
                        End If
                        '*** end of run number check

                        _fileNamesFilePatterns.Add(currFileName, currFileName)
                    End If
                Else
                    For Each currPattern In _spusProcessedThisTime
                        'BEWARE: for this to work, the fully qualified name in the rules db needs to
                        'have the placeholder digits (#) where the padded spu number goes
                        'for example: 
                        'file pattern: Run_#####_kt_gr.gcbm.csv
                        'file pattern: Run_#####_lc_gr.gcbm.csv
                        'file pattern: Run_#####_st_gr.gcbm.csv

                        'now if we have RawCBM_Output/Run_#####_kt_gr.gcbm.csv
                        'the part before the first # is kept, the # run is replaced by the padded spu number
                        'and the rest of the pattern after the last # is appended
                        Dim thisFile As String = CStr(currFileName)
                        ' This is the count of characters from the first # through the last #.
                        ' For Run_#####_kt_gr.gcbm.csv, IndexOf gives 4 and LastIndexOf gives
                        ' 8, so the length is 8 - 3 = 5. A name without # makes Substring
                        ' throw.
                        Dim length As Integer = thisFile.Substring(thisFile.IndexOf("#"), thisFile.LastIndexOf("#") - (thisFile.IndexOf("#") - 1)).Length
                        ' With SPU 17 this gives Run_ + 00017 + _kt_gr.gcbm.csv, which is
                        ' Run_00017_kt_gr.gcbm.csv.
                        ' PadLeft never shortens, so an SPU number longer than the # run
                        ' keeps all its digits.
                        filePattern = thisFile.Substring(0, thisFile.IndexOf("#")) & CStr(currPattern).PadLeft(length, "0"c) & thisFile.Substring(thisFile.LastIndexOf("#") + 1)
                        ' A missing file is only logged and is still added to the map.
                        If Not File.Exists(Path.Combine(Options.getInstance.outputFilesPath, filePattern)) Then
                            Console.WriteLine("File '" & filePattern & "' is missing from CBM output folder '" & Options.getInstance.outputFilesPath & "';" & vbCrLf & vbCrLf & "Choose another CBM output directory.")
                        End If
                        ' Hashtable.Add throws ArgumentException if two patterns expand to the
                        ' same name for the same SPU.
                        _fileNamesFilePatterns.Add(filePattern, currFileName)
                    Next
                End If
            End If
        Next currFileName
    End Sub

    ''' <summary>
    ''' First copies the run's scenario groups straight from the input database. Then, for every
    ''' SPU and disturbance type pair the scenario does not cover, it adds a row whose
    ''' DistGroupID is the SPUID, so that SPU forms its own group.
    ''' </summary>
    Private Sub LoadDistGroup(ByVal currentRunID As Integer)
        Dim insertDistGroupCMD As OdbcCommand
        Dim strDML As String

        ' IN with 'Access' makes the engine read the joined tables from the input database
        ' file. Doubling the single quotes keeps a path that contains an apostrophe inside the
        ' literal. GetCBMRunID converts the simulation ID to its input simulation ID before
        ' the RunID filter is applied.
        strDML = "INSERT INTO tblDisturbanceGroup(" & _
                    "SPUID, DistTypeID, DistGroupID) " & _
                        "SELECT tblRunDisturbanceScenarioLookup.SPUID, tblRunDisturbanceScenarioLookup.DistTypeID, tblDisturbanceGroupScenario.SPUGroupID " & _
                            "FROM (tblRunDisturbanceScenario INNER JOIN (tblDisturbanceGroupScenario INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID=tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) ON tblRunDisturbanceScenario.RunDisturbanceScenarioID=tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID) INNER JOIN tblRunTable ON tblRunDisturbanceScenario.RunDisturbanceScenarioID=tblRunTable.RunDisturbanceScenarioID" & _
                                " IN '" & Replace(Options.getInstance.inputDBNameAndPath, "'", "''") & "'" & _
                                " 'Access' " & _
                            " WHERE(((tblRunTable.RunID) = " & GetCBMRunID(currentRunID) & ")) ORDER BY tblRunDisturbanceScenarioLookup.DistTypeID, tblRunDisturbanceScenarioLookup.SPUID"

        insertDistGroupCMD = New OdbcCommand(strDML, _poDB.getConnection)
        _poDB.ConnectDB()
        insertDistGroupCMD.ExecuteNonQuery()

        ' This runs the same join as the INSERT, so these are the rows already written. The
        ' table also supplies the schema for the fallback rows.
        Dim dtDistGroup As DataTable = JoinDistGroupScenarioAndSPULookup(currentRunID)
        Dim dtAllCombos As DataTable = Me.GetAllCombos()

        Dim dict As Hashtable = New Hashtable

        Dim dictKey As String
        Dim dictValue As String

        ' Hashtable.Add throws if the join returns the same SPUID|DistTypeID pair twice.
        For i As Integer = 0 To dtDistGroup.Rows.Count - 1
            ' SPUID 12 with DistTypeID 3 gives the key 12|3.
            dictKey = dtDistGroup.Rows(i)("SPUID").ToString & "|" & dtDistGroup.Rows(i)("DistTypeID").ToString
            dictValue = dtDistGroup.Rows(i)("DistGroupID").ToString
            dict.Add(dictKey, dictValue)
        Next i
        ' The rows are cleared, not deleted, so no DELETE is generated. Only the rows added
        ' below reach the database.
        dtDistGroup.Rows.Clear()

        Dim key As String
        Dim newRow As DataRow
        For i As Integer = 0 To dtAllCombos.Rows.Count - 1
            key = dtAllCombos.Rows(i)("SPUID").ToString & "|" & dtAllCombos.Rows(i)("DistTypeID").ToString
            ' A group ID that is present but blank counts as uncovered.
            If ((dict.Item(key) Is Nothing) OrElse (dict.Item(key).ToString.Trim = "")) Then
                newRow = dtDistGroup.NewRow
                newRow("SPUID") = dtAllCombos.Rows(i)("SPUID")
                newRow("DistTypeID") = dtAllCombos.Rows(i)("DistTypeID")
                newRow("DistGroupID") = dtAllCombos.Rows(i)("SPUID")
                dtDistGroup.Rows.Add(newRow)
            End If
        Next
        Dim dataAdapter As OdbcDataAdapter
        ' OdbcCommandBuilder derives the INSERT command from this SELECT. Only added rows are
        ' sent, so nothing else is needed.
        dataAdapter = New OdbcDataAdapter("Select * from tblDisturbanceGroup", _poDB.getConnection)
        Dim cmdBuilder As OdbcCommandBuilder
        cmdBuilder = New OdbcCommandBuilder(dataAdapter)

        Try
            _poDB.ConnectDB()
            ' If every pair is already covered, GetChanges returns Nothing and Update throws.
            ' The Catch below only logs that.
            dataAdapter.Update(dtDistGroup.GetChanges)
            ' Changes are accepted only after Update succeeds.
            dtDistGroup.AcceptChanges()
        Catch ex As Exception
            Console.WriteLine("Error caught in Loader.vb, LoadDistGroup Method: " & vbCrLf & ex.Message)
        Finally
            _poDB.DisConnectDB()
        End Try

    End Sub

    'protected/private handlers get added here
    Protected Sub OnFileOpening(ByVal fileName As String)

    End Sub

    Private Sub OnCancelThreadRequested()
    End Sub

    ''' <summary>
    ''' Rows(0) throws if the archive index has no row for this simulation ID. A null
    ''' InputSimulationID fails the conversion to Integer.
    ''' </summary>
    Private Function GetCBMRunID(ByVal currRunId As Integer) As Integer
        Dim cmd As String = "SELECT tblSimulation.InputSimulationID FROM(tblSimulation) WHERE tblSimulation.SimulationID = " & currRunId
        Dim dt As DataTable
        dt = New DataTable
        Dim adapter As OdbcDataAdapter = New OdbcDataAdapter(cmd, _archInd.getConnection)
        _archInd.ConnectDB()
        adapter.Fill(dt)

        Return dt.Rows(0)(0)

    End Function

    ''' <summary>
    ''' Same join as in LoadDistGroup, but read through separate connections opened from the
    ''' connection strings.
    ''' </summary>
    Private Function JoinDistGroupScenarioAndSPULookup(ByVal runID As Integer) As DataTable
        Dim spuLookup As DataTable = _inpDB.GetSpecifiedTable("tblSPUGroupLookup")

        Dim dtInputSimulationID As DataTable
        Dim conn As New OdbcConnection
        Dim adapter As New OdbcDataAdapter
        Dim cmd As String = "SELECT tblSimulation.InputSimulationID FROM(tblSimulation) WHERE tblSimulation.SimulationID = " & runID
        dtInputSimulationID = New DataTable
        conn = New OdbcConnection(_archInd.ConnectionString)
        adapter = New OdbcDataAdapter(cmd, conn)
        conn.Open()
        adapter.Fill(dtInputSimulationID)
        conn.Close()
        Dim intInputSimulationID As Integer
        Dim sql As String

        intInputSimulationID = dtInputSimulationID.Rows(0)(0)

        sql = "SELECT tblRunDisturbanceScenarioLookup.SPUID as [SPUID], tblRunDisturbanceScenarioLookup.DistTypeID as [DistTypeID], tblDisturbanceGroupScenario.SPUGroupID as [DistGroupID] FROM (tblRunDisturbanceScenario INNER JOIN (tblDisturbanceGroupScenario INNER JOIN tblRunDisturbanceScenarioLookup ON tblDisturbanceGroupScenario.DisturbanceGroupScenarioID=tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID) ON tblRunDisturbanceScenario.RunDisturbanceScenarioID=tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID) INNER JOIN tblRunTable ON tblRunDisturbanceScenario.RunDisturbanceScenarioID=tblRunTable.RunDisturbanceScenarioID WHERE(((tblRunTable.RunID) = " & intInputSimulationID & ")) ORDER BY tblRunDisturbanceScenarioLookup.DistTypeID, tblRunDisturbanceScenarioLookup.SPUID"

        conn = New OdbcConnection(_inpDB.ConnectionString)
        adapter = New OdbcDataAdapter(sql, conn.ConnectionString)
        conn.Open()
        Dim dtDistGrp As DataTable = New DataTable

        Try
            adapter.Fill(dtDistGrp)
        Finally
            conn.Close()
        End Try
        Return dtDistGrp

    End Function

    ''' <summary>
    ''' The query has no WHERE, so it is a cross join. For example, 3 SPUs and 4 disturbance
    ''' types give 12 rows. Both tables are read from the destination database, so they have to
    ''' be copied there before this runs.
    ''' </summary>
    Private Function GetAllCombos() As DataTable
        Dim allCombosTable As DataTable = New DataTable
        Dim adapter As OdbcDataAdapter

        Dim strSQL As String = "SELECT  tblSPU.SPUID, tblDisturbanceType.DistTypeID" & _
                               " FROM tblSPU, tblDisturbanceType"

        adapter = New OdbcDataAdapter(strSQL, _poDB.getConnection)
        _poDB.ConnectDB()
        adapter.Fill(allCombosTable)
        _poDB.DisConnectDB()

        Return allCombosTable


    End Function

    Public Delegate Sub TranslationDelegate(ByVal archIndex As ArchiveIndexDB, ByVal classifierObject As classifiers, ByVal rrdbPathAndName As String)

End Class
