' Builds two plain-text model input files in the working directory from query results that
' getTable loads into the shared dataset ds. createSoilDef2 runs its scenario queries first, wraps
' eco-boundary and soil-pool rows in EcoBoundary and SoilPool objects, and writes space-separated
' parameter lines to soildef2.inf. createMakeListDisturbanceMatrixLookupFile and
' createDisturbanceMatrixLookupFile both write disturbanceMatrixOrder.txt and both replace any
' existing file, so whichever runs later decides its contents. Each table read from ds must
' already have been filled by a getTable call in the same method.
#Region " Imports "

Imports System.IO
Imports System.Collections
Imports System.Text
Imports Logger
Imports System.Collections.Generic

#End Region

Partial Public Class CommonInputFiles
    Inherits BaseRetriever

#Region " Data Members "

#End Region


#Region " Create Soildef2.inf "

  ''' <summary>
  ''' Builds soildef2.inf for one DOM turnover scenario and one biomass turnover scenario. The same
  ''' StringBuilder first holds each query text and then the file text. Its lines are written in a
  ''' fixed order: eco rate rows, soil pool rows, root rows, pool decay rows, peat rows, the branch
  ''' snag row, the transfer rate and the root proportions.
  ''' </summary>
  Private Sub createSoilDef2(ByVal RunDOMTurnoverScenarioID As Integer, ByVal RunBiomassTurnoverScenarioID As Integer)
    Dim soildef2 As New System.Text.StringBuilder
    Dim arrRunDOMEcoprops As New ArrayList
    Dim intCounter As Integer
    Dim ecoCounter As Integer
    Dim stwrSoilDef2 As StreamWriter
    Dim SinglePark As Boolean
    Dim spObjs As New ArrayList
    Dim eco As EcoBoundary
    Dim sp As SoilPool

    'create StringBuilder object for storing the SoilDef2 data
    'create Array for storing EcoBoundary objects

    intCounter = 0

    'START Get Commented lines
    soildef2.AppendFormat("{0} {1};", qryStrings.qrySoilDef2._qryCommentLine, RunDOMTurnoverScenarioID)
    ' Each query is composed in soildef2 and the builder is cleared right after the call, so the
    ' later file text does not start with leftover query text.
    getTable("tblRunDOMTurnoverScenario", soildef2.ToString, -999)
    soildef2.Length = 0
    'EndGet Commented lines

    'START EcoBoundary parameters
    soildef2.AppendFormat("{0} {1};", qryStrings.qrySoilDef2._qryEcoBoundaryProps, RunDOMTurnoverScenarioID)
    getTable("tblRunDOMTurnoverEcoParameters", soildef2.ToString, -999)
    soildef2.Length = 0
    'END EcoBoundary parameters

    'START SoilPool parameters
    soildef2.AppendFormat("{0} {1};", qryStrings.qrySoilDef2._qrySoilPoolProps, RunDOMTurnoverScenarioID)
    getTable("tblRunDOMTurnoverSoilPoolParameters", soildef2.ToString, -999)
    soildef2.Length = 0
    'END SoilPool parameters

    soildef2.AppendFormat("{0} {1} {2}", qryStrings.qrySoilDef2._qryRootTurnOverProps1, RunBiomassTurnoverScenarioID, qryStrings.qrySoilDef2._qryRootTurnOverProps2)
    ' The root and branch snag queries take the biomass scenario ID between two query fragments,
    ' not the DOM scenario ID.
    getTable("tblRunDOMTurnoverRootParameters", soildef2.ToString, -999)
    soildef2.Length = 0
    'END Root Turnover Rate Ratios

    soildef2.AppendFormat("{0} {1}", qryStrings.qrySoilDef2._qryPeat, RunDOMTurnoverScenarioID)
    getTable("tblRunDOMTurnoverPeatParameters", soildef2.ToString, -999)
    soildef2.Length = 0

    soildef2.AppendFormat("{0} {1} {2}", qryStrings.qrySoilDef2._qryBranchSnagRatio1, RunBiomassTurnoverScenarioID, qryStrings.qrySoilDef2._qryBranchSnagRatio2)
    getTable("tblRunDOMTurnoverBranchSnagParameters", soildef2.ToString, -999)
    soildef2.Length = 0

    Dim fd As Integer
    Dim Uncertainty As String
    Dim defaultValue As String

    ' The first column of each scenario row is written as its own line with a leading apostrophe,
    ' ahead of all numeric data.
    For Each row In ds.Tables("tblRunDOMTurnoverScenario").Rows
      soildef2.AppendFormat("'{0}" & vbNewLine, CStr(row.Item(0)))
    Next

    For Each row In ds.Tables("tblRunDOMTurnoverEcoParameters").Rows
      arrRunDOMEcoprops.Add(New EcoBoundary(row))
    Next

    For Each row In ds.Tables("tblRunDOMTurnoverSoilPoolParameters").Rows
      spObjs.Add(New SoilPool(row))
    Next

    ' Each of the eight eco loops writes one line with one value per eco boundary in row order,
    ' and only the first value gets a leading "0 ". For example, rates 0.1 and 0.25 give "0
    ' 0.100000 0.250000 " with a trailing space, since "###0.000000" pads to six decimals.
    ecoCounter = 0
    For Each eco In arrRunDOMEcoprops
      If ecoCounter = 0 Then
        soildef2.AppendFormat("0 {0} ", Format(eco.SoftwoodFoliageFallRate, "###0.000000"))
      Else
        soildef2.AppendFormat("{0} ", Format(eco.SoftwoodFoliageFallRate, "###0.000000"))
      End If
      ecoCounter = ecoCounter + 1
    Next
    soildef2.Append(vbNewLine)

    ecoCounter = 0
    For Each eco In arrRunDOMEcoprops
      If ecoCounter = 0 Then
        soildef2.AppendFormat("0 {0} ", Format(eco.HardwoodFoliageFallRate, "###0.000000"))
      Else
        soildef2.AppendFormat("{0} ", Format(eco.HardwoodFoliageFallRate, "###0.000000"))
      End If
      ecoCounter = ecoCounter + 1
    Next
    soildef2.Append(vbNewLine)

    ecoCounter = 0
    For Each eco In arrRunDOMEcoprops
      If ecoCounter = 0 Then
        soildef2.AppendFormat("0 {0} ", Format(eco.SoftwoodBranchTurnOverRate, "###0.000000"))
      Else
        soildef2.AppendFormat("{0} ", Format(eco.SoftwoodBranchTurnOverRate, "###0.000000"))
      End If
      ecoCounter = ecoCounter + 1
    Next
    soildef2.Append(vbNewLine)

    ecoCounter = 0
    For Each eco In arrRunDOMEcoprops
      If ecoCounter = 0 Then
        soildef2.AppendFormat("0 {0} ", Format(eco.HardwoodBranchTurnOverRate, "###0.000000"))
      Else
        soildef2.AppendFormat("{0} ", Format(eco.HardwoodBranchTurnOverRate, "###0.000000"))
      End If
      ecoCounter = ecoCounter + 1
    Next
    soildef2.Append(vbNewLine)

    ecoCounter = 0
    For Each eco In arrRunDOMEcoprops
      If ecoCounter = 0 Then
        soildef2.AppendFormat("0 {0} ", Format(eco.SoftwoodStemSnagToDOM, "###0.000000"))
      Else
        soildef2.AppendFormat("{0} ", Format(eco.SoftwoodStemSnagToDOM, "###0.000000"))
      End If
      ecoCounter = ecoCounter + 1
    Next
    soildef2.Append(vbNewLine)

    ecoCounter = 0
    For Each eco In arrRunDOMEcoprops
      If ecoCounter = 0 Then
        soildef2.AppendFormat("0 {0} ", Format(eco.HardwoodStemSnagToDOM, "###0.000000"))
      Else
        soildef2.AppendFormat("{0} ", Format(eco.HardwoodStemSnagToDOM, "###0.000000"))
      End If
      ecoCounter = ecoCounter + 1
    Next
    soildef2.Append(vbNewLine)

    ecoCounter = 0
    For Each eco In arrRunDOMEcoprops
      If ecoCounter = 0 Then
        soildef2.AppendFormat("0 {0} ", Format(eco.SoftwoodBranchSnagToDOM, "###0.000000"))
      Else
        soildef2.AppendFormat("{0} ", Format(eco.SoftwoodBranchSnagToDOM, "###0.000000"))
      End If
      ecoCounter = ecoCounter + 1
    Next
    soildef2.Append(vbNewLine)

    ecoCounter = 0
    For Each eco In arrRunDOMEcoprops
      If ecoCounter = 0 Then
        soildef2.AppendFormat("0 {0} ", Format(eco.HardwoodBranchSnagToDOM, "###0.000000"))
      Else
        soildef2.AppendFormat("{0} ", Format(eco.HardwoodBranchSnagToDOM, "###0.000000"))
      End If
      ecoCounter = ecoCounter + 1
    Next
    soildef2.Append(vbNewLine)

    ' Soil pool 12 is left out of the decay rate, reference temperature and Q10 lines, so these
    ' lines have one value fewer than the pool count when that pool is present.
    For Each sp In spObjs
      If sp.ID <> 12 Then
        soildef2.AppendFormat("{0} ", Format(sp.OrganicMatterDecayRate, "###0.000000"))
      End If
    Next
    soildef2.Append(vbNewLine)

    For Each sp In spObjs
      If sp.ID <> 12 Then
        soildef2.AppendFormat("{0} ", Format(sp.ReferenceTemp, "###0.000000"))
      End If
    Next
    soildef2.Append(vbNewLine)

    For Each sp In spObjs
      If sp.ID <> 12 Then
        soildef2.AppendFormat("{0} ", Format(sp.Q10, "###0.000000"))
      End If
    Next
    soildef2.Append(vbNewLine)

    'StandInit is always written out.
    'This is not implemented but is there for z compatibility.
    soildef2.Append("1" & vbNewLine)

    ' With more or fewer than one root row, each row becomes a line of its columns 0, 2 and 3, and
    ' zero rows write nothing. With exactly one row, two lines are always written and column 1
    ' picks the line that carries the values.
    SinglePark = ds.Tables("tblRunDOMTurnoverRootParameters").Rows.Count = 1
    If Not SinglePark Then
      For Each row In ds.Tables("tblRunDOMTurnoverRootParameters").Rows()
        soildef2.AppendFormat("{0} ", Format(row.Item(0), "###0.000000"))
        soildef2.AppendFormat("{0} ", Format(row.Item(2), "###0.000000"))
        soildef2.AppendFormat("{0} ", Format(row.Item(3), "###0.000000"))
        soildef2.Append(vbNewLine)
      Next

    Else

      'setup the defaults
      Uncertainty = "0.000 0.000 0.000 "
      defaultValue = "0.000 0.000 0.000 "

      ' For a single row (0.5, 3, 0.2, 0.1), the first line stays "0.000 0.000 0.000 " and the
      ' second becomes "0.500000 0.200000 0.100000". Any type other than 1 or 3 stops the whole
      ' file with an exception.
      Dim rootRow As DataRow = ds.Tables("tblRunDOMTurnoverRootParameters").Rows(0)
      fd = Convert.ToInt32(rootRow.Item(1))
      If fd = 1 Then
        Uncertainty = String.Format("{0} {1} {2}", Format(rootRow.Item(0), "###0.000000"), _
                                                     Format(rootRow.Item(2), "###0.000000"), _
                                                     Format(rootRow.Item(3), "###0.000000"))
      ElseIf fd = 3 Then
        defaultValue = String.Format("{0} {1} {2}", Format(rootRow.Item(0), "###0.000000"), _
                                                     Format(rootRow.Item(2), "###0.000000"), _
                                                     Format(rootRow.Item(3), "###0.000000"))
      Else
        Throw New Exception("Forest type must be 1 or 3")

      End If
      soildef2.AppendLine(Uncertainty).AppendLine(defaultValue)

    End If

    ' Pools 7 and 12 are both excluded from the two maximum decay rate lines. The atmosphere
    ' proportion line that follows includes every pool.
    For Each sp In spObjs
      If Not sp.ID = 7 And Not sp.ID = 12 Then
        soildef2.AppendFormat("{0} ", Format(sp.MaxSoftwoodDecayRate, "###0.000000"))
      End If
    Next
    soildef2.Append(vbNewLine)

    For Each sp In spObjs
      If Not sp.ID = 7 And Not sp.ID = 12 Then
        soildef2.AppendFormat("{0} ", Format(sp.MaxHardwoodDecayRate, "###0.000000"))
      End If
    Next
    soildef2.Append(vbNewLine)

    For Each sp In spObjs
      soildef2.AppendFormat("{0} ", Format(sp.PropToAtmosphere, "###0.000000"))
    Next
    soildef2.Append(vbNewLine)

    ' Each peat row becomes its own line holding its first two columns.
    For Each row In ds.Tables("tblRunDOMTurnoverPeatParameters").Rows()
      soildef2.AppendFormat("{0} {1}" & vbNewLine, Format(row.Item(0), "###0.000000"), Format(row.Item(1), "###0.000000"))
    Next

    ' With several branch snag rows, column 1 of each row goes onto one line. With exactly one
    ' row, column 0 must be 1 or 3: type 1 gives "value 0 " and type 3 gives "0 value ", so the
    ' line always has two entries.
    SinglePark = ds.Tables("tblRunDOMTurnoverBranchSnagParameters").Rows.Count = 1
    If Not SinglePark Then

      For Each row In ds.Tables("tblRunDOMTurnoverBranchSnagParameters").Rows
        soildef2.AppendFormat("{0} ", Format(row.Item(1), "###0.000000"))
      Next

    Else

      'populate dummy initializers for the branch snag to DOM transfer ratio
      'as these are not uncertainties for the forest type 1 and 3 landscape level scenarios.

      Dim softwoodDefault As String = "0 "  'setup the defaults
      Dim hardwoodDefault As String = "0 "

      Dim row As DataRow = ds.Tables("tblRunDOMTurnoverBranchSnagParameters").Rows(0)
      Dim forestTypeID As Integer = Convert.ToInt32(row.Item(0))
      If forestTypeID = 1 Then
        'this is the defaults for a landscape scenario with forest type ID 1
        softwoodDefault = String.Format("{0} ", Format(row.Item(1), "###0.000000"))
      ElseIf forestTypeID = 3 Then
        'this is the defaults for a landscape scenario with forest type ID 3
        hardwoodDefault = String.Format("{0} ", Format(row.Item(1), "###0.000000"))
      Else
        Throw New Exception("ForestTypeID must be either 1 or 3")
      End If

      soildef2.Append(softwoodDefault).Append(hardwoodDefault)

    End If

    ' Ends the branch snag line in both branches.
    soildef2.Append(vbNewLine)


    getTable("tblSlowAGToBGTransferRate", qryStrings.qrySoilDef2._qrySlowAGToBGTransferRate, -999)
    ' Only the first column of the first row of the transfer rate result is used.
    soildef2.AppendFormat("{0} ", Format(ds.Tables("tblSlowAGToBGTransferRate").Rows(0).Item(0), "###0.000000"))
    soildef2.Append(vbNewLine)

    ' The query text is a format string whose placeholder is filled with the biomass scenario ID.
    getTable("_qryRootToDOMProportions", String.Format(qryStrings.qrySoilDef2._qryRootToDOMProportions, RunBiomassTurnoverScenarioID), -999)

    ' If the query returns no table or no rows, no root proportion lines are written. Otherwise
    ' each row must have forest type 1 or 3 and both proportions within 0 to 1, or an exception
    ' stops the file before it is written.
    If Not ds.Tables("_qryRootToDOMProportions") Is Nothing AndAlso ds.Tables("_qryRootToDOMProportions").Rows.Count > 0 Then
      Dim forTypeID As Integer
      Dim fineRootDOMProportion As Double
      Dim coarseRootDOMProportion As Double
      For Each propRow As DataRow In ds.Tables("_qryRootToDOMProportions").Rows
        forTypeID = Convert.ToInt32(propRow("ForestTypeID"))
        If Not (forTypeID = 1 Or forTypeID = 3) Then
          Throw New Exception("invalid forest type in tblRootTurnoverAGSplit.  It must be either 1 or 3")
        End If
        fineRootDOMProportion = Convert.ToDouble(propRow("FineRootTurnoverAGVeryFastProportion"))
        If fineRootDOMProportion > 1 Or fineRootDOMProportion < 0 Then
          Throw New Exception("invalid fine root proportion in tblRootTurnoverAGSplit.  It must be greater than or equal to 0 and less than or equal to 1")
        End If

        coarseRootDOMProportion = Convert.ToDouble(propRow("CoarseRootTurnoverAGFastProportion"))
        If coarseRootDOMProportion > 1 Or coarseRootDOMProportion < 0 Then
          Throw New Exception("invalid fine coarse root proportion in tblRootTurnoverAGSplit.  It must be greater than or equal to 0 and less than or equal to 1")
        End If

        ' Each valid row becomes one line of "fine coarse", for example "0.250000 0.500000".
        soildef2.Append(Format(fineRootDOMProportion, "###0.000000"))
        soildef2.Append(" ")
        soildef2.Append(Format(coarseRootDOMProportion, "###0.000000"))
        soildef2.AppendLine()

      Next
    End If

    ' The append flag is False, so any existing soildef2.inf is replaced. Nothing is written to
    ' disk until the whole text is built, so an exception above leaves the previous file
    ' untouched.
    stwrSoilDef2 = New StreamWriter(Path.Combine(_workingDirectory, "soildef2.inf"), False)

    If Not stwrSoilDef2 Is Nothing Then
      stwrSoilDef2.Write(soildef2.ToString)
      stwrSoilDef2.Flush()
      stwrSoilDef2.Close()

    Else
      Throw New IOException()

    End If

  End Sub


