' Writes plain-text input files into _workingDirectory from tables that getTable loads by name
' into the shared DataSet ds. The files are the province/TSA list, biomass-to-carbon multipliers,
' root ratios, climate change distribution, climate series, per-TSA inventory files and
' disturbance sensitivities. Each method fills named tables, formats their rows as space-separated
' lines, then logs and rethrows on failure so the caller stops. The disturbance methods also read
' class-level maxDistGroupID, maxDistTypeID, SPUs and DistGroupLookupByInputDBDGID, which must
' hold values before either runs. Both write distsens.fil, so whichever runs last decides its
' content.
Imports System.IO
Imports System.Data.OleDb
Imports [Global]

Partial Public Class CommonInputFiles
    Inherits BaseRetriever


    ''' <summary>
    ''' Builds prov.txt with one line per admin row: the ID, then "TSA" and the ID zero-padded to
    ''' three digits. For example 7 gives "7 TSA007", 42 gives "42 TSA042" and 123 gives "123
    ''' TSA123".
    ''' </summary>
    Private Sub createProvTxt()

        Dim strProv As New System.Text.StringBuilder
        Try
            ' A query failure is logged and the log window is shown, then the exception is
            ' rethrown, so no file is created.
            getTable("tblAdminIDndName", qryStrings.qryProvTXT._qryAdminIDandName, -999)
        Catch ex As Exception
            Logger.Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorRetrievingInfo"), StringUtilities.GetStringResource("TRERetrAdminBoundary")), Logger.EnumModule.LogIcons.Error)
            Logger.Log.Show(Nothing)
            Throw ex
        End Try
        Try
            Using fProv As StreamWriter = New System.IO.StreamWriter(Path.Combine(_workingDirectory, "prov.txt"), False)
            ' initTSA001.txt is opened only to create or truncate it; nothing is ever written to
            ' it, so it ends up empty.
            Using fTsa001 As StreamWriter = New System.IO.StreamWriter(Path.Combine(_workingDirectory, "initTSA001.txt"), False)
            For Each row In ds.Tables("tblAdminIDndName").Rows
                Dim idToChar As Integer = CType(row.Item(0), Integer)
                If idToChar < 10 Then
                    strProv.AppendFormat("{0} TSA{1}" & vbCrLf, CType(row.Item(0), Integer), "00" & CType(CType(row.Item(0), Integer), String))
                ElseIf idToChar >= 10 AndAlso idToChar <= 99 Then
                    strProv.AppendFormat("{0} TSA{1}" & vbCrLf, CType(row.Item(0), Integer), "0" & CType(CType(row.Item(0), Integer), String))
                Else
                    strProv.AppendFormat("{0} TSA{1}" & vbCrLf, CType(row.Item(0), Integer), CType(row.Item(0), Integer))
                End If
            Next
            If Not fProv Is Nothing Then

                fProv.Write(strProv.ToString)
                ' Clears the builder after its text has been written.
                strProv.Length = 0
                fProv.Flush()
                fProv.Close()
                fTsa001.Flush()
                fTsa001.Close()
                ' Returning inside the Using blocks still disposes both writers.
                Return
            Else
                Throw New IOException
            End If
            End Using
            End Using
        Catch ex As Exception
            Logger.Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorCreatingFile"), StringUtilities.GetStringResource("TRERetrAdminBoundary")), Logger.EnumModule.LogIcons.Error)
            Logger.Log.WriteLine(ex.Message, Logger.EnumModule.LogIcons.Error)
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Writes bioToC.dat with one multiplier per row for the given conversion scenario, taken from
    ''' the fourth column of the query result.
    ''' </summary>
    Private Sub createBioToc(ByVal BiomassConversionID As Integer)
        Dim iBio As Double
        Try
            ds.Tables.Add(New DataTable("temp"))
            ' strQuery is appended to, not reset, so it must be empty on entry or its earlier text
            ' becomes part of this command.
            _cm = New OleDbCommand(strQuery.AppendFormat("{0} WHERE RunBiomassConversionScenarioID ={1}", _qryBioToC, BiomassConversionID).ToString, _cn)
            _da = New OleDbDataAdapter(_cm)
            Using fBioToC As StreamWriter = New System.IO.StreamWriter(Path.Combine(_workingDirectory, "bioToC.dat"), False)
            _da.Fill(ds, "temp")
            For Each row In ds.Tables("temp").Rows
                ' The "#.0" format keeps one decimal and drops a lone leading zero: 2 gives "2.0",
                ' 12.34 gives "12.3" and 0.5 gives ".5".
                iBio = CType(row.Item(3), Double)
                fBioToC.WriteLine(iBio.ToString("#.0"))
            Next
            fBioToC.Close()
            End Using
            ds.Tables.Remove("temp")

        Catch ex As Exception
            Logger.Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorCreating"), StringUtilities.GetStringResource("TRERetrBiomassToCarbonConversionMult")), Logger.EnumModule.LogIcons.Error)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
            Logger.Log.Show(Nothing)
            Throw ex
        Finally
            ' Removing "temp" here when a failure skipped the removal above keeps the next Add of
            ' "temp" from failing on a duplicate table name.
            If ds.Tables.Contains("temp") Then ds.Tables.Remove("temp")
        End Try
    End Sub

    ''' <summary>
    ''' Writes bioratio.dat with one block per SPU. If the scenario has root-ratio rows, each SPU
    ''' block is built from its own pair of rows; otherwise each block is built from the SPU ID
    ''' alone.
    ''' </summary>
    Private Sub createBioRatio(ByVal BiomassConversionScenarioID As Integer)
        Try
            getTable("tblRootRatio", "SELECT * FROM tblRootRatio WHERE RunBiomassConversionScenarioID = " & BiomassConversionScenarioID.ToString, -999)
            Using fBioRatio As StreamWriter = New System.IO.StreamWriter(Path.Combine(_workingDirectory, "bioratio.dat"), False)
            getTable("tblSPUs", qryStrings.qryReclass.strSPUs, -999)
            ' ds.Tables returns Nothing for a name it lacks, so both a missing table and an empty
            ' one fall through to the per-SPU path without rows.
            If Not ds.Tables("tblRootRatio") Is Nothing AndAlso ds.Tables("tblRootRatio").Rows.Count > 0 Then
                For Each row In ds.Tables("tblSPUs").Rows
                    Dim aDRs As DataRow()
                    Dim SPUID As Integer = CType(row.Item(0), Integer)
                    ' Sorting by ForestTypeID ascending hands the two rows to Bioratio_Below in a
                    ' fixed order.
                    aDRs = ds.Tables("tblRootRatio").Select("SPUID = " & SPUID.ToString, "ForestTypeID asc")
                    ' Any SPU with zero, one or three or more rows aborts the whole file, leaving
                    ' only the blocks of the SPUs written before it.
                    If aDRs.Length <> 2 Then Throw New Exception("Data error in tblRootRatio")
                    Dim bioRatio As Bioratio_Below = New Bioratio_Below(SPUID, aDRs)
                    If Not fBioRatio Is Nothing Then
                        fBioRatio.Write(bioRatio.strBioratio)
                    Else
                        Throw New IOException
                    End If
                Next
            Else
                For Each row In ds.Tables("tblSPUs").Rows
                    Dim bioRatio As Bioratio_Below
                    bioRatio = New Bioratio_Below(CType(row.Item(0), Integer))
                    If Not fBioRatio Is Nothing Then
                        fBioRatio.Write(bioRatio.strBioratio)
                    Else
                        Throw New IOException
                    End If
                Next
            End If

            If Not fBioRatio Is Nothing Then
                fBioRatio.Flush()
                fBioRatio.Close()
                Return
            Else
                Throw New IOException
            End If
            End Using
        Catch ex As Exception
            Logger.Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorCreatingFile"), StringUtilities.GetStringResource("TRERetrBiomassRatiosInfo")), Logger.EnumModule.LogIcons.Error)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
            Logger.Log.Show(Nothing)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Writes ccdist.inf from the first row only. The layout is columns 10 and 9, then 2, 1, 4, 3,
    ''' then 6, 5, 8, 7, each pair in reversed order.
    ''' </summary>
    Private Sub createCCDist(ByVal RunClimateScenarioID As Integer)
        Dim strccdist As New System.Text.StringBuilder
        Try
            ds.Tables.Add(New DataTable("temp"))
            ' The scenario ID and the closing "))" are appended to the query prefix to complete
            ' it.
            getTable("tblCCDist", qryStrings.qryCCDIST._qryCCDIST & RunClimateScenarioID & "))", -999)
            Dim fccdist As StreamWriter = New System.IO.StreamWriter(Path.Combine(_workingDirectory, "ccdist.inf"), False)
            ' An empty result makes Rows(0) throw, which is logged and rethrown below.
            row = ds.Tables("tblCCDist").Rows(0)
            strccdist.AppendFormat("{0} {1}" & vbCrLf, row.Item(10), row.Item(9))
            strccdist.AppendFormat("{0} {1} {2} {3}" & vbCrLf, row.Item(2), row.Item(1), row.Item(4), row.Item(3))
            strccdist.AppendFormat("{0} {1} {2} {3}" & vbCrLf, row.Item(6), row.Item(5), row.Item(8), row.Item(7))
            fccdist.Write(strccdist.ToString)
            fccdist.Close()
            ds.Tables.Remove("temp")

        Catch ex As Exception
            Logger.Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorCreatingFile"), StringUtilities.GetStringResource("TRERetrClimateChangeSensitivyMult")), Logger.EnumModule.LogIcons.Error)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
            Logger.Log.Show(Nothing)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Writes climate.inf: a title line, a fixed parameter line, then four numbers per row of the
    ''' scenario's climate query.
    ''' </summary>
    Private Sub createClimate(ByVal ClimateScenarioID As Integer)
        ' Written verbatim as the second line of the file.
        Dim strTmp As String = "1       0       3       0       0       100    42     1" & vbCrLf
        Dim str As String
        Try
            ' Resets the shared query builder that createBioToc appends to.
            strQuery = New System.Text.StringBuilder
            getTable("tblClimate", qryStrings.qryClimate._qryClimate1 & ClimateScenarioID.ToString & qryStrings.qryClimate._qryClimate2, -999)
            Dim fclimate As StreamWriter = New System.IO.StreamWriter(Path.Combine(_workingDirectory, "climate.inf"), False)
            fclimate.Write("Climate.inf" & vbCrLf)
            fclimate.Write(strTmp)
            str = ""
            For Each row In ds.Tables("tblClimate").Rows
                ' "#0.####" keeps up to four decimals and at least one integer digit: 3.14159
                ' gives "3.1416", 0 gives "0" and -2.5 gives "-2.5".
                fclimate.Write(CType(row.Item(0), Double).ToString("#0.####") & " " & CType(row.Item(1), Double).ToString("#0.####") _
                & " " & CType(row.Item(2), Double).ToString("#0.####") & " " & CType(row.Item(3), Double).ToString("#0.####") & vbCrLf)
            Next
            fclimate.Close()
        Catch ex As Exception
            Logger.Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorCreatingFile"), StringUtilities.GetStringResource("TRERetrClimateTempAndPrecipInfo")), Logger.EnumModule.LogIcons.Error)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
            Logger.Log.Show(Nothing)
            Throw ex
        End Try

    End Sub

    ''' <summary>
    ''' Checks that the inventory IDs and areas produced by the queries match tblInventory exactly,
    ''' then writes one TSA###.out file per TSA from the forested base rows.
    ''' </summary>
    Private Sub createInventory(ByVal RunGrowthScenarioID As Integer, ByVal RunDMScenarioID As Integer, ByVal StandInitID As Integer)
        ' makelist.inf
        'tsaXXX.out

        Dim numAgeClasses As Integer
        Dim dmIDByCd As Hashtable
        Dim prevTSAID As Integer

        'MakeList is producing both spatial and non spatial init results.
        Dim IsSpatial As Boolean = GeneratedDataset.InventoryForm.IsSpatial()

        'GC version 1.2.1 requires sorting order by TSAID
        getTable("tblProvBaseData", String.Format(qryStrings.qryProvTXT.qryMakelistInventory, StandInitID), -999)


        'We will do the minium checking needed. Check that the sum of forest areas from tblInventory is the same as the sum of areas from the output from the million / million+ query.  We have to do thi since there are some forest type / inventory groups that did not contain any data for the defined geographic unit.
        Dim currentForestTypeID As Integer
        ' This dictionary is used as a set; Add throws if tblInventory holds the same InventoryID
        ' twice.
        Dim InventoryIDsFromTblInventory As New Dictionary(Of Integer, Integer)
        Dim forestedInventoryArea As Double = 0
        getTable("tblInventory", "SELECT * FROM tblInventory", -999)
        For Each aRow As DataRow In ds.Tables("tblInventory").Rows
            currentForestTypeID = Convert.ToInt32(aRow.Item("InventoryID"))
            ' Sums Area over every tblInventory row, not only the forested ones, for comparison
            ' with the query totals.
            forestedInventoryArea += Convert.ToDouble(aRow.Item("Area"))
            InventoryIDsFromTblInventory.Add(currentForestTypeID, currentForestTypeID)
        Next

        getTable("qryMakelistNonForestVerification", String.Format(qryStrings.qryProvTXT.qryMakelistNonForestVerification, StandInitID), -999)
        Dim InventoryIDsFromQueries As New Dictionary(Of Integer, Integer)
        Dim queriesArea As Double = 0

        Dim inventoryID As Integer
        Dim atRow As DataRow
        If Not ds.Tables("qryMakelistNonForestVerification") Is Nothing Then
            For Each atRow In ds.Tables("qryMakelistNonForestVerification").Rows
                inventoryID = Convert.ToInt32(atRow.Item("InventoryID"))
                queriesArea += Convert.ToDouble(atRow.Item("Area"))
                ' Add throws here as well if the non-forest query repeats an InventoryID.
                InventoryIDsFromQueries.Add(inventoryID, inventoryID)
            Next
        End If

        If Not ds.Tables("tblProvBaseData") Is Nothing Then
            For Each atRow In ds.Tables("tblProvBaseData").Rows
                inventoryID = Convert.ToInt32(atRow.Item("InventoryID"))
                queriesArea += Convert.ToDouble(atRow.Item("Area"))

                ' An ID already collected from the non-forest rows or from an earlier forested row
                ' stops the run.
                If InventoryIDsFromQueries.ContainsKey(inventoryID) = True Then
                    ' inventory group sets are not unique, and there are areas which are forested and non forested for example bogs and swamps
                    Logger.Log.WriteLine("Inventory ID " & inventoryID & " found in both forested inventory groups, and the non forested inventory groups", Logger.EnumModule.LogIcons.ImportantInformation)
                    Throw New Exception("Inventory ID " & inventoryID & " found in both forested inventory groups, and the non forested inventory groups")
                Else
                    InventoryIDsFromQueries.Add(inventoryID, inventoryID)
                End If
            Next
        End If

        Dim throwException As Boolean = False
        For Each item As KeyValuePair(Of Integer, Integer) In InventoryIDsFromQueries
            If InventoryIDsFromTblInventory.ContainsKey(item.Key) = True Then
                InventoryIDsFromTblInventory.Remove(item.Key)
            Else
                Logger.Log.WriteLine("Inventory ID " & item.Key & " found in inventory groups but not in tblInventory", Logger.EnumModule.LogIcons.ImportantInformation)
                throwException = True
            End If
        Next
        If InventoryIDsFromTblInventory.Count <> 0 Then
            For Each aKey As Integer In InventoryIDsFromTblInventory.Keys
                Logger.Log.WriteLine("Inventory ID " & aKey & " found in tblInventory but not in queries", Logger.EnumModule.LogIcons.ImportantInformation)
            Next
            Throw New Exception("Inventory IDs found in tblInventory but not in queries")
        End If
        If throwException Then
            Throw New Exception("Inventory IDs found in inventory groups but not in tblInventory")
        End If

        ' The absolute tolerance is 0.001 area units; for example 1000.0005 against 1000 passes.
        If Math.Abs(queriesArea - forestedInventoryArea) > 0.001 Then
            Throw New Exception("Area from Abs(TotalAreaFromQueries - TotalAreaFromTblInventory) is greater than 0.1")
        End If


        Dim sbAttributeHeader As New System.Text.StringBuilder
        Dim sbTsa00x As New System.Text.StringBuilder
        Dim SPUID As Integer = 1
        Dim BaldID As Integer = 1
        Dim InventoryFromID As Integer = 1
        Dim InventoryToID As Integer = 1
        Dim f As StreamWriter

        Try
            getTable(DbXmlUtilities.DBName.TBL_AGE_CLASSES, qryStrings.qryGCStrings._qryAgeClassInt, -999)
            ' The age class count is read from the first cell of the first row.
            numAgeClasses = CType(ds.Tables(DbXmlUtilities.DBName.TBL_AGE_CLASSES).Rows(0).Item(0), Integer)

            sbTsa00x.Length = 0
            dmIDByCd = New Hashtable
            getTable("tblDMIDsBySPU", qryStrings.qryDSM.qryMakelistDMID1 & RunDMScenarioID.ToString & qryStrings.qryDSM.qryMakelistDMID2, -999)

            ' Maps a "ForestType-code" key to the ID in column 0; for example a row (17, 3, 2)
            ' maps "3-2" to 17. Add throws on a repeated key.
            For Each row In ds.Tables("tblDMIDsBySPU").Rows
                dmIDByCd.Add(sbTsa00x.AppendFormat("{0}-{1}", row.Item(1), row.Item(2)).ToString, row.Item(0))
                sbTsa00x.Length = 0
            Next
            prevTSAID = 0

            getTable("tblAgeClass", "select * from tblAgeClass", -999)

            ' These are column positions in tblProvBaseData; this method reads only ForestType,
            ' TSAID, HexSys, LSEForest and Bryce, and passes the whole row on to Prov.
            Dim AgeID As Integer = 0
            Dim InventoryIDIndex As Integer = 1
            Dim ForestType As Integer = 2
            Dim TSAID As Integer = 3
            Dim QuadSys As Integer = 4
            Dim HexSys As Integer = 5
            Dim Section As Integer = 6
            Dim QuarterSection As Integer = 7
            Dim SubSection As Integer = 8
            Dim NTEMS As Integer = 9
            Dim Line As Integer = 10
            Dim LSEAll As Integer = 11
            Dim LSEForest As Integer = 12
            Dim Bryce As Integer = 13
            Dim strPCommand As String = ""

            ' Rows must arrive grouped by TSAID, because every change of TSAID flushes the
            ' buffered text to the current file and opens a new one without appending. A TSAID
            ' that came back later would overwrite its earlier file.
            For Each rowProvBase As DataRow In ds.Tables("tblProvBaseData").Rows

                ' prevTSAID starts at 0, so the first row opens a file unless its TSAID is 0.
                If prevTSAID <> CType(rowProvBase.Item(TSAID), Integer) Then
                    If Not f Is Nothing Then
                        f.Write(sbAttributeHeader.ToString)
                        sbAttributeHeader.Length = 0
                        f.Flush()
                        f.Close()
                    End If

                    ' Uses the same three-digit padding as prov.txt, so TSAID 5 writes TSA005.out.
                    Dim temp As Int64 = Convert.ToInt64(rowProvBase.Item(TSAID))
                    If temp < 10 Then
                        strPCommand = "00" & rowProvBase.Item(TSAID).ToString

                    ElseIf temp >= 10 AndAlso temp <= 99 Then
                        strPCommand = "0" & rowProvBase.Item(TSAID).ToString

                    Else
                        strPCommand = rowProvBase.Item(TSAID).ToString
                    End If

                    Try
                        f = New StreamWriter(Path.Combine(_workingDirectory, "TSA" & strPCommand & ".out"), False)
                        prevTSAID = CType(rowProvBase.Item(TSAID), Integer)
                    Catch ex As Exception
                        Throw ex
                    End Try

                End If
                ' Classifier values are fetched again for every row, keyed by that row's HexSys
                ' value.
                getTable("tblClassif", qryStrings.qryProvTXT._qryClassifValues1 & rowProvBase.Item(HexSys).ToString & qryStrings.qryProvTXT._qryClassifValues2, -999)
                sbTsa00x.Length = 0
                ' For example forest type 3 with LSEForest 2 looks up "3-2". A key with no entry
                ' returns Nothing, which CType turns into 0.
                InventoryFromID = CType(dmIDByCd(sbTsa00x.AppendFormat("{0}-{1}", rowProvBase.Item(ForestType), rowProvBase.Item(LSEForest)).ToString), Integer)
                sbTsa00x.Length = 0
                InventoryToID = CType(dmIDByCd(sbTsa00x.AppendFormat("{0}-{1}", rowProvBase.Item(ForestType), rowProvBase.Item(Bryce)).ToString), Integer)

                Dim init As New Prov(rowProvBase, numAgeClasses, ds.Tables("tblAgeClass"), ds.Tables("tblClassif"), InventoryFromID, InventoryToID, IsSpatial)
                'only write out the one valued inits.
                If Not init.HistoricGCID = -1.0 And Not init.LastPassGCID = -1.0 Then
                    sbAttributeHeader.AppendFormat(init.strProv)
                End If
            Next

            ' Flushes the text buffered for the last TSA group, which the loop never writes
            ' itself.
            If Not f Is Nothing Then
                f.Write(sbAttributeHeader.ToString)
                sbAttributeHeader.Length = 0
                f.Flush()
                f.Close()
            End If

        Catch Ex As Exception
            Logger.Log.WriteLine(Ex.ToString, Logger.EnumModule.LogIcons.Error)
            Throw Ex
        Finally
            ' Closing an already-closed StreamWriter has no effect, so this only matters when an
            ' exception left f open.
            If Not f Is Nothing Then f.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Writes distsens.fil. The header holds maxDistGroupID and the second column of the first
    ''' max-group-and-type row. Each following line is the mapped group ID, the disturbance type and
    ''' the multiplier formatted to at most four decimals.
    ''' </summary>
    Private Sub createDisturbanceSensitivity(ByVal RunDistMultScenarioID As Integer, ByVal RunDistScenarioID As Integer)

        getTable("tblDistSens", qryStrings.qryDistSens.strDistSens & RunDistMultScenarioID & qryStrings.qryDistSens.strDistSens2 & RunDistScenarioID & qryStrings.qryDistSens.strDistSens3, -999)
        getTable("tblMaxDistGroupAndType", qryStrings.qryDistSens.strMaxDistGroupAndType1 & RunDistMultScenarioID & qryStrings.qryDistSens.strMaxDistGroupAndType2 & RunDistScenarioID & qryStrings.qryDistSens.strMaxDistGroupAndType3, -999)
        Using fdistsens As StreamWriter = New System.IO.StreamWriter(Path.Combine(_workingDirectory, "distsens.fil"), False)
        fdistsens.Write(CType(maxDistGroupID, String) & " " & CType(ds.Tables("tblMaxDistGroupAndType").Rows(0).Item(1), Integer) & vbCrLf)
        For Each row In ds.Tables("tblDistSens").Rows
            ' Column 0 is translated through DistGroupLookupByInputDBDGID, so a group ID with no
            ' entry makes this write throw.
            fdistsens.Write(DistGroupLookupByInputDBDGID.Item(CType(row.Item(0), Integer)).ToString & " " & CType(row.Item(1), Integer) & " " _
            & CType(row.Item(2), Double).ToString("#0.####") & vbCrLf)
        Next
        fdistsens.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Writes distsens.fil with a neutral multiplier of 1.0 for every SPU and disturbance type
    ''' pair. For example, 2 SPUs and 3 types give 6 lines after the header.
    ''' </summary>
    Private Sub createMakelistDisturbanceSensitivity()

        ' The disturbance type query uses its ordered form only when tblDisturbanceTypeOrder holds
        ' data.
        If DataExists("tblDisturbanceTypeOrder") Then
            'order
            getTable("tblDistTypes2", qryStrings.qryReclass.strDT(True), -999)
        Else
            'NO order
            getTable("tblDistTypes2", qryStrings.qryReclass.strDT(False), -999)
        End If
        Dim fmdistsens As StreamWriter = New System.IO.StreamWriter(Path.Combine(_workingDirectory, "distsens.fil"), False)
        ' The header uses the class-level maxDistTypeID rather than a value derived from the rows
        ' just queried.
        fmdistsens.Write(CType(maxDistGroupID, String) & " " & CType(maxDistTypeID, String) & vbCrLf)

        For Each currentSPU As SPU In SPUs
            For Each row In ds.Tables("tblDistTypes2").Rows
                fmdistsens.Write(CType(currentSPU.ID, String) & " " & CType(row.Item(0), Integer) & " 1.0" & vbCrLf)
            Next
        Next
        fmdistsens.Close()
    End Sub

End Class
