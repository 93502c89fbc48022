' Builds a results database for one simulation. It copies a template database file, fills lookup
' tables from an archive index database and an input database, then parses space- or tab-separated
' text output files into indicator tables. Initialize stores every path and both simulation IDs
' through Options.getInstance, and doLoad then runs the template copy, the table transfers and the
' file loads in that order. The classifier-set steps share state held in the Loader's fields:
' BuildClassifierSetsHashTable seeds a map from classifier-value strings to set IDs, and each file
' loader reads and extends it, issuing new set IDs above the input database's maximum. The
' transfers follow one pattern: fill DataTables through OleDb adapters, add rows by column
' position, and write them back with a command-builder-backed Update, printing caught database
' errors to the console instead of raising them.
Imports System.Data.OleDb

Public Class Loader
    ''' <summary>
    ''' Maps a space-joined, trimmed list of classifier values (for example "4 7 2") to a classifier
    ''' set ID. It is seeded from the input database and then extended by the file loaders, so a
    ''' combination first seen in one output file gets the same ID in every later file. Entries
    ''' persist for the life of the Loader.
    ''' </summary>
    Private htClassifierSets As New Hashtable
    ''' <summary>
    ''' Maps "classifierNumber_value" keys to the third column of tblClassifierValues; the file
    ''' loaders join these entries with commas to build the text stored for each new user-defined
    ''' class set.
    ''' </summary>
    Private htClassifierValueNames As New Hashtable
    ''' <summary>
    ''' Row count of tblClassifiers; it sets how many consecutive classifier fields each output-file
    ''' line contributes to a set key, and the group size used when grouping tblClassifierSetValues
    ''' rows.
    ''' </summary>
    Private numClassifiers As Integer = 0
    ''' <summary>
    ''' Starts as the largest ClassifierSetID in the input database and is incremented before each
    ''' new set is registered, so the first new combination found in a file gets max + 1.
    ''' </summary>
    Private maxClassifierSetID As Integer = 0

    ''' <summary>
    ''' Writes the eight arguments into the object returned by Options.getInstance("", True); every
    ''' other method reads them back through the same call, so Initialize has to run before doLoad.
    ''' </summary>
    Public Sub Initialize(ByVal resultsNameAndPath As String, ByVal rrDBTemplateNameAndPath As String, ByVal inputDBNameAndPath As String, _
                          ByVal archiveIndexNameAndPath As String, ByVal conversionRulesDBNameAndPath As String, ByVal outputFilesPath As String, _
                          ByVal simulationID As Integer, ByVal archiveIndexSimulationID As Integer)
        Options.getInstance("", True).inputDBNameAndPath = inputDBNameAndPath
        Options.getInstance("", True).templateDBNameAndPath = rrDBTemplateNameAndPath
        Options.getInstance("", True).resultsDBNameAndPath = resultsNameAndPath
        Options.getInstance("", True).aIDBNameAndPath = archiveIndexNameAndPath
        Options.getInstance("", True).conversionRulesDBNameAndPath = conversionRulesDBNameAndPath
        Options.getInstance("", True).outputFilesPath = outputFilesPath
        Options.getInstance("", True).simID = simulationID
        Options.getInstance("", True).ai_simID = archiveIndexSimulationID
    End Sub

    ''' <summary>
    ''' Entry point for a load. The template file is copied over the results path with overwrite set
    ''' to True, so any earlier results database at that path is replaced before tables are filled.
    ''' </summary>
    Public Sub doLoad()
        'The load process is performed here
        Try
            'Copy RRsDB template to DB
            System.IO.File.Copy(Options.getInstance("", True).templateDBNameAndPath, Options.getInstance("", True).resultsDBNameAndPath, True)
            ' The default tables come from the archive index, and the input tables from the input
            ' database; both are written into the freshly copied template, so this order only
            ' requires that the copy has finished.
            CopyDefaultTables()
            CopyInputDBTables()

            ' LoadFiles depends on numClassifiers, maxClassifierSetID and both hashtables, which
            ' CopyInputDBTables fills through CopyClassifierSetValuesTable, so this call has to
            ' stay after CopyInputDBTables.
            LoadFiles()

        Catch e As Exception
            ' Any exception not caught inside a step, such as a missing output file thrown from
            ' File.OpenText, ends here, and every step after the failing one is skipped.
            Console.WriteLine(e.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Copies four default lookup tables from the archive index database into the same-named tables
    ''' of the results database, each through CopyDefaultTable with its own column count.
    ''' </summary>
    Private Sub CopyDefaultTables()
        Dim outputDB As String = Options.getInstance("", True).resultsDBNameAndPath
        Dim aiDB As String = Options.getInstance("", True).aIDBNameAndPath

        Me.CopyAdminDefaultTable()
        Me.CopyEcoDefaultTable()
        Me.CopySPUDefaultTable()
        Me.CopyDisturbanceDefaultTable()

    End Sub

    Private Sub CopyAdminDefaultTable()
        Dim selectStmt As String = "SELECT * FROM tblAdminBoundaryDefault ORDER BY AdminBoundaryID"
        ' Only the first six columns are copied, by position, so the archive table and the
        ' template table must list these columns in the same order.
        Dim numColumns As Integer = 6
        Me.CopyDefaultTable(selectStmt, numColumns)
    End Sub

    Private Sub CopyEcoDefaultTable()
        Dim selectStmt As String = "SELECT * FROM tblEcoBoundaryDefault ORDER BY EcoBoundaryID"
        Dim numColumns As Integer = 14
        Me.CopyDefaultTable(selectStmt, numColumns)
    End Sub

    Private Sub CopySPUDefaultTable()
        Dim selectStmt As String = "SELECT * FROM tblSPUDefault ORDER BY SPUID"
        Dim numColumns As Integer = 5
        Me.CopyDefaultTable(selectStmt, numColumns)
    End Sub

    Private Sub CopyDisturbanceDefaultTable()
        Dim selectStmt As String = "SELECT * FROM tblDisturbanceTypeDefault ORDER BY DistTypeID"
        Dim numColumns As Integer = 7
        Me.CopyDefaultTable(selectStmt, numColumns)
    End Sub

    ''' <summary>
    ''' Reads sqlStatement from the archive index database and runs the same statement against the
    ''' results database, so the table name must exist in both. Rows are appended; rows already in
    ''' the results table stay and are not compared with the new ones.
    ''' </summary>
    Private Sub CopyDefaultTable(ByVal sqlStatement As String, ByVal numColumns As Integer)
        'Get the information from the archive index
        Dim inputDataTable As New DataTable
        ' Jet OLE DB connection string with the file path in single quotes; the same format is
        ' built for every database this class touches.
        Dim strHInputInt As String = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).aIDBNameAndPath)
        Dim cnnHInputInt As New OleDbConnection(strHInputInt)
        Dim daHInputInt As New OleDbDataAdapter(sqlStatement, cnnHInputInt)
        daHInputInt.SelectCommand.CommandText = sqlStatement
        daHInputInt.SelectCommand.Connection.ConnectionString = strHInputInt
        cnnHInputInt.Open()
        Try
            ' If Fill fails, the error is printed and inputDataTable stays empty, so the copy loop
            ' below adds nothing and the method still goes on to the output side.
            daHInputInt.Fill(inputDataTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        Dim outputDataTable As New DataTable
        Dim strHOutputInt As String = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        Dim cnnHOutputInt As New OleDbConnection(strHOutputInt)
        Dim daHOutputInt As New OleDbDataAdapter(sqlStatement, cnnHOutputInt)
        daHOutputInt.SelectCommand.CommandText = sqlStatement
        daHOutputInt.SelectCommand.Connection.ConnectionString = strHOutputInt
        ' OleDbCommandBuilder derives INSERT, UPDATE and DELETE commands from the adapter's
        ' SELECT, which Update below needs to write the added rows; without it Update has no
        ' InsertCommand for the new rows.
        Dim cbHOutputInt As New OleDbCommandBuilder(daHOutputInt)  'Not sure what this does
        cnnHOutputInt.Open()
        Try
            ' Filling the output table first gives it the results table's schema so NewRow has the
            ' right columns; the rows loaded here are marked Unchanged, so Update later sends only
            ' the rows added below.
            daHOutputInt.Fill(outputDataTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHOutputInt.Close()

        Dim inputDR As DataRow
        Dim outputDR As DataRow

        For Each inputDR In inputDataTable.Rows
            outputDR = outputDataTable.NewRow
            ' Copies by ordinal, not by name: with numColumns 6, input columns 0 to 5 go to output
            ' columns 0 to 5, and any further output columns keep their defaults.
            For i As Integer = 0 To numColumns - 1
                outputDR(i) = inputDR(i)
            Next
            outputDataTable.Rows.Add(outputDR)
        Next

        Try
            ' The connection was closed after Fill; the adapter opens and closes it on its own for
            ' Update. Only rows in the Added state become INSERT statements.
            daHOutputInt.Update(outputDataTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the input-database lookup tables into the results database and then builds the
    ''' disturbance group and time step tables. The classifier tables come first, and
    ''' CopyClassifierSetValuesTable also builds the in-memory classifier maps that LoadFiles needs.
    ''' </summary>
    Private Sub CopyInputDBTables()
        Dim outputDB As String = Options.getInstance("", True).resultsDBNameAndPath
        Dim inputDB As String = Options.getInstance("", True).inputDBNameAndPath

        Me.CopyClassifiersTable()
        Me.CopyClassifierValuesTable()
        Me.CopyClassifierSetsTable()
        ' Besides copying, this call sets numClassifiers and maxClassifierSetID and fills both
        ' hashtables, so moving it after LoadFiles, or removing it, would leave the file loaders
        ' with zero classifiers and an empty set map.
        Me.CopyClassifierSetValuesTable()
        Me.CopyEcoTable()
        Me.CopyAdminTable()
        Me.CopySPUTable()
        Me.CopySpeciesTable()
        Me.CopyDisturbanceTable()
        Me.CopySPUGroupTable()
        Me.CopySPUGroupLookupTable()
        Me.AddTableDistGroup()
        Me.AddTableTimeStepSize()
    End Sub

    ''' <summary>
    ''' Copies tblClassifiers from the input database into tblUserDefdClasses in the results
    ''' database; CopyInputTable copies only the first numColumns1 (5) columns by position.
    ''' </summary>
    Private Sub CopyClassifiersTable()
        Dim sqlStatement1, sqlStatement2 As String
        Dim numColumns1, numColumns2 As Integer
        sqlStatement1 = "SELECT * FROM tblClassifiers "
        sqlStatement2 = "SELECT * FROM tblUserDefdClasses"
        numColumns1 = 5
        numColumns2 = 6

        Me.CopyInputTable(sqlStatement1, sqlStatement2, numColumns1, numColumns2)
    End Sub

    ''' <summary>
    ''' Copies the first four columns of tblClassifierValues into tblUserDefdSubclasses by position.
    ''' </summary>
    Private Sub CopyClassifierValuesTable()
        Dim sqlStatement1, sqlStatement2 As String
        Dim numColumns1, numColumns2 As Integer
        sqlStatement1 = "SELECT * FROM tblClassifierValues "
        sqlStatement2 = "SELECT * FROM tblUserDefdSubclasses"
        numColumns1 = 4
        numColumns2 = 4

        Me.CopyInputTable(sqlStatement1, sqlStatement2, numColumns1, numColumns2)
    End Sub


    ''' <summary>
    ''' Copies the first three columns of tblClassifierSets into tblUserDefdClassSets; the file
    ''' loaders later append new sets to the same results table, numbered above the largest ID
    ''' copied here.
    ''' </summary>
    Private Sub CopyClassifierSetsTable()
        Dim sqlStatement1, sqlStatement2 As String
        Dim numColumns1, numColumns2 As Integer
        sqlStatement1 = "SELECT * FROM tblClassifierSets "
        sqlStatement2 = "SELECT * FROM tblUserDefdClassSets"
        numColumns1 = 3
        numColumns2 = 3

        Me.CopyInputTable(sqlStatement1, sqlStatement2, numColumns1, numColumns2)
    End Sub

    Private Sub CopyClassifierSetValuesTable()
        Dim sqlStatement1, sqlStatement2 As String
        Dim numColumns1, numColumns2 As Integer
        ' The ORDER BY matters beyond the copy: BuildClassifierSetsHashTable reads this same
        ' statement and groups every numClassifiers consecutive rows into one set, which works
        ' only if each set's rows are adjacent and ordered by ClassifierID.
        sqlStatement1 = "SELECT * FROM tblClassifierSetValues ORDER BY tblClassifierSetValues.ClassifierSetID, tblClassifierSetValues.ClassifierID"
        sqlStatement2 = "SELECT * FROM tblUserDefdClassSetValues"
        numColumns1 = 3
        numColumns2 = 3

        Me.CopyInputTable(sqlStatement1, sqlStatement2, numColumns1, numColumns2)
        ' The same ordered statement is passed on so the grouping sees the rows in set and
        ' classifier order.
        Me.BuildClassifierSetsHashTable(sqlStatement1)

    End Sub

    ''' <summary>
    ''' Source and target tables share the name tblEcoBoundary; only the first three columns are
    ''' copied.
    ''' </summary>
    Private Sub CopyEcoTable()
        Dim sqlStatement1, sqlStatement2 As String
        Dim numColumns1, numColumns2 As Integer
        sqlStatement1 = "SELECT * FROM tblEcoBoundary "
        sqlStatement2 = "SELECT * FROM tblEcoBoundary"
        numColumns1 = 3
        numColumns2 = 3

        Me.CopyInputTable(sqlStatement1, sqlStatement2, numColumns1, numColumns2)
    End Sub

    Private Sub CopyAdminTable()
        Dim sqlStatement1, sqlStatement2 As String
        Dim numColumns1, numColumns2 As Integer
        sqlStatement1 = "SELECT * FROM tblAdminBoundary "
        sqlStatement2 = "SELECT * FROM tblAdminBoundary"
        numColumns1 = 3
        numColumns2 = 3

        Me.CopyInputTable(sqlStatement1, sqlStatement2, numColumns1, numColumns2)
    End Sub


    ''' <summary>
    ''' Copies six columns of tblSPU; AddTableDistGroup later reads tblSPU from the input database,
    ''' not this copy.
    ''' </summary>
    Private Sub CopySPUTable()
        Dim sqlStatement1, sqlStatement2 As String
        Dim numColumns1, numColumns2 As Integer
        sqlStatement1 = "SELECT * FROM tblSPU "
        sqlStatement2 = "SELECT * FROM tblSPU"
        numColumns1 = 6
        numColumns2 = 6

        Me.CopyInputTable(sqlStatement1, sqlStatement2, numColumns1, numColumns2)
    End Sub


    ''' <summary>
    ''' Copies tblSpeciesType itself instead of calling CopyInputTable, because the second and third
    ''' columns are swapped on the way from the input database to the results database.
    ''' </summary>
    Private Sub CopySpeciesTable()
        Dim sqlStatement1, sqlStatement2 As String
        sqlStatement1 = "SELECT * FROM tblSpeciesType "
        sqlStatement2 = "SELECT * FROM tblSpeciesType"

        'Get the information from the input DB
        Dim inputDataTable As New DataTable
        Dim strHInputInt As String = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).inputDBNameAndPath)
        Dim cnnHInputInt As New OleDbConnection(strHInputInt)
        Dim daHInputInt As New OleDbDataAdapter(sqlStatement1, cnnHInputInt)
        daHInputInt.SelectCommand.CommandText = sqlStatement1
        daHInputInt.SelectCommand.Connection.ConnectionString = strHInputInt
        cnnHInputInt.Open()
        Try
            daHInputInt.Fill(inputDataTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        Dim outputDataTable As New DataTable
        Dim strHOutputInt As String = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        Dim cnnHOutputInt As New OleDbConnection(strHOutputInt)
        Dim daHOutputInt As New OleDbDataAdapter(sqlStatement2, cnnHOutputInt)
        daHOutputInt.SelectCommand.CommandText = sqlStatement2
        daHOutputInt.SelectCommand.Connection.ConnectionString = strHOutputInt
        Dim cbHOutputInt As New OleDbCommandBuilder(daHOutputInt)  'Not sure what this does
        cnnHOutputInt.Open()
        Try
            daHOutputInt.Fill(outputDataTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHOutputInt.Close()

        Dim inputDR As DataRow
        Dim outputDR As DataRow


        For Each inputDR In inputDataTable.Rows
            outputDR = outputDataTable.NewRow
            outputDR(0) = inputDR(0)
            ' Input column 2 goes to output column 1 and input column 1 to output column 2; column
            ' 0 keeps its position.
            outputDR(1) = inputDR(2)
            outputDR(2) = inputDR(1)
            outputDataTable.Rows.Add(outputDR)
        Next

        Try
            daHOutputInt.Update(outputDataTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies all nine columns of tblDisturbanceType and, through the True flag, appends one extra
    ''' row with DistTypeID 0.
    ''' </summary>
    Private Sub CopyDisturbanceTable()
        Dim sqlStatement1, sqlStatement2 As String
        Dim numColumns1, numColumns2 As Integer
        sqlStatement1 = "SELECT * FROM tblDisturbanceType "
        sqlStatement2 = "SELECT * FROM tblDisturbanceType"
        numColumns1 = 9
        numColumns2 = 9

        Me.CopyInputTable(sqlStatement1, sqlStatement2, numColumns1, numColumns2, True)

    End Sub

    ''' <summary>
    ''' Copies the two columns of tblSPUGroup by position.
    ''' </summary>
    Private Sub CopySPUGroupTable()
        Dim sqlStatement1, sqlStatement2 As String
        Dim numColumns1, numColumns2 As Integer
        sqlStatement1 = "SELECT * FROM tblSPUGroup "
        sqlStatement2 = "SELECT * FROM tblSPUGroup"
        numColumns1 = 2
        numColumns2 = 2

        Me.CopyInputTable(sqlStatement1, sqlStatement2, numColumns1, numColumns2)
    End Sub


    ''' <summary>
    ''' Copies the two columns of tblSPUGroupLookup by position.
    ''' </summary>
    Private Sub CopySPUGroupLookupTable()
        Dim sqlStatement1, sqlStatement2 As String
        Dim numColumns1, numColumns2 As Integer
        sqlStatement1 = "SELECT * FROM tblSPUGroupLookup "
        sqlStatement2 = "SELECT * FROM tblSPUGroupLookup"
        numColumns1 = 2
        numColumns2 = 2

        Me.CopyInputTable(sqlStatement1, sqlStatement2, numColumns1, numColumns2)
    End Sub

    ''' <summary>
    ''' Fills tblDisturbanceGroup in the results database with one row per SPU and disturbance type:
    ''' SPU ID, DistTypeID and a group. The group comes from the simulation's run scenario when one
    ''' exists and falls back to the SPU ID otherwise. The hashtable keyed "SPUID-DistTypeID" both
    ''' supplies the looked-up groups and stops the same pair from being written twice.
    ''' </summary>
    Private Sub AddTableDistGroup()
        'Only disturbances relevant to the simulation (through the run table) are evaluated.
        'Every SPU is combined with every disturbance type; combinations without a group
        'from the input DB get the SPU identifier as their group.
        Dim daMaps As OleDbDataAdapter
        Dim dtMaps As New DataTable
        Dim daMapsInput As OleDbDataAdapter

        'The variables that will let us handle disturbances that apply to all SPUs
        Dim daDists As OleDbDataAdapter
        Dim dtDistributions As New DataTable

        Dim daToInputDist As OleDbDataAdapter
        Dim dtToInputDist As New DataTable

        Dim hashOutputTable As Hashtable

        Dim strHInputInt As String
        Dim cnnHInputInt As OleDbConnection

        Dim inputDataRow As DataRow
        Dim toInputDataRow As DataRow
        Dim outputDataRow As DataRow

        Dim dtOutputTable As DataTable

        'Builds the input tables from input DB
        Dim sqlCommand As String = "SELECT tblRunDisturbanceScenarioLookup.SPUID, tblRunDisturbanceScenarioLookup.DistTypeID, " & _
                                    "tblDisturbanceGroupScenario.SPUGroupID " & _
                                    "FROM tblDisturbanceGroupScenario INNER JOIN " & _
            "(((tblRunDisturbanceScenario INNER JOIN tblRunDisturbanceScenarioLookup ON tblRunDisturbanceScenario.RunDisturbanceScenarioID " & _
            "= tblRunDisturbanceScenarioLookup.RunDisturbanceScenarioID) INNER JOIN tblRunTable ON tblRunDisturbanceScenario.RunDisturbanceScenarioID " & _
            "= tblRunTable.RunDisturbanceScenarioID) INNER JOIN tblSimulation ON tblRunTable.RunID = tblSimulation.RunID) ON " & _
                                    "tblDisturbanceGroupScenario.DisturbanceGroupScenarioID = " & _
            "tblRunDisturbanceScenarioLookup.DisturbanceGroupScenarioID WHERE(((tblSimulation.SimulationID) = " & Options.getInstance("", True).simID & ")) GROUP BY " & _
                                    "tblRunDisturbanceScenarioLookup.SPUID, tblRunDisturbanceScenarioLookup.DistTypeID, " & _
                                    "tblDisturbanceGroupScenario.SPUGroupID " & _
                                    "ORDER BY tblRunDisturbanceScenarioLookup.SPUID, tblRunDisturbanceScenarioLookup.DistTypeID, " & _
                                    "tblDisturbanceGroupScenario.SPUGroupID"

        ' Despite the variable names, dtDistributions is filled from tblSPU and dtToInputDist from
        ' tblDisturbanceType; the loops below read column 0 of tblSPU as the SPU ID.
        Dim sqlCommandInput As String = "SELECT * FROM tblSPU"
        Dim sqlCommandToInput As String = "SELECT * FROM tblDisturbanceType"

        'Prepare for binding fields data from input DB
        strHInputInt = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).inputDBNameAndPath)
        cnnHInputInt = New OleDbConnection(strHInputInt)
        daMaps = New OleDbDataAdapter(sqlCommand, cnnHInputInt)
        daMaps.SelectCommand.CommandText = sqlCommand
        daMaps.SelectCommand.Connection.ConnectionString = strHInputInt
        daMapsInput = New OleDbDataAdapter(sqlCommandInput, cnnHInputInt)
        daMapsInput.SelectCommand.CommandText = sqlCommandInput
        daMapsInput.SelectCommand.Connection.ConnectionString = strHInputInt
        daToInputDist = New OleDbDataAdapter(sqlCommandToInput, cnnHInputInt)
        daToInputDist.SelectCommand.CommandText = sqlCommandToInput
        daToInputDist.SelectCommand.Connection.ConnectionString = strHInputInt
        cnnHInputInt.Open()
        Try
            ' The grouping query selects rows for Options' simID only; it is concatenated into the
            ' SQL text, so the number appears literally in the WHERE clause.
            daMaps.Fill(dtMaps)
            daMapsInput.Fill(dtDistributions)
            daToInputDist.Fill(dtToInputDist)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()
        'hashtable / dictionary for output table

        hashOutputTable = New Hashtable


        ' The query is grouped and ordered by SPUID, DistTypeID and SPUGroupID, so when one pair
        ' maps to several groups, the first one kept is the smallest SPUGroupID and later ones are
        ' ignored.
        For Each inputDataRow In dtMaps.Rows
            If Not hashOutputTable.Contains(String.Format("{0}-{1}", inputDataRow.Item(0), inputDataRow.Item(1))) Then
                hashOutputTable.Add(String.Format("{0}-{1}", inputDataRow.Item(0), inputDataRow.Item(1)), inputDataRow.Item(2))
            End If
        Next

        'Build the tables from resultsDB
        'Prepare for updating fields data from output DB
        dtOutputTable = New DataTable
        ' The same connection variables are reused, now pointing at the results database, whose
        ' tblDisturbanceGroup receives the rows.
        strHInputInt = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        cnnHInputInt = New OleDbConnection(strHInputInt)
        daDists = New OleDbDataAdapter("SELECT * FROM tblDisturbanceGroup", cnnHInputInt)
        daDists.SelectCommand.CommandText = "SELECT * FROM tblDisturbanceGroup"
        daDists.SelectCommand.Connection.ConnectionString = strHInputInt
        Dim cbDists As New OleDbCommandBuilder(daDists)  'Not sure what this does
        cnnHInputInt.Open()
        Try
            daDists.Fill(dtOutputTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        'Process input data and save to output DB
        'dtOutputTable is the tblDisturbanceGroup table in the output DB

        For Each inputDataRow In dtDistributions.Rows
            ' Cross product of every tblSPU row with every tblDisturbanceType row: with 3 SPUs and
            ' 4 disturbance types this adds 12 rows. Pairs that appear only in the scenario query,
            ' but not in this product, are not written.
            For Each toInputDataRow In dtToInputDist.Rows
                outputDataRow = dtOutputTable.NewRow()
                ' Pairs missing from the scenario map take the SPU as their own group and are
                ' recorded in the hashtable; pairs found there take the mapped group. Example: SPU
                ' 5 with DistTypeID 2 and no map entry gives the row (5, 2, 5).
                If Not hashOutputTable.Contains(String.Format("{0}-{1}", inputDataRow.Item(0), toInputDataRow.Item("DistTypeID"))) Then
                    outputDataRow(0) = inputDataRow.Item(0)
                    outputDataRow(1) = toInputDataRow.Item("DistTypeID")

                    outputDataRow(2) = inputDataRow.Item(0)
                    hashOutputTable.Add(String.Format("{0}-{1}", inputDataRow.Item(0), toInputDataRow.Item("DistTypeID")), inputDataRow.Item(0))
                Else
                    outputDataRow(0) = inputDataRow.Item(0)
                    outputDataRow(1) = toInputDataRow.Item("DistTypeID")
                    outputDataRow(2) = hashOutputTable(String.Format("{0}-{1}", inputDataRow.Item(0), toInputDataRow.Item("DistTypeID")))
                End If
                dtOutputTable.Rows.Add(outputDataRow)

            Next
        Next


        ' Adds a row for DistTypeID -3, -2, -1 and 0 for each SPU whose pair was not already
        ' written or mapped, again with the SPU ID as the group. The input tblDisturbanceType read
        ' here does not include the DistTypeID 0 row that CopyDisturbanceTable adds to the results
        ' copy, so this pass is where such rows come from.
        For index As Integer = -3 To 0
            For Each inputDataRow In dtDistributions.Rows
                If Not hashOutputTable.Contains(String.Format("{0}-{1}", inputDataRow.Item(0), index)) Then
                    outputDataRow = dtOutputTable.NewRow()
                    outputDataRow(0) = inputDataRow.Item(0)
                    outputDataRow(1) = index
                    outputDataRow(2) = inputDataRow.Item(0)
                    dtOutputTable.Rows.Add(outputDataRow)
                    hashOutputTable.Add(String.Format("{0}-{1}", inputDataRow.Item(0), index), inputDataRow.Item(0))
                End If
            Next
        Next
        'Now that dtOutputTable has been updated to contain the power set of the
        'disturbances and SPUs, we need to update tblDisturbanceGroup in the OutputDB with
        'the new values


        'Update the output table in the output DB
        Try
            ' Only the rows added above are inserted; rows already in the template's
            ' tblDisturbanceGroup were loaded as Unchanged and are left alone.
            daDists.Update(dtOutputTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Appends one row to each of tblNumOfYearsInTimeStep, tblTimeStep and tblRunID in the results
    ''' database, filling only the first column of each.
    ''' </summary>
    Private Sub AddTableTimeStepSize()
        'Put this in the output DB
        'MODIFIED OCTOBER 2009 - TblTimeStepSize is now tblNumOfYearsInTimeStep and has
        'two fields: Id and years. There is a new table, tblTimeStep, where the simulation time steps
        'are indicated (an fk in tblNumOfYearsInTimeStep)
        Dim numYearsInTimeStep As Integer = 1

        'For each of the three tables
        Dim rowYears, rowTimeSteps, rowRun As DataRow
        ' Each of the three tables gets its own DataTable, adapter and command builder on one
        ' shared connection, so each table can be filled and updated on its own.
        Dim dtYears As New DataTable
        Dim dtTimeSteps As New DataTable
        Dim dtRuns As New DataTable
        Dim strHOutput As String
        Dim cnnHOutput As OleDbConnection
        Dim daYears As OleDbDataAdapter
        Dim daTimeSteps As OleDbDataAdapter
        Dim daRuns As OleDbDataAdapter

        Dim cbYears As OleDbCommandBuilder
        Dim cbTimeSteps As OleDbCommandBuilder
        Dim cbRuns As OleDbCommandBuilder

        strHOutput = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        cnnHOutput = New OleDbConnection(strHOutput)

        'One row for the years table
        daYears = New OleDbDataAdapter("SELECT * FROM tblNumOfYearsInTimeStep", cnnHOutput)
        daYears.SelectCommand.CommandText = "SELECT * FROM tblNumOfYearsInTimeStep"
        daYears.SelectCommand.Connection.ConnectionString = strHOutput
        cbYears = New OleDbCommandBuilder(daYears)

        'One row for the timeStep table
        daTimeSteps = New OleDbDataAdapter("SELECT * FROM tblTimeStep", cnnHOutput)
        daTimeSteps.SelectCommand.CommandText = "SELECT * FROM tblTimeStep"
        daTimeSteps.SelectCommand.Connection.ConnectionString = strHOutput
        cbTimeSteps = New OleDbCommandBuilder(daTimeSteps)

        'One row for the Run table
        daRuns = New OleDbDataAdapter("SELECT * FROM tblRunID", cnnHOutput)
        daRuns.SelectCommand.CommandText = "SELECT * FROM tblRunID"
        daRuns.SelectCommand.Connection.ConnectionString = strHOutput
        cbRuns = New OleDbCommandBuilder(daRuns)
        cnnHOutput.Open()
        Try
            daYears.Fill(dtYears)
            daTimeSteps.Fill(dtTimeSteps)
            daRuns.Fill(dtRuns)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try

        cnnHOutput.Close()
        rowYears = dtYears.NewRow()
        ' A one-year step is written into column 0 of both time-step tables.
        rowYears(0) = numYearsInTimeStep
        dtYears.Rows.Add(rowYears)
        rowTimeSteps = dtTimeSteps.NewRow()
        rowTimeSteps(0) = numYearsInTimeStep
        dtTimeSteps.Rows.Add(rowTimeSteps)
        rowRun = dtRuns.NewRow
        ' The run row stores the archive index simulation ID from Initialize, not simID.
        rowRun(0) = Options.getInstance("", True).ai_simID
        dtRuns.Rows.Add(rowRun)
        Try
            ' Each Update writes that table's single added row; if one throws, the tables after it
            ' in this block are not updated.
            daYears.Update(dtYears)
            daTimeSteps.Update(dtTimeSteps)
            daRuns.Update(dtRuns)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Seeds the shared classifier state from the input database. It counts classifiers, takes the
    ''' largest ClassifierSetID, turns each set's ordered value rows into a space-joined key, and
    ''' indexes value names by classifier number and value. sqlStatement1 must return rows ordered
    ''' by set and classifier with the value in column 2 and the set ID in column 0.
    ''' </summary>
    Private Sub BuildClassifierSetsHashTable(ByVal sqlStatement1 As String)

        Dim daNumOfClassifiers As OleDbDataAdapter
        Dim dtNumOfClassifiers As New DataTable
        Dim daClassifierValues As OleDbDataAdapter
        Dim dtClassifierValues As New DataTable
        Dim numClassifiersSeen As Integer
        Dim daMaxClassifierSet As OleDbDataAdapter
        Dim dtMaxClassifierSet As New DataTable
        Dim sb As System.Text.StringBuilder
        Dim daClassifierSetValues As OleDbDataAdapter
        Dim cnnHInputInt As OleDbConnection
        Dim strHInputInt As String
        Dim inputTable As New DataTable
        strHInputInt = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).inputDBNameAndPath)
        cnnHInputInt = New OleDbConnection(strHInputInt)
        daClassifierSetValues = New OleDbDataAdapter(sqlStatement1, cnnHInputInt)
        daClassifierSetValues.SelectCommand.CommandText = sqlStatement1
        daClassifierSetValues.SelectCommand.Connection.ConnectionString = strHInputInt
        ' The count of tblClassifiers rows becomes numClassifiers, the number of consecutive rows
        ' that make up one set below.
        daNumOfClassifiers = New OleDbDataAdapter("SELECT Count(tblClassifiers.ClassifierID) AS CountOfClassifierID FROM tblClassifiers", cnnHInputInt)
        daNumOfClassifiers.SelectCommand.CommandText = "SELECT Count(tblClassifiers.ClassifierID) AS CountOfClassifierID FROM tblClassifiers"
        daNumOfClassifiers.SelectCommand.Connection.ConnectionString = strHInputInt
        ' The largest existing set ID; new sets created by the file loaders start at this value
        ' plus one.
        daMaxClassifierSet = New OleDbDataAdapter("SELECT Max(tblClassifierSets.ClassifierSetID) AS MaxOfClassifierSetID FROM tblClassifierSets", cnnHInputInt)
        daMaxClassifierSet.SelectCommand.CommandText = "SELECT Max(tblClassifierSets.ClassifierSetID) AS MaxOfClassifierSetID FROM tblClassifierSets"
        daMaxClassifierSet.SelectCommand.Connection.ConnectionString = strHInputInt
        daClassifierValues = New OleDbDataAdapter("SELECT * FROM tblClassifierValues", cnnHInputInt)
        daClassifierValues.SelectCommand.CommandText = "SELECT * FROM tblClassifierValues"
        daClassifierValues.SelectCommand.Connection.ConnectionString = strHInputInt
        cnnHInputInt.Open()
        Try
            daClassifierSetValues.Fill(inputTable)
            daNumOfClassifiers.Fill(dtNumOfClassifiers)
            daMaxClassifierSet.Fill(dtMaxClassifierSet)
            daClassifierValues.Fill(dtClassifierValues)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        ' Both aggregates return a single row, so Rows(0).Item(0) holds the scalar; the values are
        ' converted implicitly to Integer.
        Me.maxClassifierSetID = dtMaxClassifierSet.Rows(0).Item(0)
        Me.numClassifiers = dtNumOfClassifiers.Rows(0).Item(0)


        numClassifiersSeen = 0
        sb = New System.Text.StringBuilder
        For Each dr As DataRow In inputTable.Rows
            ' Groups rows by count, not by set ID. With 3 classifiers and rows (set 1, classifier
            ' 1, value 4), (1, 2, 7), (1, 3, 2): the first two append "4 " and "7 ", the third
            ' hits count 2, appends "2" and stores "4 7 2" -> 1. With one classifier, every row
            ' forms its own key.
            If numClassifiersSeen = Me.numClassifiers - 1 Then
                numClassifiersSeen = 0
                sb.Append(String.Format("{0}", dr.Item(2)))
                ' When two sets share the same value combination, the first set ID read is kept
                ' and the later one is not stored.
                If Not htClassifierSets.Contains(Trim(sb.ToString)) Then
                    htClassifierSets.Add(Trim(sb.ToString), dr.Item(0))
                End If
                sb.Length = 0
            Else
                sb.Append(String.Format("{0} ", dr.Item(2)))
                numClassifiersSeen += 1
            End If
        Next

        For Each dr As DataRow In dtClassifierValues.Rows
            ' The key joins the first two columns with an underscore, for example "2_7"; the file
            ' loaders build the same form from the classifier position j + 1 and the file value.
            ' The first entry for a duplicate key wins.
            If Not Me.htClassifierValueNames.Contains(String.Format("{0}_{1}", dr.Item(0), dr.Item(1))) Then
                Me.htClassifierValueNames.Add(String.Format("{0}_{1}", dr.Item(0), dr.Item(1)), dr.Item(2))
            End If
        Next

    End Sub

    ''' <summary>
    ''' Copies rows from sqlStatement1 in the input database into the table of sqlStatement2 in the
    ''' results database. Only the first numColumns1 columns are set, by ordinal, so the output
    ''' table needs at least that many columns in a matching order. The optional flag appends the
    ''' extra disturbance type row.
    ''' </summary>
    Private Sub CopyInputTable(ByVal sqlStatement1 As String, ByVal sqlStatement2 As String, ByVal numColumns1 As Integer, ByVal numColumns2 As Integer, Optional addDistTypes As Boolean = False)

        Dim strHInputInt As String
        Dim cnnHInputInt As OleDbConnection
        Dim inputTable As New DataTable
        strHInputInt = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).inputDBNameAndPath)
        cnnHInputInt = New OleDbConnection(strHInputInt)
        Dim daHInputInt As New OleDbDataAdapter(sqlStatement1, cnnHInputInt)
        daHInputInt.SelectCommand.CommandText = sqlStatement1
        daHInputInt.SelectCommand.Connection.ConnectionString = strHInputInt
        cnnHInputInt.Open()
        Try
            daHInputInt.Fill(inputTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        Dim outputTable As New DataTable
        Dim strHOutputInt As String = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        Dim cnnHOutputInt As New OleDbConnection(strHOutputInt)
        Dim daHOutputInt As New OleDbDataAdapter(sqlStatement2, cnnHOutputInt)
        daHOutputInt.SelectCommand.CommandText = sqlStatement2
        daHOutputInt.SelectCommand.Connection.ConnectionString = strHOutputInt
        Dim cbHOutputInt As New OleDbCommandBuilder(daHOutputInt)  'Not sure what this does
        cnnHOutputInt.Open()
        Try
            daHOutputInt.Fill(outputTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHOutputInt.Close()

        Dim dr1, dr2 As DataRow
        Dim j As Integer

        For Each dr1 In inputTable.Rows
            dr2 = outputTable.NewRow


            ' Column positions rather than names are used, so a renamed column does not break the
            ' copy but a reordered one silently shifts values.
            For j = 0 To numColumns1 - 1
                dr2(j) = dr1(j)
            Next

            outputTable.Rows.Add(dr2)
        Next
        If addDistTypes = True Then
            'Special hack for DisturbanceType: adding the distTypeID=0
            dr2 = outputTable.NewRow
            ' Assigned by column name, so the results tblDisturbanceType must have every one of
            ' these nine columns, otherwise an exception is thrown before Update. The row is added
            ' even if the input already had DistTypeID 0.
            dr2("DistTypeID") = 0
            dr2("DistTypeName") = "Annual Processes"
            dr2("OnOffSwitch") = True
            dr2("Description") = "Annual Processes"
            dr2("DefaultDistTypeID") = 0

            dr2("IsMultiYear") = False
            dr2("IsStandReplacing") = False
            dr2("MultiYearCount") = 0
            dr2("IsMonteCarlo") = False

            outputTable.Rows.Add(dr2)
        End If
        Try
            ' Inserts the copied rows and, when requested, the DistTypeID 0 row; an error such as
            ' a key clash is printed and the remaining tables are still copied.
            daHOutputInt.Update(outputTable)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the four indicator files first and the two plain files last. The indicator loaders
    ''' share the classifier maps, so their order decides which file's unseen combinations get the
    ''' lower new set IDs.
    ''' </summary>
    Private Sub LoadFiles()
        Dim outputDB As String = Options.getInstance("", True).resultsDBNameAndPath
        Dim outputFilesPath As String = Options.getInstance("", True).outputFilesPath

        LoadAgeIndicators()
        LoadDistIndicators()
        LoadFluxIndicators()
        LoadPoolIndicators()

        LoadDistNoRealized()
        LoadNIRSpecialOutput()
    End Sub

    ''' <summary>
    ''' Parses ageind.out into tblAgeIndicators. Each accepted line gets its line number as row ID,
    ''' three leading fields, a classifier set ID resolved or created from its classifier fields,
    ''' and ten data fields. New sets are appended to tblUserDefdClassSets and
    ''' tblUserDefdClassSetValues in the same pass.
    ''' </summary>
    Private Sub LoadAgeIndicators()
        Dim sqlStatement, outputFilePath As String
        Dim outputTab As New DataTable
        Dim numFields, currentRow As Integer
        Dim sr As System.IO.StreamReader

        Dim fields() As String
        sqlStatement = "SELECT * FROM tblAgeIndicators"
        ' The file name is fixed, and it is joined to the output folder given to Initialize.
        outputFilePath = System.IO.Path.Combine(Options.getInstance("", True).outputFilesPath, "ageind.out")
        numFields = 24

        Dim daUserDefd As OleDbDataAdapter
        Dim dtUserDefd As New DataTable
        Dim daVals As OleDbDataAdapter
        Dim dtVals As New DataTable
        Dim strHInputInt As String
        Dim cnnHInputInt As OleDbConnection
        Dim cbAge As OleDbCommandBuilder
        Dim cbUserDef As OleDbCommandBuilder
        Dim cbVals As OleDbCommandBuilder
        ' All three adapters read from and write to the results database, so sets created here
        ' land beside the ones CopyInputDBTables copied.
        strHInputInt = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        cnnHInputInt = New OleDbConnection(strHInputInt)
        'One data adapter per table
        Dim daInputInt As New OleDbDataAdapter(sqlStatement, cnnHInputInt)
        daInputInt.SelectCommand.CommandText = sqlStatement
        daInputInt.SelectCommand.Connection.ConnectionString = strHInputInt
        cbAge = New OleDbCommandBuilder(daInputInt)  'Not sure what this does
        daUserDefd = New OleDbDataAdapter("SELECT * FROM tblUserDefdClassSets", cnnHInputInt)
        daUserDefd.SelectCommand.CommandText = "SELECT * FROM tblUserDefdClassSets"
        daUserDefd.SelectCommand.Connection.ConnectionString = strHInputInt
        cbUserDef = New OleDbCommandBuilder(daUserDefd)
        daVals = New OleDbDataAdapter("SELECT * FROM tblUserDefdClassSetValues", cnnHInputInt)
        daVals.SelectCommand.CommandText = "SELECT * FROM tblUserDefdClassSetValues"
        daVals.SelectCommand.Connection.ConnectionString = strHInputInt
        cbVals = New OleDbCommandBuilder(daVals)


        cnnHInputInt.Open()
        Try
            'One Fill per table
            daInputInt.Fill(outputTab)
            daUserDefd.Fill(dtUserDefd)
            daVals.Fill(dtVals)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        'Read the file
        sr = System.IO.File.OpenText(outputFilePath)
        Try

        ' Counts physical lines, including skipped ones, so row IDs follow line numbers: a data
        ' line that is the third line of the file gets ID 3 even if the first two lines were
        ' skipped.
        currentRow = 1

        Dim drew, drew2, drew3 As DataRow
        Dim j As Integer
        Dim sb As System.Text.StringBuilder
        Dim sepSpaceString As System.Text.StringBuilder
        Dim k As Integer

        ' Splitting on spaces and tabs with empty entries removed means runs of padding or a
        ' trailing tab do not create empty fields.
        Dim sp() As String = {" ", vbTab}
        While sr.Peek <> -1
            'There's a \t in the last column...
            fields = sr.ReadLine.Split(sp, StringSplitOptions.RemoveEmptyEntries)

            ' Only lines with exactly 24 tokens are loaded; headers, blank lines and short or long
            ' lines are skipped but still advance currentRow.
            If fields.Length = numFields Then
                drew = outputTab.NewRow
                drew(0) = currentRow
                drew(1) = fields(1)
                drew(2) = fields(2)
                drew(3) = fields(3)

                'Need to deal with the UserDefdClassSetID and UserDefdClassSetValuesID
                sb = New System.Text.StringBuilder
                sepSpaceString = New System.Text.StringBuilder


                ' Fields 4 up to 4 + numClassifiers - 1 hold the classifier values; the data
                ' columns below start at field 14 whatever numClassifiers is.
                For j = 0 To numClassifiers - 1

                    ' The string field is compared numerically, so it must parse as a number; a
                    ' value equal to -99 is replaced by 1 both in the key and in the stored set
                    ' values.
                    If fields(j + 4) = -99 Then
                        fields(j + 4) = 1
                    End If
                    sb.Append(String.Format("{0} ", fields(j + 4)))
                    ' A Hashtable returns Nothing for a missing key, and appending Nothing adds no
                    ' text, so a value without a name leaves an empty slot between the commas.
                    sepSpaceString.Append(Me.htClassifierValueNames.Item(String.Format("{0}_{1}", j + 1, fields(j + 4))))
                    If j < Me.numClassifiers - 1 Then
                        sepSpaceString.Append(",")
                    End If
                Next

                ' The key has the same "v1 v2 v3" form that BuildClassifierSetsHashTable stores.
                ' An unseen combination gets the next ID, is added to the map at once so later
                ' lines and later files reuse it, and gets one set row plus numClassifiers value
                ' rows.
                If Not Me.htClassifierSets.Contains(Trim(sb.ToString)) Then
                    Me.maxClassifierSetID += 1
                    htClassifierSets.Add(Trim(sb.ToString), Me.maxClassifierSetID)

                    drew2 = dtUserDefd.NewRow
                    ' Column 0 takes the new set ID, column 1 the comma-joined value names, and
                    ' column 2 is set to False.
                    drew2(0) = Me.maxClassifierSetID
                    drew2(1) = sepSpaceString.ToString
                    drew2(2) = False
                    dtUserDefd.Rows.Add(drew2)

                    For k = 0 To Me.numClassifiers - 1
                        drew3 = dtVals.NewRow

                        drew3(0) = Me.maxClassifierSetID
                        ' Classifier numbers are 1-based, matching the "j + 1" used in the name
                        ' lookup.
                        drew3(1) = k + 1


                        drew3(2) = fields(k + 4)

                        dtVals.Rows.Add(drew3)
                    Next
                    ' Column 4 of the indicator row carries the set ID whether it was just created
                    ' or found in the map.
                    drew(4) = Me.maxClassifierSetID

                Else
                    drew(4) = Me.htClassifierSets(Trim(sb.ToString))
                End If

                ' Fields 14 to 23 fill columns 5 to 14 in order.
                drew(5) = fields(14)
                drew(6) = fields(15)
                drew(7) = fields(16)
                drew(8) = fields(17)
                drew(9) = fields(18)
                drew(10) = fields(19)
                drew(11) = fields(20)
                drew(12) = fields(21)
                drew(13) = fields(22)
                drew(14) = fields(23)

                outputTab.Rows.Add(drew)

            End If

            ' Incremented for every line read, including skipped ones, which keeps IDs aligned
            ' with line numbers.
            currentRow += 1
        End While

        Finally
            sr.Close()
        End Try


        Try
            ' Set rows are written first, then their value rows, then the indicator rows that
            ' carry the set IDs; an exception in any Update skips the rest of this block, though
            ' the map already holds the new IDs.
            daUserDefd.Update(dtUserDefd)
            daVals.Update(dtVals)
            daInputInt.Update(outputTab)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Parses distinds.out into tblDistIndicators the same way as the age loader, with 22 fields
    ''' per accepted line, line-number row IDs and set IDs resolved through the shared map.
    ''' </summary>
    Private Sub LoadDistIndicators()
        Dim sqlStatement, outputFilePath As String
        Dim outputTab As New DataTable
        Dim numFields, currentRow As Integer
        Dim sr As System.IO.StreamReader
        Dim fields() As String

        sqlStatement = "SELECT * FROM tblDistIndicators"
        outputFilePath = System.IO.Path.Combine(Options.getInstance("", True).outputFilesPath, "distinds.out")
        numFields = 22

        'Declaration of the data adapters
        Dim daUserDefd As OleDbDataAdapter
        Dim dtUserDefd As New DataTable
        Dim daVals As OleDbDataAdapter
        Dim dtVals As New DataTable
        Dim strHInputInt As String
        Dim cnnHInputInt As OleDbConnection

        Dim cbDist, cbUserDef, cbVals As OleDbCommandBuilder
        strHInputInt = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        cnnHInputInt = New OleDbConnection(strHInputInt)
        'One data adapter per table
        Dim daInputInt As New OleDbDataAdapter(sqlStatement, cnnHInputInt)
        daInputInt.SelectCommand.CommandText = sqlStatement
        daInputInt.SelectCommand.Connection.ConnectionString = strHInputInt
        cbDist = New OleDbCommandBuilder(daInputInt)  'Not sure what this does
        daUserDefd = New OleDbDataAdapter("SELECT * FROM tblUserDefdClassSets", cnnHInputInt)
        daUserDefd.SelectCommand.CommandText = "SELECT * FROM tblUserDefdClassSets"
        daUserDefd.SelectCommand.Connection.ConnectionString = strHInputInt
        cbUserDef = New OleDbCommandBuilder(daUserDefd)
        daVals = New OleDbDataAdapter("SELECT * FROM tblUserDefdClassSetValues", cnnHInputInt)
        daVals.SelectCommand.CommandText = "SELECT * FROM tblUserDefdClassSetValues"
        daVals.SelectCommand.Connection.ConnectionString = strHInputInt
        cbVals = New OleDbCommandBuilder(daVals)


        'Read data from database
        cnnHInputInt.Open()
        Try
            'One Fill per table
            daInputInt.Fill(outputTab)
            daUserDefd.Fill(dtUserDefd)
            daVals.Fill(dtVals)

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        'Read the file
        sr = System.IO.File.OpenText(outputFilePath)
        Try

        currentRow = 1
        Dim drew, drew2, drew3 As DataRow
        Dim j As Integer
        Dim sb As System.Text.StringBuilder
        Dim sepSpaceString As System.Text.StringBuilder
        Dim k As Integer
        Dim sp() As String = {" ", vbTab}
        While sr.Peek <> -1
            'There's a \t in the last column...
            fields = sr.ReadLine.Split(sp, StringSplitOptions.RemoveEmptyEntries)

            If fields.Length = numFields Then
                drew = outputTab.NewRow
                drew(0) = currentRow
                'New order from execution change 4.3
                drew(1) = fields(3)
                ' Columns 1 to 3 take fields 3, 2 and 1, the reverse of the age loader's order.
                drew(2) = fields(2)
                drew(3) = fields(1)

                'Need to deal with the UserDefdClassSetID and UserDefdClassSetValuesID
                sb = New System.Text.StringBuilder
                sepSpaceString = New System.Text.StringBuilder


                ' Classifier values again occupy fields 4 onward, and -99 is treated the same way,
                ' so a combination seen in ageind.out resolves to the same set ID here.
                For j = 0 To numClassifiers - 1

                    If fields(j + 4) = -99 Then
                        fields(j + 4) = 1
                    End If
                    sb.Append(String.Format("{0} ", fields(j + 4)))
                    sepSpaceString.Append(Me.htClassifierValueNames.Item(String.Format("{0}_{1}", j + 1, fields(j + 4))))
                    If j < Me.numClassifiers - 1 Then
                        sepSpaceString.Append(",")
                    End If
                Next

                If Not Me.htClassifierSets.Contains(Trim(sb.ToString)) Then
                    Me.maxClassifierSetID += 1
                    htClassifierSets.Add(Trim(sb.ToString), Me.maxClassifierSetID)

                    drew2 = dtUserDefd.NewRow
                    drew2(0) = Me.maxClassifierSetID
                    drew2(1) = sepSpaceString.ToString
                    drew2(2) = False
                    dtUserDefd.Rows.Add(drew2)

                    For k = 0 To Me.numClassifiers - 1
                        drew3 = dtVals.NewRow

                        drew3(0) = Me.maxClassifierSetID
                        drew3(1) = k + 1


                        drew3(2) = fields(k + 4)

                        dtVals.Rows.Add(drew3)
                    Next
                    drew(4) = Me.maxClassifierSetID

                Else
                    drew(4) = Me.htClassifierSets(Trim(sb.ToString))
                End If

                ' Fields 14 to 21 fill columns 5 to 12.
                drew(5) = fields(14)
                drew(6) = fields(15)
                drew(7) = fields(16)
                drew(8) = fields(17)
                drew(9) = fields(18)
                drew(10) = fields(19)
                drew(11) = fields(20)
                drew(12) = fields(21)
                outputTab.Rows.Add(drew)

            End If
            currentRow += 1
        End While

        Finally
            sr.Close()
        End Try

        Try
            daUserDefd.Update(dtUserDefd)
            daVals.Update(dtVals)
            daInputInt.Update(outputTab)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Parses fluxind.out (61 fields per accepted line) into tblFluxIndicators, merging lines that
    ''' share the same key columns by summing their numeric columns. Rows are held in htFlux until
    ''' the whole file is read and are added to the table only at the end, so a table row is created
    ''' only for each distinct key.
    ''' </summary>
    Private Sub LoadFluxIndicators()
        Dim sqlStatement, outputFilePath As String
        Dim outputTab As New DataTable
        Dim numFields, currentRow As Integer
        Dim sr As System.IO.StreamReader
        Dim fields() As String
        ' Maps the underscore-joined key columns to the first DataRow seen with that key.
        Dim htFlux As New Hashtable
        Dim nullableAttributes As String
        Dim dr, dr2 As DataRow

        sqlStatement = "SELECT * FROM tblFluxIndicators"
        outputFilePath = System.IO.Path.Combine(Options.getInstance("", True).outputFilesPath, "fluxind.out")
        numFields = 61

        'Declaration of the data adapters
        Dim daUserDefd As OleDbDataAdapter
        Dim dtUserDefd As New DataTable
        Dim daVals As OleDbDataAdapter
        Dim dtVals As New DataTable
        Dim strHInputInt As String
        Dim cnnHInputInt As OleDbConnection

        Dim cbDist, cbUserDef, cbVals As OleDbCommandBuilder
        strHInputInt = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        cnnHInputInt = New OleDbConnection(strHInputInt)
        'One data adapter per table
        Dim daInputInt As New OleDbDataAdapter(sqlStatement, cnnHInputInt)
        daInputInt.SelectCommand.CommandText = sqlStatement
        daInputInt.SelectCommand.Connection.ConnectionString = strHInputInt
        cbDist = New OleDbCommandBuilder(daInputInt)  'Not sure what this does
        daUserDefd = New OleDbDataAdapter("SELECT * FROM tblUserDefdClassSets", cnnHInputInt)
        daUserDefd.SelectCommand.CommandText = "SELECT * FROM tblUserDefdClassSets"
        daUserDefd.SelectCommand.Connection.ConnectionString = strHInputInt
        cbUserDef = New OleDbCommandBuilder(daUserDefd)
        daVals = New OleDbDataAdapter("SELECT * FROM tblUserDefdClassSetValues", cnnHInputInt)
        daVals.SelectCommand.CommandText = "SELECT * FROM tblUserDefdClassSetValues"
        daVals.SelectCommand.Connection.ConnectionString = strHInputInt
        cbVals = New OleDbCommandBuilder(daVals)


        cnnHInputInt.Open()
        Try
            'One Fill per table
            daInputInt.Fill(outputTab)
            daUserDefd.Fill(dtUserDefd)
            daVals.Fill(dtVals)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        'Read the file
        sr = System.IO.File.OpenText(outputFilePath)
        Try
        currentRow = 1
        Dim j As Integer
        Dim sb, sb2 As System.Text.StringBuilder
        Dim k As Integer
        Dim sp() As String = {" ", vbTab}
        While sr.Peek <> -1
            fields = sr.ReadLine.Split(sp, StringSplitOptions.RemoveEmptyEntries)

            If fields.Length = numFields Then
                dr = outputTab.NewRow
                ' Column 0 is never assigned here, unlike the age, disturbance and pool loaders,
                ' so its value comes from the table's column default.
                dr(1) = fields(1)
                dr(2) = fields(2)
                dr(3) = fields(3)

                'Need to deal with the UserDefdClassSetID and UserDefdClassSetValuesID
                sb = New System.Text.StringBuilder
                sb2 = New System.Text.StringBuilder


                ' Classifier fields start at 4 and resolve to a set ID exactly as in the other
                ' loaders; the set tables are extended before the merge check.
                For j = 0 To numClassifiers - 1

                    If fields(j + 4) = -99 Then
                        fields(j + 4) = 1
                    End If
                    sb.Append(String.Format("{0} ", fields(j + 4)))
                    sb2.Append(Me.htClassifierValueNames.Item(String.Format("{0}_{1}", j + 1, fields(j + 4))))
                    If j < Me.numClassifiers - 1 Then
                        sb2.Append(",")
                    End If
                Next

                If Not Me.htClassifierSets.Contains(Trim(sb.ToString)) Then
                    Me.maxClassifierSetID += 1
                    htClassifierSets.Add(Trim(sb.ToString), Me.maxClassifierSetID)

                    dr2 = dtUserDefd.NewRow
                    dr2(0) = Me.maxClassifierSetID
                    dr2(1) = sb2.ToString
                    dr2(2) = False
                    dtUserDefd.Rows.Add(dr2)


                    For k = 0 To Me.numClassifiers - 1
                        Dim drew3 As DataRow = dtVals.NewRow

                        drew3(0) = Me.maxClassifierSetID
                        drew3(1) = k + 1


                        drew3(2) = fields(k + 4)

                        dtVals.Rows.Add(drew3)
                    Next
                    'FIXED - refers to the change described in execution change 3.4
                    dr(4) = Me.maxClassifierSetID

                Else
                    'FIXED - refers to the change described in execution change 3.4
                    dr(4) = Me.htClassifierSets(Trim(sb.ToString))
                End If

                ' CDbl parses with the current culture, so the file's decimal separator must match
                ' it; numeric cells are stored as Double so the += below adds numbers.
                dr(5) = CDbl(fields(20))
                dr(6) = CDbl(fields(21))
                dr(7) = CDbl(fields(22))
                dr(8) = CDbl(fields(23))
                dr(9) = CDbl(fields(24))
                dr(10) = CDbl(fields(25))
                dr(11) = CDbl(fields(26))
                dr(12) = CDbl(fields(27))
                dr(13) = CDbl(fields(28))
                dr(14) = CDbl(fields(29))
                dr(15) = CDbl(fields(30))
                dr(16) = CDbl(fields(31))
                dr(17) = CDbl(fields(32))
                dr(18) = CDbl(fields(33))
                dr(19) = CDbl(fields(34))
                dr(20) = CDbl(fields(35))
                dr(21) = CDbl(fields(36))
                dr(22) = CDbl(fields(37))
                dr(23) = CDbl(fields(38))
                dr(24) = CDbl(fields(39))
                dr(25) = CDbl(fields(40))
                dr(26) = CDbl(fields(41))
                dr(27) = CDbl(fields(42))
                dr(28) = CDbl(fields(43))
                dr(29) = CDbl(fields(44))
                dr(30) = CDbl(fields(45))
                dr(31) = CDbl(fields(46))
                dr(32) = CDbl(fields(47))
                dr(33) = CDbl(fields(48))
                dr(34) = CDbl(fields(49))
                dr(35) = CDbl(fields(50))
                dr(36) = CDbl(fields(51))
                dr(37) = CDbl(fields(52))
                dr(38) = CDbl(fields(53))
                dr(39) = CDbl(fields(54))
                ' Fields 14 to 19 go into columns 40 to 45 as text; together with columns 1 to 4
                ' they form the merge key.
                dr(40) = fields(14)
                dr(41) = fields(15)
                dr(42) = fields(16)
                dr(43) = fields(17)
                dr(44) = fields(18)
                dr(45) = fields(19)
                dr(46) = CDbl(fields(55))
                dr(47) = CDbl(fields(56))
                dr(48) = CDbl(fields(57))
                dr(49) = CDbl(fields(58))
                dr(50) = CDbl(fields(59))
                dr(51) = CDbl(fields(60))
                ' Columns 52 and 53 are computed only when field 2 is zero, otherwise set to 0.
                ' Example: fields 32, 36, 37, 38 and 39 of 1, 2, 0, 0 and 1 give column 52 = 4;
                ' fields 33, 40 and 41 of 3, 1 and 1 give column 53 = 5.
                If CDbl(fields(2)) = 0 Then
                    dr(52) = CDbl(fields(32)) + CDbl(fields(36)) + CDbl(fields(37)) + CDbl(fields(38)) + CDbl(fields(39))
                    dr(53) = CDbl(fields(33)) + CDbl(fields(40)) + CDbl(fields(41))
                Else
                    dr(52) = 0
                    dr(53) = 0
                End If

                ' Two lines merge only when all ten key values print the same way, including the
                ' resolved set ID in dr(4).
                nullableAttributes = String.Format("{0}_{1}_{2}_{3}_{4}_{5}_{6}_{7}_{8}_{9}", dr(1), dr(2), dr(3), dr(4), dr(40), dr(41), dr(42), dr(43), dr(44), dr(45))
                If Not htFlux.Contains(nullableAttributes) Then
                    ' The row is stored but not yet added to outputTab; it is added after the
                    ' whole file has been read.
                    htFlux.Add(nullableAttributes, dr)
                Else
                    dr2 = outputTab.NewRow
                    ' The freshly created row is discarded and dr2 points at the stored row, so
                    ' the sums update that row in place.
                    dr2 = CType(htFlux.Item(nullableAttributes), DataRow)
                    ' Columns 5–39, 46–51 and 52–53 are summed into the first row; the key columns
                    ' keep the first row's values. Example: two lines with field
                    ' 20 of 1.5 and 2.5 leave column 5 at 4.0.
                    dr2(5) += CDbl(fields(20))
                    dr2(6) += CDbl(fields(21))
                    dr2(7) += CDbl(fields(22))
                    dr2(8) += CDbl(fields(23))
                    dr2(9) += CDbl(fields(24))
                    dr2(10) += CDbl(fields(25))
                    dr2(11) += CDbl(fields(26))
                    dr2(12) += CDbl(fields(27))
                    dr2(13) += CDbl(fields(28))
                    dr2(14) += CDbl(fields(29))
                    dr2(15) += CDbl(fields(30))
                    dr2(16) += CDbl(fields(31))
                    dr2(17) += CDbl(fields(32))
                    dr2(18) += CDbl(fields(33))
                    dr2(19) += CDbl(fields(34))
                    dr2(20) += CDbl(fields(35))
                    dr2(21) += CDbl(fields(36))
                    dr2(22) += CDbl(fields(37))
                    dr2(23) += CDbl(fields(38))
                    dr2(24) += CDbl(fields(39))
                    dr2(25) += CDbl(fields(40))
                    dr2(26) += CDbl(fields(41))
                    dr2(27) += CDbl(fields(42))
                    dr2(28) += CDbl(fields(43))
                    dr2(29) += CDbl(fields(44))
                    dr2(30) += CDbl(fields(45))
                    dr2(31) += CDbl(fields(46))
                    dr2(32) += CDbl(fields(47))
                    dr2(33) += CDbl(fields(48))
                    dr2(34) += CDbl(fields(49))
                    dr2(35) += CDbl(fields(50))
                    dr2(36) += CDbl(fields(51))
                    dr2(37) += CDbl(fields(52))
                    dr2(38) += CDbl(fields(53))
                    dr2(39) += CDbl(fields(54))
                    dr2(46) += CDbl(fields(55))
                    dr2(47) += CDbl(fields(56))
                    dr2(48) += CDbl(fields(57))
                    dr2(49) += CDbl(fields(58))
                    dr2(50) += CDbl(fields(59))
                    dr2(51) += CDbl(fields(60))
                    ' The computed columns are summed using this line's dr values, which are 0
                    ' when field 2 was not zero.
                    dr2(52) += dr(52)
                    dr2(53) += dr(53)

                End If
            End If
            currentRow += 1
        End While

        ' Rows are added in Hashtable enumeration order, not file order. This runs inside the Try,
        ' so if reading fails partway, none of the merged rows reach outputTab.
        For Each o As Object In htFlux.Values
            outputTab.Rows.Add(CType(o, DataRow))
        Next
        Finally
            sr.Close()
        End Try

        Try
            daUserDefd.Update(dtUserDefd)
            daVals.Update(dtVals)
            daInputInt.Update(outputTab)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Parses poolind.out (44 fields per accepted line) into tblPoolIndicators with line-number row
    ''' IDs and set IDs from the shared map. Its layout differs from the other loaders: classifier
    ''' values start at field 3 and the set ID goes to column 3.
    ''' </summary>
    Private Sub LoadPoolIndicators()

        Dim sqlStatement, outputFilePath As String
        Dim outputTab As New DataTable
        Dim numFields, currentRow As Integer
        Dim sr As System.IO.StreamReader
        Dim fields() As String
        sqlStatement = "SELECT * FROM tblPoolIndicators"
        outputFilePath = System.IO.Path.Combine(Options.getInstance("", True).outputFilesPath, "poolind.out")
        numFields = 44
        'Declaration of the data adapters
        Dim daUserDefd As OleDbDataAdapter
        Dim dtUserDefd As New DataTable
        Dim daVals As OleDbDataAdapter
        Dim dtVals As New DataTable
        Dim strHInputInt As String
        Dim cnnHInputInt As OleDbConnection

        Dim cbDist, cbUserDef, cbVals As OleDbCommandBuilder
        strHInputInt = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        cnnHInputInt = New OleDbConnection(strHInputInt)
        'One data adapter per table
        Dim daInputInt As New OleDbDataAdapter(sqlStatement, cnnHInputInt)
        daInputInt.SelectCommand.CommandText = sqlStatement
        daInputInt.SelectCommand.Connection.ConnectionString = strHInputInt
        cbDist = New OleDbCommandBuilder(daInputInt)  'Not sure what this does
        daUserDefd = New OleDbDataAdapter("SELECT * FROM tblUserDefdClassSets", cnnHInputInt)
        daUserDefd.SelectCommand.CommandText = "SELECT * FROM tblUserDefdClassSets"
        daUserDefd.SelectCommand.Connection.ConnectionString = strHInputInt
        cbUserDef = New OleDbCommandBuilder(daUserDefd)
        daVals = New OleDbDataAdapter("SELECT * FROM tblUserDefdClassSetValues", cnnHInputInt)
        daVals.SelectCommand.CommandText = "SELECT * FROM tblUserDefdClassSetValues"
        daVals.SelectCommand.Connection.ConnectionString = strHInputInt
        cbVals = New OleDbCommandBuilder(daVals)


        'Read data from database
        cnnHInputInt.Open()
        Try
            'One Fill per table
            daInputInt.Fill(outputTab)
            daUserDefd.Fill(dtUserDefd)
            daVals.Fill(dtVals)

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        'Read the file
        sr = System.IO.File.OpenText(outputFilePath)
        Try
        currentRow = 1
        Dim drew, drew2, drew3 As DataRow
        Dim j As Integer
        Dim sb As System.Text.StringBuilder
        Dim sepSpaceString As System.Text.StringBuilder
        Dim k As Integer
        Dim sp() As String = {" ", vbTab}
        While sr.Peek <> -1

            fields = sr.ReadLine.Split(sp, StringSplitOptions.RemoveEmptyEntries)

            If fields.Length = numFields Then
                drew = outputTab.NewRow
                ' As in the age loader, row IDs count every physical line, loaded or skipped.
                drew(0) = currentRow
                'This version accommodates the change required in execution change 3.4
                drew(1) = fields(1)
                drew(2) = fields(2)

                'Need to deal with the UserDefdClassSetID and UserDefdClassSetValuesID
                sb = New System.Text.StringBuilder
                sepSpaceString = New System.Text.StringBuilder


                For j = 0 To numClassifiers - 1

                    ' Classifier values here begin at field 3, one position earlier than in the
                    ' age, disturbance and flux files; -99 is still replaced by 1.
                    If fields(j + 3) = -99 Then
                        fields(j + 3) = 1
                    End If
                    sb.Append(String.Format("{0} ", fields(j + 3)))
                    sepSpaceString.Append(Me.htClassifierValueNames.Item(String.Format("{0}_{1}", j + 1, fields(j + 3))))
                    If j < Me.numClassifiers - 1 Then
                        sepSpaceString.Append(",")
                    End If
                Next

                If Not Me.htClassifierSets.Contains(Trim(sb.ToString)) Then
                    Me.maxClassifierSetID += 1
                    htClassifierSets.Add(Trim(sb.ToString), Me.maxClassifierSetID)

                    drew2 = dtUserDefd.NewRow
                    drew2(0) = Me.maxClassifierSetID
                    drew2(1) = sepSpaceString.ToString
                    drew2(2) = False
                    dtUserDefd.Rows.Add(drew2)

                    For k = 0 To Me.numClassifiers - 1
                        drew3 = dtVals.NewRow

                        drew3(0) = Me.maxClassifierSetID
                        drew3(1) = k + 1


                        drew3(2) = fields(k + 3)

                        dtVals.Rows.Add(drew3)
                    Next
                    'FIXED: This change accommodates change 3.4
                    drew(3) = Me.maxClassifierSetID

                Else
                    'FIXED: This change accommodates change 3.4
                    drew(3) = Me.htClassifierSets(Trim(sb.ToString))
                End If

                ' Fields 31 to 43 come first, in columns 4 to 16, and fields 13 to 30 follow in
                ' columns 17 to 34, so the table order differs from the file order.
                drew(4) = fields(31)
                drew(5) = fields(32)
                drew(6) = fields(33)
                drew(7) = fields(34)
                drew(8) = fields(35)
                drew(9) = fields(36)
                drew(10) = fields(37)
                drew(11) = fields(38)
                drew(12) = fields(39)
                drew(13) = fields(40)
                drew(14) = fields(41)
                drew(15) = fields(42)
                drew(16) = fields(43)
                drew(17) = fields(13)
                drew(18) = fields(14)
                drew(19) = fields(15)
                drew(20) = fields(16)
                drew(21) = fields(17)
                drew(22) = fields(18)
                drew(23) = fields(19)
                drew(24) = fields(20)
                drew(25) = fields(21)
                drew(26) = fields(22)
                drew(27) = fields(23)
                drew(28) = fields(24)
                drew(29) = fields(25)
                drew(30) = fields(26)
                drew(31) = fields(27)
                drew(32) = fields(28)
                drew(33) = fields(29)
                drew(34) = fields(30)

                outputTab.Rows.Add(drew)

            End If
            currentRow += 1
        End While

        Finally
            sr.Close()
        End Try

        Try
            ' Same order as the other loaders: set rows, value rows, then indicator rows.
            daUserDefd.Update(dtUserDefd)
            daVals.Update(dtVals)
            daInputInt.Update(outputTab)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Loads nodist.fil into tblDistNotRealized. It uses no classifier lookup and no row counter:
    ''' every line with exactly five tokens becomes one row.
    ''' </summary>
    Private Sub LoadDistNoRealized()
        Dim sqlStatement, outputFilePath As String


        Dim outputTab As New DataTable
        Dim numFields As Integer
        Dim sr As System.IO.StreamReader
        Dim fields() As String


        sqlStatement = "SELECT * FROM tblDistNotRealized"
        outputFilePath = System.IO.Path.Combine(Options.getInstance("", True).outputFilesPath, "nodist.fil")
        numFields = 5


        'Declaration of the data adapters
        Dim strHInputInt As String
        Dim cnnHInputInt As OleDbConnection

        Dim cbDist As OleDbCommandBuilder
        strHInputInt = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        cnnHInputInt = New OleDbConnection(strHInputInt)
        'One data adapter per table
        Dim daInputInt As New OleDbDataAdapter(sqlStatement, cnnHInputInt)
        daInputInt.SelectCommand.CommandText = sqlStatement
        daInputInt.SelectCommand.Connection.ConnectionString = strHInputInt
        cbDist = New OleDbCommandBuilder(daInputInt)  'Not sure what this does

        'Read data from database
        cnnHInputInt.Open()
        Try
            'One Fill per table
            daInputInt.Fill(outputTab)

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        'Read the file
        sr = System.IO.File.OpenText(outputFilePath)
        Try

        Dim drew As DataRow
        Dim sp() As String = {" ", vbTab}
        While sr.Peek <> -1

            'There's a \t in the last column...
            fields = sr.ReadLine.Split(sp, StringSplitOptions.RemoveEmptyEntries)

            If fields.Length = numFields Then
                drew = outputTab.NewRow
                ' Field 0 is not stored; fields 1 to 4 fill columns 0 to 3.
                drew(0) = fields(1)
                drew(1) = fields(2)
                drew(2) = fields(3)
                drew(3) = fields(4)


                outputTab.Rows.Add(drew)

            End If
        End While

        Finally
            sr.Close()
        End Try

        Try
            ' Inserts every accepted line; nothing is merged or deduplicated.
            daInputInt.Update(outputTab)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Loads NIROutput.txt into tblNIRSpecialOutput. Each line with exactly 30 tokens becomes a
    ''' row, with no classifier lookup.
    ''' </summary>
    Private Sub LoadNIRSpecialOutput()
        Dim sqlStatement, outputFilePath As String


        Dim outputTab As New DataTable
        Dim numFields As Integer
        Dim sr As System.IO.StreamReader
        Dim fields() As String


        sqlStatement = "SELECT * FROM tblNIRSpecialOutput"
        outputFilePath = System.IO.Path.Combine(Options.getInstance("", True).outputFilesPath, "NIROutput.txt")
        numFields = 30

        'Declaration of the data adapters
        Dim strHInputInt As String
        Dim cnnHInputInt As OleDbConnection

        Dim cbDist As OleDbCommandBuilder
        strHInputInt = String.Format("Provider=Microsoft.Jet.OLEDB.4.0; Data Source='{0}';", Options.getInstance("", True).resultsDBNameAndPath)
        cnnHInputInt = New OleDbConnection(strHInputInt)
        'One data adapter per table
        Dim daInputInt As New OleDbDataAdapter(sqlStatement, cnnHInputInt)
        daInputInt.SelectCommand.CommandText = sqlStatement
        daInputInt.SelectCommand.Connection.ConnectionString = strHInputInt
        cbDist = New OleDbCommandBuilder(daInputInt)  'Not sure what this does

        'Read data from database
        cnnHInputInt.Open()
        Try
            'One Fill per table
            daInputInt.Fill(outputTab)

        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
        cnnHInputInt.Close()

        'Read the file
        sr = System.IO.File.OpenText(outputFilePath)
        Try

        Dim drew As DataRow
        Dim sp() As String = {" ", vbTab}
        While sr.Peek <> -1

            'There's a \t in the last column...
            fields = sr.ReadLine.Split(sp, StringSplitOptions.RemoveEmptyEntries)

            If fields.Length = numFields Then
                drew = outputTab.NewRow
                ' Every field is shifted one column right: field 0 goes to column 1 and field 29
                ' to column 30, while column 0 is left to its default.
                drew(1) = fields(0)
                drew(2) = fields(1)
                drew(3) = fields(2)
                drew(4) = fields(3)
                drew(5) = fields(4)
                drew(6) = fields(5)
                drew(7) = fields(6)
                drew(8) = fields(7)
                drew(9) = fields(8)
                drew(10) = fields(9)
                drew(11) = fields(10)
                drew(12) = fields(11)
                drew(13) = fields(12)
                drew(14) = fields(13)
                drew(15) = fields(14)
                drew(16) = fields(15)
                drew(17) = fields(16)
                drew(18) = fields(17)
                drew(19) = fields(18)
                drew(20) = fields(19)
                drew(21) = fields(20)
                drew(22) = fields(21)
                drew(23) = fields(22)
                drew(24) = fields(23)
                drew(25) = fields(24)
                drew(26) = fields(25)
                drew(27) = fields(26)
                drew(28) = fields(27)
                drew(29) = fields(28)
                drew(30) = fields(29)
                outputTab.Rows.Add(drew)

            End If
        End While

        Finally
            sr.Close()
        End Try

        Try
            ' The last write of the load; an error here is printed and doLoad returns normally.
            daInputInt.Update(outputTab)
        Catch ex As Exception
            Console.WriteLine(ex.ToString)
        End Try
    End Sub


End Class