#End Region

#Region " create disturbance order file "

  ''' <summary>
  ''' Writes disturbanceMatrixOrder.txt from the archive association tables. The output has one line
  ''' per distinct disturbance type and SPU row, in the form "type counter [DMID] -1".
  ''' </summary>
  Private Sub createMakeListDisturbanceMatrixLookupFile()

    Dim row As DataRow
    Dim rows As DataRow()
    Dim defaultSPUID As Integer
    Dim defaultEcoBoundaryID As Integer

    Me.getTable("tblStandInitDistScenarioLookup", "Select * From tblStandInitDistScenarioLookup", -999)
    Me.getTable("tblDisturbanceType", "Select * From tblDisturbanceType", -999)
    Me.getTable("tblSPU", "Select * From tblSPU", -999)

    Dim DMSPUAssociations As DataTable = ArchiveIndexDataset.DMAssociationSPUDefaultForm.Table
    Dim DMAssociations As DataTable = ArchiveIndexDataset.DMAssociationDefaultForm.Table
    Dim spuLookup As DataTable = ArchiveIndexDataset.SPUDefaultForm.Table

    Dim sb As New System.Text.StringBuilder()
    ' The dictionary serves as a set of disturbance type IDs, each key mapping to itself. Historic
    ' and last-pass types shared by several scenarios are written only once.
    Dim disTypes As New System.Collections.Generic.Dictionary(Of Integer, Integer)()

    Dim histDist As Integer
    Dim lastDist As Integer
    Dim row2 As DataRow
    For Each row2 In ds.Tables("tblStandInitDistScenarioLookup").Rows
      histDist = Convert.ToInt32(row2("HistoricDistTypeID"))
      lastDist = Convert.ToInt32(row2("LastPassDistTypeID"))
      If (Not disTypes.ContainsKey(histDist)) Then
        disTypes.Add(histDist, histDist)
      End If
      If (Not disTypes.ContainsKey(lastDist)) Then
        disTypes.Add(lastDist, lastDist)
      End If
    Next


    Dim DTIDOut As Integer
    Dim defaultDistTypeID As Integer
    Dim currentDTRow As DataRow
    Dim counter As Integer
    Dim dtid As KeyValuePair(Of Integer, Integer)
    For Each dtid In disTypes

      ' The counter restarts at 1 for each disturbance type and numbers SPU rows in table order.
      ' For example, type 5 on the second SPU with DMID 42 gives "5 2 42 -1".
      counter = 1
      ' Only the first matching disturbance type row is used, and its default type picks the
      ' lookup. Default type 1 is matched by SPU, and any other type is matched by the SPU's eco
      ' boundary.
      row = ds.Tables("tblDisturbanceType").Select("DistTypeID = " & dtid.Key())(0)
      defaultDistTypeID = Convert.ToInt32(row("DefaultDistTypeID"))

      If defaultDistTypeID = 1 Then
        For Each defaultSPU As DataRow In ds.Tables("tblSPU").Rows
          sb.Append(dtid.Key() & " " & counter)

          defaultSPUID = Convert.ToInt32(defaultSPU("DefaultSPUID"))
          rows = DMSPUAssociations.Select("DefaultDisturbanceTypeID = " & defaultDistTypeID & _
                 "AND SPUID = " & defaultSPUID)
          ' The DMID is appended only when exactly one association matches. Otherwise the line has
          ' no DMID, for example "5 2 -1".
          If rows.Length = 1 Then
            DTIDOut = Convert.ToInt32(rows(0)("DMID"))
            sb.Append(" " & DTIDOut)
          End If
          sb.AppendLine(" -1")
          counter = counter + 1
        Next
      Else
        For Each row3 As DataRow In ds.Tables("tblSPU").Rows
          sb.Append(dtid.Key() & " " & counter)

          defaultSPUID = Convert.ToInt32(row3("DefaultSPUID"))
          ' The SPU's eco boundary comes from the first archive SPU row with that default SPU ID.
          currentDTRow = spuLookup.Select("SPUID = " & defaultSPUID)(0)
          defaultEcoBoundaryID = Convert.ToInt32(currentDTRow("EcoBoundaryID"))
          rows = DMAssociations.Select("DefaultDisturbanceTypeID = " & defaultDistTypeID & _
                 "AND DefaultEcoBoundaryID = " & defaultEcoBoundaryID)
          If rows.Length = 1 Then
            DTIDOut = Convert.ToInt32(rows(0)("DMID"))
            sb.Append(" " & DTIDOut)
          End If
          sb.AppendLine(" -1")

          counter = counter + 1
        Next
      End If

    Next

    ' WriteAllText writes the whole text at once, replacing any existing file.
    File.WriteAllText(Path.Combine(_workingDirectory, "disturbanceMatrixOrder.txt"), sb.ToString())

  End Sub

  'Creates a text file that list the disturbance matrix order

  Private Sub createDisturbanceMatrixLookupFile(ByVal intRunDMScenarioID As Integer, ByVal intRunDisturbanceScenarioID As Integer)

    ' The disturbance type list comes from one of two queries, depending on whether
    ' tblDisturbanceTypeOrder has data. Each line holds a default type, the value the SPU maps it
    ' to, the column 3 lookup values and a closing -1.
    Dim DTs As Integer = 0
    Dim counter As Integer = 0
    Dim DTDefault As Integer

    Dim stwrDMOrder As StreamWriter
      Dim dtSPU As Integer = 0
      Dim strMatrix As New StringBuilder
      Dim DMMatrixList As New Hashtable

    Dim sb As New System.Text.StringBuilder()
    'create new StringBuilder object for storing the data
    'create new Hashtable object for storing the disturbance matrix pattern
    'create new StringBuilder object for temporarily storing the disturbance matrix rows

    Try
      ' If the file cannot be opened, a console message is written and the method returns without
      ' any lookup work.
      stwrDMOrder = New StreamWriter(Path.Combine(_workingDirectory, "disturbanceMatrixOrder.txt"), False)

      Logger.Log.WriteLine("Creating disturbanceMatrixOrder.txt ...", Logger.EnumModule.LogIcons.Information)
    Catch
      'if a problem occurs, write out a message and exit
      Console.Write("No information exists for the disturbance matrix order file.")
      Return

    End Try

    Try

      'if the DistTypeOrder was found, run code for creating DT order file based off that table.

      If DataExists("tblDisturbanceTypeOrder") Then
        getTable("tblDTs", qryStrings.qryReclass.strDT(True), -999)
      Else
        getTable("tblDTs", qryStrings.qryReclass.strDT(False), -999)
      End If

      DTs = ds.Tables("tblDTs").Rows.Count

      'get the default disturbance type ID for the working disturbance type
      For counter = 1 To DTs

        ' Column 0 of each disturbance type row is the default type passed to each SPU and to the
        ' lookup query.
        DTDefault = CInt(ds.Tables("tblDTs").Rows(counter - 1).Item(0))

        For Each thisSPU As SPU In SPUs

          ' DMMatrixList records which dtSPU values have already been written for the current
          ' disturbance type. A line is added only for a value not yet seen, so SPUs sharing a
          ' value produce a single line.
          dtSPU = thisSPU.item(DTDefault)
          If CStr(DMMatrixList(dtSPU)) = Nothing Then
            strMatrix.AppendFormat("{0} {1} ", DTDefault, dtSPU)

            ' The lookup query is assembled from four fragments around the scenario ID, the
            ' default type and the SPU's ID. Each lookup row adds its column 3 value, padded with
            ' spaces, before "-1".
            getTable("tblDMIDLookup", qryStrings.qryDSM.qryDSMLookupOrder1 & CStr(intRunDMScenarioID) & _
                                      qryStrings.qryDSM.qryDSMLookupOrder2 & CStr(DTDefault) & _
                                      qryStrings.qryDSM.qryDSMLookupOrder3 & CStr(thisSPU.ID) & _
                                      qryStrings.qryDSM.qryDSMLookupOrder4, -999)

            For Each row In ds.Tables("tblDMIDLookup").Rows

              strMatrix.AppendFormat(" {0} ", row.Item(3))

            Next
            strMatrix.Append("-1")
            ' sb takes a copy of all of strMatrix so far, not just this line, and the copy goes
            ' into DMMatrixList. Within this method the stored value is only tested for presence.
            sb.Append(strMatrix.ToString())
            ' The newline is added after the copy, so each line in strMatrix ends with a line
            ' break.
            strMatrix.Append(vbNewLine)

            DMMatrixList.Add(dtSPU, sb.ToString())
            sb.Length = 0

          End If

        Next

        ' Clearing the table lets the same dtSPU value be written again under the next disturbance
        ' type.
        DMMatrixList.Clear()

      Next


      ' The accumulated text is written once after all types are processed. An exception earlier
      ' in the loop leaves the file as created on opening, with none of the lines.
      If Not stwrDMOrder Is Nothing Then
        stwrDMOrder.Write(strMatrix.ToString)
        stwrDMOrder.Flush()
        stwrDMOrder.Close()
      Else
        Throw New IOException()
      End If


    Catch e As Exception
      ' Errors are logged twice, once as a summary and once with full details, and also go to the
      ' console. The writer is then closed, and the exception does not reach the caller.
      Logger.Log.WriteLine("An error occured while trying to create the disturbanceMatrixOrder.txt file", Logger.EnumModule.LogIcons.Error)
      Logger.Log.WriteLine(e.ToString(), Logger.EnumModule.LogIcons.Error)
      Console.WriteLine(e.ToString())
      If Not stwrDMOrder Is Nothing Then
        stwrDMOrder.Close()
      End If

    End Try
  End Sub

#End Region


End Class
