' Writes the simulation's plain-text input files into _workingDirectory from database tables. Each
' writer first loads its table into the shared DataSet DS through getTable, passing -999 as the
' third argument. It then walks the rows and writes tab- or space-separated lines, usually
' building the text in a StringBuilder before writing it. Several writers group consecutive rows
' onto one line, so they depend on the query returning rows already ordered by the grouping
' columns. createClassifierRepOrder also fills the shared _numClassifiersStringBuilder with
' per-classifier on/off flags. The growth multiplier writers need the SPUs list to be populated
' before they are called.
Imports System.Text
Imports System.IO

Imports Logger
Imports Logger.Log
Imports [Global]
Partial Public Class CommonInputFiles : Inherits BaseRetriever

#Region " Declarations "

    ''' <summary>
    ''' VB is case-insensitive, so every loop below written as For Each row or For Each Row without
    ''' As reuses this field as its loop variable. After such a loop it still holds the last row
    ''' visited.
    ''' </summary>
    Private row As DataRow

#End Region

    ''' <summary>
    ''' Writes the first three columns of each row, tab-separated, to height_parameters.txt. If
    ''' getTable produced no table, it returns without creating the file.
    ''' </summary>
    Private Sub createBiomassToHeightParameters()
        getTable("tblBiomassToHeightParameters", "Select * FROM tblBiomassToHeightParameters", -999)
        If DS.Tables("tblBiomassToHeightParameters") Is Nothing Then Return
        Dim f As New StreamWriter(Path.Combine(_workingDirectory, "height_parameters.txt"), False)
        For Each r As DataRow In Me.DS.Tables("tblBiomassToHeightParameters").Rows
            f.WriteLine(String.Format("{0}" + vbTab + "{1}" + vbTab + "{2}", r(0), r(1), r(2)))
        Next r
        f.Close()
    End Sub

    ''' <summary>
    ''' Writes one line per parameter set to fireweather.txt, skipping the set whose ID is -1. Each
    ''' line has 15 tab-separated fields: the ID; the year, month and day taken from FireDate; the
    ''' seven indices FFMC, DMC, DC, ISI, BUI, FWI and DSR; and then TEMP, RH, WS and RAIN.
    ''' </summary>
    Private Sub createFWIParameterSets()
        getTable("tblFWIParameterSets", "Select * FROM tblFWIParameterSets WHERE FWIParameterSetID <> -1", -999)
        If DS.Tables("tblFWIParameterSets") Is Nothing Then Return


        Dim fw As New StreamWriter(Path.Combine(_workingDirectory, "fireweather.txt"), False)
        ' The Finally block closes the writer even if a conversion fails partway through the rows,
        ' so the file keeps only the lines written before the failure.
        Try
        Dim intID As Integer
        Dim intYear As Integer
        Dim intMo As Integer
        Dim intD As Integer
        Dim intFFMC As Single
        Dim intDMC As Single
        Dim intDc As Single
        Dim intIsi As Single
        Dim intBUI As Single
        Dim intFWI As Single
        Dim intDsr As Single
        Dim intTemp As Single
        Dim intWs As Single
        Dim intH As Single
        Dim intRn As Single
        Dim fireDate As DateTime

        For Each r As DataRow In Me.DS.Tables("tblFWIParameterSets").Rows
            intID = Convert.ToInt32(r("FWIParameterSetID"))
            fireDate = Convert.ToDateTime(r("FireDate"))
            intYear = fireDate.Year
            intMo = fireDate.Month
            intD = fireDate.Day

            intFFMC = Convert.ToSingle(r("FFMC"))
            intDMC = Convert.ToSingle(r("DMC"))
            intDc = Convert.ToSingle(r("DC"))
            intIsi = Convert.ToSingle(r("ISI"))
            intBUI = Convert.ToSingle(r("BUI"))
            intFWI = Convert.ToSingle(r("FWI"))
            intDsr = Convert.ToSingle(r("DSR"))

            intTemp = Convert.ToSingle(r("TEMP"))
            ' RH is placed ahead of WS in the line because of the order of the array below, not
            ' the order in which the values are read here.
            intH = Convert.ToSingle(r("RH"))
            intWs = Convert.ToSingle(r("WS"))
            intRn = Convert.ToSingle(r("RAIN"))

            ' Each numeric value is converted to its string form as it goes into the String array,
            ' and the fields are joined with tabs in exactly this order.
            fw.WriteLine(String.Join(vbTab, New String() {intID, intYear, intMo, intD, intFFMC, intDMC, intDc, intIsi, intBUI, intFWI, intDsr, intTemp, intH, intWs, intRn}))
        Next

        Finally
            fw.Close()
        End Try
    End Sub

