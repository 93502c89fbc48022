' Writes the plain-text setup files a simulation run reads from its working directory:
' indicate.inf, model.inf, makelist.ini, seed.txt, an empty initTSA001.txt, kf.inf, paths.inf and
' reclass.lst. Most methods fill a named table in the shared dataset through getTable with a query
' string, format its rows into a StringBuilder or helper object, and write the result with a
' StreamWriter that overwrites any earlier file. createPaths redirects _workingDirectory into the
' input subdirectory, so files written after it land there rather than in the root. The two
' reclass builders also fill instance state (SPUs, maxDistGroupID, DistGroupLookupByInputDBDGID):
' one numbers disturbance groups from a scenario's reclass rows, the other makes each SPU its own
' group.
Imports System.Data
Imports System.Diagnostics
Imports System.Text
Imports System.IO
Imports Microsoft.VisualBasic
Imports [Global]
Imports GeneratedDataset


Partial Public Class CommonInputFiles
    Inherits BaseRetriever

#Region "class variables"
    ''' <summary>
    ''' Simulation whose run length is queried in createModel and which is passed to clsModel_inf.
    ''' </summary>
    Private _simulationID As Integer
#End Region

#Region "private methods"
    ''' <summary>
    ''' Appends one GCFAC record as space-separated lines, each ending in a trailing space and CRLF:
    ''' first the IDs, then lines tagged 1, 2, 4 and 7, then the volume bounds, then the top/stump
    ''' proportions.
    ''' </summary>
    Private Sub AppendToGCFacString(ByRef sb As StringBuilder, ByVal _GCFac As GCFAC)
        '1. growth coefficient for stem wood
        sb.AppendFormat("{0} {1} {2} " & vbCrLf, _GCFac.GCID, _
                                                 _GCFac.SPUID, _
                                                 _GCFac.SpeciesTypeID)

        sb.AppendFormat("1 {0} {1} " & vbCrLf, _GCFac.A, _
                                               _GCFac.B)

        '2. growth coefficient for non-merchantable stem wood
        sb.AppendFormat("2 {0} {1} {2} {3} " & vbCrLf, _GCFac.a_nonmerch, _
                                                       _GCFac.b_nonmerch, _
                                                       _GCFac.k_nonmerch, _
                                                       _GCFac.cap_nonmerch)

        '3. the max increment for big trees
        sb.AppendFormat("4 {0} {1} {2} {3} " & vbCrLf, _GCFac.a_sap, _
                                                       _GCFac.b_sap, _
                                                       _GCFac.k_sap, _
                                                       _GCFac.cap_sap)

        '4. ratio of Plot increment
        sb.AppendFormat("7 {0} {1} {2} 0 0 ", _GCFac.a1, _
                                              _GCFac.a2, _
                                              _GCFac.a3)
        ' The tag-7 line goes on across three calls; only the last ends with CRLF, so a1..a3,
        ' b1..b3 and c1..c3, each set followed by two zeros, make one line of 16 tokens.
        sb.AppendFormat("{0} {1} {2} 0 0 ", _GCFac.b1, _
                                            _GCFac.b2, _
                                            _GCFac.b3)
        sb.AppendFormat("{0} {1} {2} 0 0 " & vbCrLf, _GCFac.c1, _
                                                     _GCFac.c2, _
                                                     _GCFac.c3)

        ' Ten values on one line: minimum and maximum volume, then low/high proportions for stem
        ' wood, stem bark, branches and foliage in that order.
        sb.AppendFormat("{0} {1} {2} {3} {4} {5} {6} {7} {8} {9} " & vbCrLf, _GCFac.MinVolume, _
                                                                                         _GCFac.MaxVolume, _
                                                                                         _GCFac.Low_Stemwood_Proportion, _
                                                                                         _GCFac.High_Stemwood_Proportion, _
                                                                                         _GCFac.Low_Stembark_Proportion, _
                                                                                         _GCFac.High_Stembark_Proportion, _
                                                                                         _GCFac.Low_Branches_Proportion, _
                                                                                         _GCFac.High_Branches_Proportion, _
                                                                                         _GCFac.Low_Foliage_Proportion, _
                                                                                         _GCFac.High_Foliage_Proportion)


        sb.AppendFormat("{0} {1} {2} {3} " & vbCrLf, _GCFac.SWTopProportion, _
                                                     _GCFac.SWStumpProportion, _
                                                     _GCFac.HWTopProportion, _
                                                     _GCFac.HWStumpProportion)

        ' A blank line separates one record from the next.
        sb.Append(vbCrLf)
    End Sub

    ''' <summary>
    ''' Writes the report type to indicate.inf
    ''' </summary>

    Private Sub createIndicate()
        Dim sw As StreamWriter

        ' False means any existing indicate.inf is overwritten; the file holds only the report
        ' type and a line break.
        sw = New StreamWriter(System.IO.Path.Combine(_workingDirectory, "indicate.inf"), False)
        If sw IsNot Nothing Then
            sw.Write(Options.getInstance("", True).ReportType & vbCrLf)
            sw.Flush()
            sw.Close()
        Else
            Throw New IOException
        End If
    End Sub

    ''' <summary>
    ''' Sets up step information for the model.  This includes the number of CBM runs and continuation images
    ''' </summary>

    Private Sub createModel()
        Dim sw As StreamWriter

        ' The run-length query has the simulation ID spliced between its two fragments; the result
        ' lands in tblNumSteps.
        getTable("tblNumSteps", _
                 Retrievers.qryStrings.qryRunLength.qryRunLength1 & _simulationID & _
                    Retrievers.qryStrings.qryRunLength.qryRunLength2, -999)
        ' For these four report types every "1" character in the classifier-count builder becomes
        ' "0"; the change is made in place, so it stays in the builder for any later use.
        If Options.getInstance("", True).ReportType = SimType.Nothing_Like_Current_Condition Or _
            Options.getInstance("", True).ReportType = SimType.Classifier_Set_CCResult Or _
            Options.getInstance("", True).ReportType = SimType.AGB_Biomass_Yield Or _
            Options.getInstance("", True).ReportType = SimType.Nothing_with_Inventory_Generation_Set Then

            Me._numClassifiersStringBuilder.Replace("1", "0")
        End If

        ' Run length is the first column of the first row of tblNumSteps; an empty result makes
        ' Rows(0) throw.
        Dim modelInf As New clsModel_inf(Me._simulationID, Me._numClassifiersStringBuilder, CInt(Me.ds.Tables("tblNumSteps").Rows(0)(0)))
        sw = New StreamWriter(Path.Combine(Me._workingDirectory, "model.inf"), False)
        sw.Write(modelInf.pModel_inf)
        sw.Flush()
        sw.Close()
    End Sub

    ''' <summary>
    ''' Determines whether a spatial simulation is being run or not
    ''' </summary>
    Private Sub createMakelistIni()
        Dim fstream As StreamWriter
        Dim sbProvList As New StringBuilder

        ' Opened with False, so makelist.ini is recreated on each call.
        fstream = New StreamWriter(System.IO.Path.Combine(Me._workingDirectory, "makelist.ini"), False)

        getTable("tblProvinceIDs", _
                 Retrievers.qryStrings.qryProvTXT._qryProvinceIDs1, -999)

        ' Each province ID is followed by a space, so IDs 1 and 5 give "1 5 ".
        For Each row In Me.ds.Tables("tblProvinceIDs").Rows
            sbProvList.AppendFormat("{0} ", row(0))
        Next

        Dim mkList As Makelist
        ' The two branches differ only in the spatial flag handed to Makelist, which builds the
        ' file text in sbMkList.
        If InventoryForm.IsSpatial() Then
            mkList = New Makelist(True, sbProvList)
        Else
            mkList = New Makelist(False, sbProvList)
        End If
        fstream.Write(mkList.sbMkList)
        fstream.Close()
    End Sub

    Private Sub createSeedTxt()
        Dim sw As StreamWriter
        Dim CBMSeed As Integer
        ' Any exception skips the commit and the form close, is written to Trace, rolls the
        ' transaction back and is passed on.
        Try
            ' The seed lookup runs inside an input-database transaction that is committed on
            ' success.
            Utilities.BeginInputDbTransaction()
            Dim form1 As New RandomSeedForm
            ' LoadDataSet fills the shared RandomSeedForm.Table read below.
            form1.LoadDataSet()

            ' With no seed rows no seed.txt is written, yet the transaction is still committed.
            If RandomSeedForm.Table.Rows.Count > 0 Then

                ' The run ID is taken from the first entry of _simCBMAssumptionIDs.
                Dim valueInForm As Integer = CInt(Me._simCBMAssumptionIDs(0))
                Dim simStr As New StringBuilder

                sw = New StreamWriter(Path.Combine(Me._workingDirectory, "seed.txt"), False)

                ' Every row is scanned; if several match, the last one wins, and if none match
                ' CBMSeed keeps its default of 0.
                For Each row As RandomSeedData.tblRandomSeedRow In RandomSeedForm.Table.Rows
                    If row.CBMRunID = valueInForm Then
                        CBMSeed = row.RandomSeed
                    End If
                Next


                ' Run ID 3 with seed 42 gives "1 3 42", written without a line ending.
                simStr.AppendFormat("{0} {1} {2}", 1, valueInForm, CBMSeed)

                sw.Write(simStr)
                sw.Close()
            End If

            Utilities.CommitTransaction()
            form1.Close()
        Catch e As Exception
            Trace.WriteLine(e.ToString)
            Utilities.RollbackTransaction()
            Throw
        End Try
    End Sub

    Private Sub createInitTsa()
        Dim sw As StreamWriter


        ' Creating and closing the writer leaves an empty initTSA001.txt, truncating any earlier
        ' one.
        sw = New StreamWriter(Path.Combine(Me._workingDirectory, "initTSA001.txt"), False)
        sw.Close()
    End Sub

    ''' <summary>
    ''' First time since 1970 appropriate to run the simulation
    ''' </summary>

    Private Sub createKF_inf()
        Dim sw As StreamWriter

        Dim line As String
        sw = New StreamWriter(Path.Combine(Me._workingDirectory, "kf.inf"), False)
        ' kf.inf holds the fixed text 1990 followed by a line break.
        line = "1990"
        sw.Write(line & vbCrLf)
        sw.Close()
    End Sub

    ''' <summary>
    ''' Creates directory structure for the Input, Output, and Temp directories
    ''' </summary>

    Public Sub createPaths()
        Dim sw As StreamWriter

        Dim line As String
        ' paths.inf is written in the working directory before that directory is redirected below.
        sw = New StreamWriter(Path.Combine(Me._workingDirectory, "paths.inf"), False)
        ' Paths are relative, in the form ".\<subdirectory>\"; the file lists input, temp and
        ' output in that order.
        line = ".\" & InputSubDirectory & "\"
        sw.Write(line & vbCrLf)
        If Not File.Exists(line) Then
            ' CreateDirectory does nothing when the directory already exists.
            Directory.CreateDirectory(Path.Combine(_workingDirectory, line))
        End If
        line = ".\" & TempSubDirectory & "\"
        If Not File.Exists(line) Then
            Directory.CreateDirectory(Path.Combine(Me._workingDirectory, line))
        End If
        sw.Write(line & vbCrLf)
        line = ".\" & OutputSubDirectory & "\"
        If Not File.Exists(line) Then
            Directory.CreateDirectory(Path.Combine(_workingDirectory, line))
        End If

        ' From here on _workingDirectory points at the input subdirectory, so later files are
        ' written there; a second call would nest another input subdirectory inside it.
        _workingDirectory = Path.Combine(_workingDirectory, InputSubDirectory)

        If sw IsNot Nothing Then
            ' The output path is written last, after the redirect, which does not affect the
            ' already open writer.
            sw.Write(line & vbCrLf)
            sw.Flush()
            sw.Close()
        Else
            Throw New IOException
        End If
    End Sub

    ''' <summary>
    ''' Works on upper bounds: a 2x3 array (bounds 1,2) gives a 3x2 result (bounds 2,1), and
    ''' Mat(0,1) ends up in matTrans(1,0).
    ''' </summary>
    Public Shared Function Transpose(ByVal Mat As Double(,)) As Double(,)
        Dim iRow, iCol As Integer
        Dim nRow, nCol As Integer
        Dim matTrans(,) As Double

        Find_R_C(Mat, nRow, nCol)
        ' VB ReDim takes upper bounds, so passing nCol and nRow gives exactly the swapped shape.
        ReDim matTrans(nCol, nRow)
        For iRow = 0 To nRow
            For iCol = 0 To nCol
                matTrans(iCol, iRow) = Mat(iRow, iCol)
            Next
        Next

        Return matTrans
    End Function

    ''' <summary>
    ''' Returns upper bounds, not counts, which is why the loops in Transpose run up to and
    ''' including them.
    ''' </summary>
    Private Shared Sub Find_R_C(ByVal Mat As Double(,), ByRef Row As Integer, ByRef Col As Integer)
        Row = Mat.GetUpperBound(0)
        Col = Mat.GetUpperBound(1)
    End Sub

    ''' <summary>
    ''' Builds reclass.lst for one disturbance scenario, numbering each SPU's disturbance group per
    ''' disturbance type from the scenario's reclass rows.
    ''' </summary>
    Private Overloads Sub CreateReclass(ByVal runDisturbanceScenarioID As Integer)
        Dim AvailableSPUs As New ArrayList
        Dim ReclassLst As String
        Dim TitleLine As String
        Dim i As Integer
        Dim MergeDT As Integer
        Dim DT As Integer
        Dim DTVal() As Integer
        Dim numDTs As Integer
        Dim numSPUs As Integer
        Dim DTMap As New Hashtable
        Dim H As New Hashtable
        Dim sw As StreamWriter
        numSPUs = 0
        numDTs = 0
        Dim sbReclass As New System.Text.StringBuilder
        Dim j As Integer
        Dim SPU As SPU
        j = 0
        ReclassLst = "Reclass.lst"
        TitleLine = "Line 2"

        Dim qryReclass As String = Retrievers.qryStrings.qryReclass.strReclass & runDisturbanceScenarioID & _
            Retrievers.qryStrings.qryReclass.strReclass2

        Dim qrySPUsWithArea As String = Retrievers.qryStrings.qryReclass.strSPUsWithArea

        Dim qryMinDistGroups As String = Retrievers.qryStrings.qryReclass.strMinDisturbanceGroupIDByDistType1 & _
            runDisturbanceScenarioID & Retrievers.qryStrings.qryReclass.strMinDisturbanceGroupIDByDistType2
        Dim qryValidNumDistGroups As String = Retrievers.qryStrings.qryReclass.strNumValidDisturbanceGroupsByDistType1 & _
            runDisturbanceScenarioID & Retrievers.qryStrings.qryReclass.strNumValidDisturbanceGroupsByDistType2
        Try
            ' Which disturbance-type query is used depends on whether tblDisturbanceTypeOrder
            ' holds data.
            getTable("tblSPUs", Retrievers.qryStrings.qryReclass.strSPUs, -999)
            If DataExists("tblDisturbanceTypeOrder") Then
                getTable("tblDTs", Retrievers.qryStrings.qryReclass.strDT(True), -999)
            Else
                getTable("tblDTs", Retrievers.qryStrings.qryReclass.strDT(False), -999)
            End If

            getTable("tblReclass", qryReclass, -999)
            getTable("tblActiveSPUs", qrySPUsWithArea, -999)
            getTable("tblValidNumDistGroups", qryValidNumDistGroups, -999)

            numDTs = Me.ds.Tables("tblDTs").Rows.Count
            numSPUs = Me.ds.Tables("tblSPUs").Rows.Count

            ' SPUs listed here have area; the list decides each SPU's on/off flag below.
            For Each row In Me.ds.Tables("tblActiveSPUs").Rows
                AvailableSPUs.Add(row(0))
            Next

            Dim prevVal As Integer = -1
            Dim Qrynumdistgroup As Integer = 0

            ' Counts runs of equal values in column 0, so H maps each value to its number of rows;
            ' e.g. 5,5,7 gives H(5)=2 and H(7)=1. Equal values must be adjacent, since a repeated
            ' key makes Hashtable.Add throw.
            For Each row In Me.ds.Tables("tblValidNumDistGroups").Rows
                Qrynumdistgroup += 1
                If CInt(row(0)) <> prevVal And prevVal <> -1 Then
                    H.Add(prevVal, Qrynumdistgroup - 1)
                    Qrynumdistgroup = 1
                    prevVal = CInt(row(0))

                End If
                If prevVal = -1 Then
                    prevVal = CInt(row(0))
                End If
            Next
            ' The last run is only closed after the loop; an empty table adds key -1 with count 0.
            H.Add(prevVal, Qrynumdistgroup)

            ' maxDistGroupID is only raised here, to the largest count, never lowered.
            For Each rcdg As Integer In H.Keys
                If CInt(H(rcdg)) > maxDistGroupID Then
                    maxDistGroupID = CInt(H(rcdg))
                End If
            Next


            '' Set all disturbance zones to which SPU does not have area
            For Each row In Me.ds.Tables("tblSPUs").Rows
                ' ArrayList.Contains compares with Equals, so the boxed IDs must be of the same
                ' type in both tables.
                If AvailableSPUs.Contains(row(0)) Then
                    SPUs.Add(New SPU(row, True))
                Else
                    SPUs.Add(New SPU(row, False))
                End If
            Next

            Dim disturbanceGroupID As Integer = 0
            For i = 1 To numDTs
                disturbanceGroupID = CInt(Me.ds.Tables("tblDTs").Rows(i - 1)(0))
                For Each SPU In SPUs
                    ' Default group is one past the counted groups: a type with 2 groups gives 3.
                    ' A type missing from H reads Nothing, which CInt turns into 0, giving 1.
                    SPU.SetDisturbanceGroup(disturbanceGroupID, CInt(H(disturbanceGroupID)) + 1)
                Next
            Next

            ''' Apply reclass things
            DT = -1
            MergeDT = -1
            Dim dbdgid As Integer = 1
            ' Rows must be ordered by type, then merge type: dbdgid numbers distinct merge types
            ' within a type from 1 and resets on a new type; (5,10),(5,10),(5,11),(7,3) give
            ' 1,1,2,1.
            For Each row In Me.ds.Tables("tblReclass").Rows
                ' On the first row MergeDT is still -1, so the keys are set without moving dbdgid.
                If CInt(row(0)) <> DT Or CInt(row(1)) <> MergeDT Then
                    If MergeDT = -1 Then
                        DT = CInt(row(0))
                        MergeDT = CInt(row(1))
                    ElseIf CInt(row(0)) <> DT Then
                        DT = CInt(row(0))
                        MergeDT = CInt(row(1))
                        dbdgid = 1
                    ElseIf CInt(row(1)) <> MergeDT Then
                        dbdgid += 1
                        MergeDT = CInt(row(1))
                    End If
                End If

                ' SPUs whose ID matches column 2 get dbdgid as their group for the type in column
                ' 0.
                For Each SPU In SPUs
                    If CInt(row(2)) = SPU.ID Then
                        SPU.UpdateDisturbanceGroup(CInt(row(0)), dbdgid)

                        ' Only the first dbdgid seen for each input-database group ID in column 3
                        ' is kept.
                        If Not Me.DistGroupLookupByInputDBDGID.ContainsKey(CInt(row(3))) Then
                            Me.DistGroupLookupByInputDBDGID.Add(CInt(row(3)), dbdgid)
                        End If
                    End If
                Next
            Next

            ' Header: file name, title line, a 0 line, then the disturbance-type count.
            sbReclass.AppendFormat("{0}" & vbCrLf & "{1}" & vbCrLf & "0" & vbCrLf, ReclassLst, TitleLine)
            sbReclass.Append(numDTs & vbCrLf)

            ' DTVal gets upper bound numDTs, one slot more than filled; Preserve on an unallocated
            ' array just allocates it.
            ReDim Preserve DTVal(numDTs)
            i = 0
            For Each row In Me.ds.Tables("tblDTs").Rows
                sbReclass.AppendFormat("{0} ", CStr(row(0)))
                DTVal(i) = CInt(row(0))
                i = i + 1
            Next

            sbReclass.Append(vbCrLf)

            ' A second line gives column 1 of each disturbance type, in the same order as the IDs
            ' above.
            For Each row In Me.ds.Tables("tblDTs").Rows
                sbReclass.AppendFormat("{0} ", CStr(row(1)))
            Next

            sbReclass.Append(vbCrLf)

            sbReclass.Append(numSPUs & vbCrLf)

            For Each SPU In SPUs
                ' Each SPU line holds ID, admin boundary, eco boundary and on/off switch, then one
                ' group per disturbance type in tblDTs order.
                sbReclass.AppendFormat("{0} {1} {2} {3} ", SPU.ID, SPU.AdminBoundaryID, _
                                       SPU.EcoBoundaryID, SPU.OnOffSwitch)
                For i = 0 To numDTs - 1
                    ' A group of 0 is written as the SPU's own ID.
                    If SPU(DTVal(i)) = 0 Then
                        sbReclass.AppendFormat("{0} ", SPU.ID)
                    Else
                        sbReclass.AppendFormat("{0} ", SPU(DTVal(i)))
                    End If

                Next


                sbReclass.Append(vbCrLf)
            Next

            ' Written to the current _workingDirectory, which after createPaths is the input
            ' subdirectory.
            sw = New StreamWriter(Path.Combine(Me._workingDirectory, "reclass.lst"), False)
            If sw IsNot Nothing Then
                sw.Write(sbReclass.ToString)
                sw.Flush()
                sw.Close()
            Else
                Throw New IOException
            End If

        Catch e As Exception
            ' Failures are printed to the console and passed on to the caller.
            Console.WriteLine(e.ToString)
            ' Throw without an argument passes the original exception and stack on.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Writes reclass.lst in the same layout as CreateReclass, but with no scenario reclass rows:
    ''' each SPU forms its own disturbance group for every type.
    ''' </summary>
    Private Sub createMakelistReclass()
        Dim AvailableSPUs As New ArrayList
        Dim ReclassLst As String
        Dim TitleLine As String
        Dim i As Integer
        Dim DTVal() As Integer
        Dim numDTs As Integer
        Dim numSPUs As Integer
        Dim sw As StreamWriter
        numSPUs = 0
        numDTs = 0
        Dim sbReclass As New System.Text.StringBuilder
        Dim j As Integer
        Dim SPU As SPU
        j = 0
        ReclassLst = "Reclass.lst"
        TitleLine = "Line 2"


        Dim qrySPUsWithArea As String = Retrievers.qryStrings.qryReclass.strSPUsWithArea

        Try
            getTable("tblSPUs", Retrievers.qryStrings.qryReclass.strSPUs, -999)
            If DataExists("tblDisturbanceTypeOrder") Then
                getTable("tblDTs", Retrievers.qryStrings.qryReclass.strDT(True), -999)
            Else
                getTable("tblDTs", Retrievers.qryStrings.qryReclass.strDT(False), -999)
            End If

            getTable("tblActiveSPUs", qrySPUsWithArea, -999)

            numDTs = Me.ds.Tables("tblDTs").Rows.Count
            numSPUs = Me.ds.Tables("tblSPUs").Rows.Count

            For Each row In Me.ds.Tables("tblActiveSPUs").Rows
                AvailableSPUs.Add(row(0))
            Next
            ' With one group per SPU, the highest group ID is set to the SPU count.
            Me.maxDistGroupID = numSPUs
            For Each row In Me.ds.Tables("tblSPUs").Rows
                If AvailableSPUs.Contains(row(0)) Then
                    Me.SPUs.Add(New SPU(row, True))
                Else
                    Me.SPUs.Add(New SPU(row, False))
                End If
            Next

            Dim disturbanceGroupID As Integer = 0
            For i = 1 To numDTs
                disturbanceGroupID = CInt(Me.ds.Tables("tblDTs").Rows(i - 1)(0))
                For Each SPU In Me.SPUs
                    ' Every SPU's group for every type is its own ID.
                    SPU.SetDisturbanceGroup(disturbanceGroupID, SPU.ID)
                Next
            Next

            For Each SPU In SPUs
                ' The lookup maps each SPU ID to itself, since input-database groups and SPUs
                ' coincide here.
                Me.DistGroupLookupByInputDBDGID.Add(SPU.ID, SPU.ID)
            Next

            sbReclass.AppendFormat("{0}" & vbCrLf & "{1}" & vbCrLf & "0" & vbCrLf, ReclassLst, TitleLine)
            sbReclass.Append(numDTs & vbCrLf)

            ReDim Preserve DTVal(numDTs)
            i = 0
            For Each row In Me.ds.Tables("tblDTs").Rows
                sbReclass.AppendFormat("{0} ", CStr(row(0)))
                DTVal(i) = CInt(row(0))
                i = i + 1
            Next

            sbReclass.Append(vbCrLf)

            For Each row In Me.ds.Tables("tblDTs").Rows
                sbReclass.AppendFormat("{0} ", CStr(row(1)))
            Next

            sbReclass.Append(vbCrLf)

            sbReclass.Append(numSPUs & vbCrLf)

            For Each SPU In SPUs
                sbReclass.AppendFormat("{0} {1} {2} {3} ", SPU.ID, SPU.AdminBoundaryID, _
                                       SPU.EcoBoundaryID, SPU.OnOffSwitch)
                ' Every disturbance-type column holds the SPU's own ID.
                For i = 0 To numDTs - 1
                    sbReclass.AppendFormat("{0} ", SPU.ID)
                Next
                sbReclass.Append(vbCrLf)
            Next

            sw = New StreamWriter(Path.Combine(Me._workingDirectory, "reclass.lst"), False)
            If sw IsNot Nothing Then
                sw.Write(sbReclass.ToString)
                sw.Flush()
                sw.Close()
            Else
                Throw New IOException
            End If

        Catch e As Exception
            ' Failures are printed to the console and passed on, as in CreateReclass.
            Console.WriteLine(e.ToString)
            Throw
        End Try

    End Sub

#End Region

End Class