#Region " Disturbance "
#Region "Disturbance List"

    ''' <summary>
    ''' Forwards the item at index 1 of _simCBMAssumptionIDs to the Integer overload. Any error is
    ''' logged and rethrown. The Finally block closes the shared connection _cn whether or not the
    ''' call succeeds.
    ''' </summary>
    Public Overloads Sub CreateDisturbList()
        Try
            CreateDisturbList(CInt(_simCBMAssumptionIDs.Item(1)))
        Catch ex As Exception
            Log.WriteLine(ex.Message, EnumModule.LogIcons.Error)
            Throw ex
        Finally
            _cn.Close()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Same pattern as CreateDisturbList: it passes the item at index 1 of _simCBMAssumptionIDs to
    ''' the Integer overload, logs and rethrows any error, and always closes _cn.
    ''' </summary>
    Public Overloads Sub CreateReclass()
        Try
            CreateReclass(CInt(_simCBMAssumptionIDs.Item(1)))
        Catch ex As Exception
            Log.WriteLine(ex.Message, EnumModule.LogIcons.Error)
            Throw ex
        Finally
            _cn.Close()
        End Try
    End Sub

#End Region

#Region " Classifiers "
    ''' <summary>
    ''' Writes classifierLookup.txt with one line per row, holding the first two columns as integers
    ''' separated by a space and ending with CRLF. A failure while querying is logged with the
    ''' retrieval message, shown, and rethrown. A failure while writing uses the writing message
    ''' instead.
    ''' </summary>
    Private Sub createClassifierLkp()
        Dim sbClassifierLkp As New System.Text.StringBuilder
        Dim swWriteClassifierLkp As StreamWriter

        Try
            getTable("tblClasifLkp", Retrievers.qryStrings.qryClassifLkp._qryClassifLkp, -999)
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorRetrievingInfo"), StringUtilities.GetStringResource("TRERetrClassifier")), EnumModule.LogIcons.Error)
            Log.Show(Nothing)
            Throw ex
        End Try

        Try
            swWriteClassifierLkp = New StreamWriter(Path.Combine(_workingDirectory, "classifierLookup.txt"), False)

            ' The whole file is built in memory first, so nothing is written if a CInt conversion
            ' fails on any row.
            For Each row In DS.Tables("tblClasifLkp").Rows
                sbClassifierLkp.AppendFormat("{0} {1}" & vbCrLf, CInt(row.Item(0)), CInt(row.Item(1)))
            Next row

            If Not (swWriteClassifierLkp Is Nothing) Then
                swWriteClassifierLkp.Write(sbClassifierLkp.ToString)
                swWriteClassifierLkp.Flush()
                swWriteClassifierLkp.Close()
            Else
                Throw New System.IO.IOException
            End If
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorWritingInfo"), StringUtilities.GetStringResource("TRERetrClassifierLookup")), EnumModule.LogIcons.Error)
            Log.Show(Nothing)
            Throw ex
        Finally
            ' Closing again here covers the case where an exception is thrown before the Close
            ' inside the Try runs.
            If swWriteClassifierLkp IsNot Nothing Then swWriteClassifierLkp.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Produces two results. The first is repdOrder.txt, with one line per reporting-order row. The
    ''' second is a run of " 1 " or " 0 " flags appended to _numClassifiersStringBuilder. The
    ''' builder is not cleared at the start, so a second call appends more flags after those of the
    ''' first.
    ''' </summary>
    Private Sub createClassifierRepOrder()
        Dim sbClassifierRepOrder As New System.Text.StringBuilder
        Dim swWriteClassifierRepOrder As StreamWriter

        Try
            getTable("tblClasifRepOrder", Retrievers.qryStrings.qryClassifRepOrder._qryClassifRepOrder, -999)
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorRetrievingInfo"), StringUtilities.GetStringResource("TRERetrClassifierReportingOrder")), EnumModule.LogIcons.Error)
            Log.Show(Nothing)
            Throw ex
        End Try

        Try
            getTable("tblClasifOnOff", Retrievers.qryStrings.qryClassifOnOff._qryClassifOnOff, -999)

            ' An empty on/off table means every classifier in the reporting order is treated as
            ' on. For example, three reporting rows give " 1  1  1 ".
            If DS.Tables("tblClasifOnOff").Rows.Count = 0 Then
                For Each row In DS.Tables("tblClasifRepOrder").Rows
                    Me._numClassifiersStringBuilder.Append(" 1 ")
                Next row
            Else
                For Each row In DS.Tables("tblClasifOnOff").Rows
                    ' Column 1 of the on/off table is read as a Boolean. True gives " 1 " and
                    ' False gives " 0 ".
                    If CBool(row.Item(1)) Then
                        Me._numClassifiersStringBuilder.Append(" 1 ")
                    Else
                        Me._numClassifiersStringBuilder.Append(" 0 ")
                    End If
                Next row
            End If
        Catch ex As Exception
            ' If loading or reading the on/off flags fails, the builder is emptied entirely, which
            ' also discards anything it held before this call. It is then refilled with one " 1 "
            ' per reporting-order row.
            _numClassifiersStringBuilder.Length = 0
            For Each row In DS.Tables("tblClasifRepOrder").Rows
                Me._numClassifiersStringBuilder.Append(" 1 ")
            Next row
        End Try

        Try
            swWriteClassifierRepOrder = New StreamWriter(Path.Combine(_workingDirectory, "repdOrder.txt"), False)

            For Each Row In DS.Tables("tblClasifRepOrder").Rows
                ' The first column is shifted down by one, so a row (3, 5) is written as "2 5".
                sbClassifierRepOrder.AppendFormat("{0} {1}" & vbCrLf, CInt(Row.Item(0)) - 1, CInt(Row.Item(1)))
            Next Row

            If Not (swWriteClassifierRepOrder Is Nothing) Then
                swWriteClassifierRepOrder.Write(sbClassifierRepOrder.ToString)
                swWriteClassifierRepOrder.Flush()
                swWriteClassifierRepOrder.Close()
            Else
                Throw New System.IO.IOException
            End If
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorWritingInfo"), StringUtilities.GetStringResource("TRERetrClassifierReportingOrder")), EnumModule.LogIcons.Error)
            Log.Show(Nothing)
            Throw ex
        End Try
    End Sub

#Region "GrowthCurve by ClassiferSet"


    ''' <summary>
    ''' Writes gcID_CSet_Lookup.txt for the given growth scenario, whose ID is spliced between two
    ''' query fragments. Rows are grouped on columns 0, 1 and 2. Each group becomes one line:
    ''' columns 0 and 1, then the column-4 value of every row in the group. Column 2 only marks
    ''' group boundaries and is never written. Because each group is opened with a CRLF, the file
    ''' starts with an empty line.
    ''' </summary>
    Private Sub createGCIDLookupByClassifierSet(ByVal intRunGrowthScenarioID As Integer)
        Dim sbGCIDLookupByClassifierSet As New System.Text.StringBuilder
        Dim swWriteGCIDLookupByClassifierSet As StreamWriter
        Dim intsputype As Integer
        Dim intforestType As Integer
        Dim intinventoryID As Integer

        ' The previous-row trackers start at 0, so the first row opens a line unless its first
        ' three columns are all zero.
        Dim int_old_grouper_C As Integer = 0
        Dim intold_grouper_B As Integer = 0
        Dim intred_group_temporary_row As Integer = 0

        Try
            getTable("tblGCIDLookupByClassifierSet", Retrievers.qryStrings.qryGCIDLookupByClassifierSet._qryGCIDLookupByCSet1 & CStr(intRunGrowthScenarioID) & Retrievers.qryStrings.qryGCIDLookupByClassifierSet._qryGCIDLookupByCSet2, -999)
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorRetrievingInfo"), StringUtilities.GetStringResource("TRERetrGrowthCurveToClassifierSetLookup")), EnumModule.LogIcons.Error)
            Log.Show(Nothing)
            Throw ex
        End Try

        Try
            swWriteGCIDLookupByClassifierSet = New StreamWriter(Path.Combine(_workingDirectory, "gcID_CSet_Lookup.txt"), False)


            For Each Row In DS.Tables("tblGCIDLookupByClassifierSet").Rows
                intsputype = Row.Item(0)
                intinventoryID = Row.Item(1)
                intforestType = Row.Item(2)

                ' A change in any of the three grouping columns opens a new line. For example,
                ' rows (1,10,5,_,100), (1,10,5,_,101) and (1,10,6,_,102) produce "1 10  100 101"
                ' and then "1 10  102". The double space comes from the trailing space in the
                ' header format plus the leading space before each ID.
                If intold_grouper_B <> intforestType Or intred_group_temporary_row <> intsputype Or int_old_grouper_C <> intinventoryID Then
                    sbgcIDLookupByClassifierSet.Append(vbCrLf)
                    sbgcIDLookupByClassifierSet.AppendFormat("{0} {1} ", intsputype, intinventoryID)
                End If


                sbGCIDLookupByClassifierSet.AppendFormat(" {0}", CInt(Row.Item(4)))

                ' When column 0 changes, and the previous value was not the initial 0, the
                ' buffered text is written and the buffer is cleared. This bounds memory use and
                ' happens after the current row's ID has been appended, so no text is lost.
                If (intred_group_temporary_row <> intsputype And intred_group_temporary_row <> 0) Then
                    swWriteGCIDLookupByClassifierSet.Write(sbgcIDLookupByClassifierSet.ToString)
                    swWriteGCIDLookupByClassifierSet.Flush()
                    sbGCIDLookupByClassifierSet.Length = 0
                    CollectGarbage()
                End If

                int_old_grouper_C = intinventoryID
                intold_grouper_B = intforestType
                intred_group_temporary_row = intsputype
            Next Row


            If Not (swWriteGCIDLookupByClassifierSet Is Nothing) Then
                swWriteGCIDLookupByClassifierSet.Write(sbgcIDLookupByClassifierSet.ToString)
                swWriteGCIDLookupByClassifierSet.Flush()
                swWriteGCIDLookupByClassifierSet.Close()
            Else
                Throw New System.IO.IOException()
            End If
            ' The table is dropped from DS once written to free its rows. A later call therefore
            ' has to load it again.
            DS.Tables.Remove("tblGCIDLookupByClassifierSet")
            CollectGarbage()
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorWritingInfo"), StringUtilities.GetStringResource("TRERetrGrowthCurveToClassifierSetLookup")), EnumModule.LogIcons.Error)
            Log.Show(Nothing)
            Throw ex
        Finally
            If swWriteGCIDLookupByClassifierSet IsNot Nothing Then swWriteGCIDLookupByClassifierSet.Close()
        End Try
    End Sub

#End Region

#Region "Growth Reducing Multipliers"



    ''' <summary>
    ''' Writes growthReductionMultipliers.txt for the given disturbance scenario. Each SPU group is
    ''' mapped to the forest type of its first SPU for the row's disturbance type. Rows are keyed by
    ''' "disturbance type, forest type, species type". Different SPU groups that resolve to the same
    ''' key are merged into one line.
    ''' </summary>
    Public Sub createGrowthReducingMultipliers(ByVal intRunDisturbanceScenarioID As Integer)


        Using swWriteGrowthMulti As New StreamWriter(Path.Combine(_workingDirectory, "growthReductionMultipliers.txt"), False)

            getTable("tblGrowthMultipliers", Retrievers.qryStrings.qryGrowthMultipliers._qryGrowthMult1 & CStr(intRunDisturbanceScenarioID) & Retrievers.qryStrings.qryGrowthMultipliers._qryGrowthMult2, -999)

            'Get the first spuid by spugroupid
            Dim firstSpuidByGroup As New Hashtable
            ' Builds a map from SPU group to its first SPU ID. Hashtable.Add throws if the query
            ' returns the same SPUGroupID twice.
            getTable("tblSPUIDLookup", Retrievers.qryStrings.qryDSM.qryFirstSPUinSPUGroup, -999)
            For Each Row In DS.Tables("tblSPUIDLookup").Rows
                firstSpuidByGroup.Add(CInt(Row.Item("SPUGroupID")), CInt(Row.Item("FirstOfSPUID")))
            Next Row

            Dim gmByKey As New Dictionary(Of String, SortedDictionary(Of Integer, Single))

            Dim dt As Integer
            Dim sp As Integer
            Dim ao As Integer
            Dim gm As Single
            For Each Row In DS.Tables("tblGrowthMultipliers").Rows
                dt = CInt(Row.Item("DistTypeID"))
                Dim sg As Integer = CInt(Row.Item("SPUGroupID"))
                sp = CInt(Row.Item("SpeciesTypeID"))
                ao = CInt(Row.Item("AnnualOrder"))
                gm = CSng(Row.Item("GrowthMultiplier"))

                ' The SPU is taken from position first SPU ID minus 1 in SPUs. The SPU's default
                ' indexer, given the disturbance type, yields the forest type used in the key.
                Dim spuItem As SPU = DirectCast(SPUs.Item(CInt(firstSpuidByGroup(sg)) - 1), Retrievers.SPU)
                Dim foresttype As Integer = spuItem(dt)
                Dim key As String = String.Format("{0} {1} {2}", dt, foresttype, sp)

                ' The first pass collects each key's multipliers, sorted by annual order. A repeat
                ' of the same annual order with an equal value is ignored. A repeat with a
                ' different value stops the run with InvalidOperationException.
                If gmByKey.ContainsKey(key) Then
                    If gmByKey(key).ContainsKey(ao) Then
                        If gmByKey(key)(ao) <> gm Then
                            Throw New InvalidOperationException("Growth multiplier for SPUGroup " & sg & ", DistTypeID " & dt & _
                                                                ", SpeciesTypeID " & sp & " has different multiple values: (" & _
                                                                gm & "," & gmByKey(key)(ao) & ")")
                        End If
                    Else
                        gmByKey(key).Add(ao, gm)
                    End If
                Else
                    'need to insert here itself
                    gmByKey.Add(key, New SortedDictionary(Of Integer, Single))
                    gmByKey(key).Add(ao, gm)
                End If
            Next Row

            Dim first As Boolean = True
            ' The second pass walks the rows again only to emit keys in the order they first
            ' appear. Each key's line lists its multipliers in ascending annual order. For
            ' example, annual orders 2 and 1 with values 0.5 and 0.8 under key "1 7 3" give "1 7 3
            ' 0.8 0.5".
            For Each Row In DS.Tables("tblGrowthMultipliers").Rows

                dt = CInt(Row.Item("DistTypeID"))
                Dim sg As Integer = CInt(Row.Item("SPUGroupID"))
                sp = CInt(Row.Item("SpeciesTypeID"))
                Dim spuItem As SPU = DirectCast(SPUs.Item(CInt(firstSpuidByGroup(sg)) - 1), Retrievers.SPU)
                Dim foresttype As Integer = spuItem(dt)
                Dim key As String = String.Format("{0} {1} {2}", dt, foresttype, sp)

                If gmByKey.ContainsKey(key) Then
                    ' Lines are separated by newlines only between keys, so the file has no
                    ' trailing newline.
                    If Not first Then
                        swWriteGrowthMulti.WriteLine()
                    End If
                    first = False

                    swWriteGrowthMulti.Write(key)
                    For Each item In gmByKey(key)
                        swWriteGrowthMulti.Write(" " & item.Value)
                    Next


                    ' Removing the key after writing ensures that later rows with the same key
                    ' write nothing more.
                    gmByKey.Remove(key)
                End If
            Next Row
        End Using


    End Sub

    ''' <summary>
    ''' Single-pass writer to the same file. It assumes the rows arrive grouped by disturbance type
    ''' and SPU group, with annual order in column 3. Each line is "disturbance type, forest type,
    ''' species type", then the multipliers in row order, padded with 1 up to annual order 30. A
    ''' change in species type alone does not start a new line.
    ''' </summary>
    Public Sub createGrowthReducingMultipliersOLD(ByVal intRunDisturbanceScenarioID As Integer)

        getTable("tblGrowthMultipliers", Retrievers.qryStrings.qryGrowthMultipliers._qryGrowthMult1 & CStr(intRunDisturbanceScenarioID) & Retrievers.qryStrings.qryGrowthMultipliers._qryGrowthMult2, -999)

        Dim sbGrowthMult As New System.Text.StringBuilder

        Dim int_GM_original_move_rowN As Integer = -1
        Dim int_old_distTranTime As Integer = 0
        Dim int_old_distType As Integer = -1
        Dim int_old_speType As Integer = 0
        Dim int_spe_temporary_row As Integer = -1
        Dim int_old_SPUID As Integer = -1
        Dim int_original_distTranTime As Integer = -1
        Dim dbl_growth_multi As Single = 1.0F
        Dim newForestType As Integer = 0

        'Get the first spuid by spugroupid
        Dim firstSpuidByGroup As New Hashtable
        getTable("tblSPUIDLookup", Retrievers.qryStrings.qryDSM.qryFirstSPUinSPUGroup, -999)
        For Each Row In Me.DS.Tables("tblSPUIDLookup").Rows
            firstSpuidByGroup.Add(CInt(Row.Item(0)), CInt(Row.Item(1)))
        Next Row


        Dim currentSpu As SPU

        Dim swWriteGrowthMulti As StreamWriter
        Try
            ' If the file cannot be opened, a message goes to the console and the method returns
            ' without raising an error.
            swWriteGrowthMulti = New StreamWriter(Path.Combine(_workingDirectory, "growthReductionMultipliers.txt"), False)
        Catch
            Console.Write("No information exists for the Growth Multipliers.")
            Return
        End Try

        Try

            ' need to get all of the existed rows
            For Each row In DS.Tables("tblGrowthMultipliers").Rows

                int_old_distType = CInt(row.Item(0))
                int_old_SPUID = CInt(row.Item(1))
                int_old_speType = CInt(row.Item(2))
                int_old_distTranTime = CInt(row.Item(3))
                dbl_growth_multi = CSng(row.Item(4))

                'find out where the distType to row
                If int_GM_original_move_rowN = -1 And int_spe_temporary_row = -1 And int_original_distTranTime = -1 Then
                    currentSpu = DirectCast(SPUs.Item(CInt(firstSpuidByGroup(int_old_SPUID)) - 1), Retrievers.SPU)
                    newForestType = currentSpu.Item(int_old_distType)
                    ' When the SPU gives forest type 0 for this disturbance type, the header,
                    ' values and padding for the group are all suppressed. Only the line break is
                    ' left.
                    If newForestType <> 0 Then
                        sbGrowthMult.AppendFormat("{0} {1} {2} ", int_old_distType, newForestType, int_old_speType)
                    End If
                    int_GM_original_move_rowN = int_old_distType
                    int_spe_temporary_row = int_old_SPUID
                    int_original_distTranTime = int_old_distTranTime
                End If

                ' A new disturbance type or SPU group ends the current line. The previous line is
                ' padded with 1 up to annual order 30 and the next line is opened.
                If int_GM_original_move_rowN <> int_old_distType Or int_spe_temporary_row <> int_old_SPUID Then
                    ' fill all of the rest time as their default equal to 1
                    If int_GM_original_move_rowN <> -1 And int_spe_temporary_row <> -1 And int_original_distTranTime <> -1 Then
                        If newForestType <> 0 Then
                            int_original_distTranTime += 1
                            ' Padding starts one past the previous row's annual order. For
                            ' example, a last annual order of 28 appends " 1 1" for orders 29 and
                            ' 30, while an annual order of 30 or more appends nothing.
                            Do While int_original_distTranTime <= 30
                                sbGrowthMult.AppendFormat(" {0}", 1)
                                int_original_distTranTime += 1
                            Loop
                        End If
                    End If
                    sbGrowthMult.Append(vbCrLf)
                    currentSpu = DirectCast(SPUs.Item(CInt(firstSpuidByGroup(int_old_SPUID)) - 1), Retrievers.SPU)
                    newForestType = currentSpu.Item(int_old_distType)
                    If newForestType <> 0 Then
                        sbGrowthMult.AppendFormat("{0} {1} {2} ", int_old_distType, newForestType, int_old_speType)
                    End If
                End If

                If newForestType <> 0 Then
                    sbGrowthMult.AppendFormat(" {0}", dbl_growth_multi)
                End If

                int_GM_original_move_rowN = int_old_distType
                int_spe_temporary_row = int_old_SPUID
                int_original_distTranTime = int_old_distTranTime
            Next row

            ' Pads the final group, which the loop never closes because no later row follows it to
            ' trigger the group change.
            If int_GM_original_move_rowN <> -1 And int_spe_temporary_row <> -1 And int_original_distTranTime <> -1 And newForestType <> 0 Then
                int_original_distTranTime += 1
                Do While int_original_distTranTime <= 30
                    sbGrowthMult.AppendFormat(" {0}", 1)
                    int_original_distTranTime += 1
                Loop
            End If

            sbGrowthMult.Append(vbCrLf)
            If (Not (swWriteGrowthMulti Is Nothing)) Then
                swWriteGrowthMulti.Write(sbGrowthMult.ToString)
                swWriteGrowthMulti.Flush()
                swWriteGrowthMulti.Close()
            Else
                Throw New System.IO.IOException()
            End If

        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorCreatingFile"), StringUtilities.GetStringResource("TRERetrGrowthMultipliers")), EnumModule.LogIcons.Error)
            Log.Show(Nothing)
            Throw ex
        End Try

    End Sub

#End Region

#End Region

    ''' <summary>
    ''' Writes classifierAggregate.txt. Rows are grouped on columns 0 and 1, and each group becomes
    ''' a line holding those two values followed by every row's column-2 value. For example, rows
    ''' (1,4,10), (1,4,11) and (2,5,12) give a leading empty line, then "1 4 10 11", then "2 5 12",
    ''' with a closing CRLF.
    ''' </summary>
    Private Sub createClassifierAggregate()
        Dim sbclassifieraggregate As New System.Text.StringBuilder
        Dim swWriteAggregateClassifierLkp As StreamWriter
        Dim intinventorytype As Integer
        Dim intspecifictype As Integer
        Dim intaggregatereptype As Integer

        Dim int_old_specificType As Integer = 0
        Dim int_old_inventoryID As Integer = 0

        Try
            getTable("tblAggregateClassifierLookup", Retrievers.qryStrings.qryAggregateClassifiers.qryAggregateClassifiersLookup, -999)
        Catch ex As Exception
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorRetrievingInfo"), StringUtilities.GetStringResource("TRERetrAggregateClassifierLookup")), EnumModule.LogIcons.Error)
            Log.Show(Nothing)
            Throw ex
        End Try

        Try
            swWriteAggregateClassifierLkp = New StreamWriter(Path.Combine(_workingDirectory, "classifierAggregate.txt"), False)

            For Each Row In DS.Tables("tblAggregateClassifierLookup").Rows

                intinventorytype = CInt(Row.Item(0))
                intspecifictype = CInt(Row.Item(1))

                ' Both trackers start at 0, so this branch opens the first line and sets the
                ' trackers to its values. That makes the change test that follows false for the
                ' first row.
                If int_old_inventoryID = 0 Or int_old_specificType = 0 Then
                    sbclassifieraggregate.Append(vbCrLf)
                    sbclassifieraggregate.AppendFormat("{0} {1}", intinventorytype, intspecifictype)
                    int_old_inventoryID = intinventorytype
                    int_old_specificType = intspecifictype
                End If

                ' A change in either grouping column starts a new line headed by the new pair.
                If int_old_inventoryID <> intinventorytype Or int_old_specificType <> intspecifictype Then
                    sbclassifieraggregate.Append(vbCrLf)
                    sbclassifieraggregate.AppendFormat("{0} {1}", intinventorytype, intspecifictype)
                End If

                intaggregatereptype = CInt(Row.Item(2))

                sbclassifieraggregate.AppendFormat(" {0}", intaggregatereptype)

                int_old_inventoryID = intinventorytype
                int_old_specificType = intspecifictype
            Next Row

            sbclassifieraggregate.Append(vbCrLf)
            If Not (swWriteAggregateClassifierLkp Is Nothing) Then
                swWriteAggregateClassifierLkp.Write(sbclassifieraggregate.ToString)
                swWriteAggregateClassifierLkp.Flush()
                swWriteAggregateClassifierLkp.Close()
            Else
                Throw New IO.IOException()
            End If

        Catch ex As Exception
            ' Unlike the other writers, this one logs the exception message as well and does not
            ' call Log.Show before rethrowing.
            Log.WriteLine(String.Format(StringUtilities.GetStringResource("TRERetrErrorCreatingFile"), StringUtilities.GetStringResource("TRERetrAggregateClassifierLookup")), EnumModule.LogIcons.Error)
            Log.WriteLine(ex.Message, EnumModule.LogIcons.Error)
            Throw ex
        End Try
    End Sub

End Class
