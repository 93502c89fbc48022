' Writes three text input files into the working directory for one growth scenario: gc.inf with
' the growth-curve points, gc.par with one parameter line per curve ID, and gc.fac with factor
' records per curve and SPUID, then calls WriteSpeciesLookup. Each query is loaded by getTable
' into the shared DataSet ds and read back by the same table name. gc.inf is built by walking the
' curve ID list in tblGCID while a single forward-only row cursor moves through tblGC. Each curve
' becomes two blocks, one per species type, each a header line followed by "age value" lines, and
' IDs the list jumps over get flat placeholder blocks. Because the cursor only moves forward and
' compares curve IDs, tblGC rows must be grouped by curve ID in the same ascending order as
' tblGCID.
Imports System.IO
Imports System.Text

Partial Public Class CommonInputFiles
  Inherits BaseRetriever
#Region "gc.inf, gc.fac, gc.fac"

  '-----------------------------------------------------------------------------
  ' createGrowthCurves
  '-----------------------------------------------------------------------------
  ' <summary>Creates gc.inf and gc.par files</summary>
  ' <remarks>
  ' MODIFIED 2009.02.26 to add additional calls
  ' when a GC has only a softwood component.  As of today, we are
  ' not supporting hardwood only curves.
  '-----------------------------------------------------------------------------
  Private Sub createGrowthCurves(ByVal RunGrowthScenarioID As Integer, _
                                         ByVal RunBiomassConversionScenarioID As Integer)
    Dim iAgeClass As Integer = 1
    Dim iGCID As Integer = 0
    Dim dr As DataRow
    Dim strStmt As String
    ' strTable names the DataSet table holding the ordered curve ID list that drives both the
    ' gc.inf loop and the gc.par loop.
    Dim strTable As String = "tblGCID"

    Dim actTable As String = "tblGC"

    Dim currentGCID As Integer = -10

    Dim swGrowthCurves As StreamWriter
    Dim swGrowthCurvesPAR As StreamWriter
    Dim swGrowthCurvesFAC As StreamWriter

    '2009.02.26. Get the growth curves.  Note that we get a _GCForRetrievers,
    'which is a join based on the GC table.
    '
    getTable(strTable, Retrievers.qryStrings.qryGCStrings._qryGCIdentify & _
             RunGrowthScenarioID & _
             Retrievers.qryStrings.qryGCStrings._qryGCIdentify1, -999)


    getTable(DbXmlUtilities.DBName.TBL_AGE_CLASSES, Retrievers.qryStrings.qryGCStrings._qryAgeClassInt, -999)
    ' The first cell of the age-class query is the age step N used throughout: flat blocks run
    ' from age 0 to N, zero padding steps by N, and a curve that drops back to zero is cut one
    ' step of N earlier. This runs before the Try, so an empty result makes Rows(0) throw without
    ' being logged by the catch below.
    Dim iUsedAgeClasses As Integer = ds.Tables(DbXmlUtilities.DBName.TBL_AGE_CLASSES).Rows(0)(0)
    Dim sb As New StringBuilder
    Dim iGCIDTarget As Integer = 1
    ' iGCIDcurrent is the next curve ID expected from the list; IDs below it already have output
    ' in gc.inf.
    Dim iGCIDcurrent As Integer = 0
    Dim iMaxGCID As Integer = 0

    Try
      If swGrowthCurves IsNot Nothing Then
        swGrowthCurves.Flush()
        swGrowthCurves.Close()
      End If
      Dim fnGrowthCurves As String = Path.Combine(_workingDirectory, "gc.inf")
      ' Opening with append set to False truncates any gc.inf left by an earlier run.
      swGrowthCurves = New StreamWriter(fnGrowthCurves, False)

      ' tblGC_LSP is passed to every GCINF built below, whose flags choose the layout of each
      ' curve.
      getTable("tblGC_LSP", Retrievers.qryStrings.qryGCStrings._qryLSPbyVolume1, -999)

      iGCIDcurrent = 0
      iAgeClass = iUsedAgeClasses
      ' Curve ID 0 is always written first as two flat blocks, species type 1 then 2, each with
      ' the points (0,0) and (N,0). With N = 10 the first block reads "0 10 10 1 1 0", "0 0", "10
      ' 0". The header fields are the ID, the age of the block's last point, N, the species type,
      ' then the fixed "1 0".
      sb.AppendFormat("0 {0} {1} 1 1 0" & vbCrLf, iUsedAgeClasses, iUsedAgeClasses)
      sb.Append("0 0" & vbCrLf)
      sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
      sb.AppendFormat("0 {0} {1} 2 1 0" & vbCrLf, iUsedAgeClasses, iUsedAgeClasses)
      sb.Append("0 0" & vbCrLf)
      sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
      If swGrowthCurves IsNot Nothing Then
        swGrowthCurves.Write(sb.ToString)
        swGrowthCurves.Flush()
      Else
        Throw New IOException
      End If
      ' Setting Length to 0 empties the builder so the same instance is reused; each write below
      ' is followed by the same reset.
      sb.Length = 0


      '
      'qryGCForRetrievers_no had proper sort order to retrieve iYear as input.
      'from CBM3
      '

      '2009.02.26 Not sure we need to sort this.
      getTable("tblGC", "SELECT * FROM qryGCForRetrievers", -999)


      '2009.02.26  This loop reads the growth curves.
      '******************************************
      '* NOTE:  We are doing something strange.  
      '******************************************
      'The input growth curve data is laid out with the juveniles (50% of the GC),
      'followed by the matures (50% of the GC).  Reading this
      'data as it relates to the GCs in Access has caused us problems in the past.
      'Now we read in the SPUID from the current row.  This SPUID tells us whether
      'it is for a juvenile or for a mature (i.e., is it a row from tblGC that is
      'for a juvenile (SPUID = 1) or for a mature (SPUID = 2))?  
      'To process, we read in all of the juveniles for a GC, then we read in all
      'of the matures for the GC and append to the overall StringBuilder as if
      'we were reading  them in in that order.
      '
      Dim iGCID1 As Integer
      Dim tblSz As Integer
      ' rowIx is the forward-only cursor into tblGC. rowIx2 records where the previous curve's
      ' rows ended, which is where the zero padding for the next curve reads its first age.
      Dim rowIx As Integer = 0
      Dim rowIx2 As Integer = 0

      '2009.02.26 rowIx starts from 0.  This points to the data row with the first gc.inf at...

      iGCID1 = ds.Tables("tblGC").Rows(rowIx).Item(0)
      ' tblSz is the last valid row index. Every advance checks rowIx <= tblSz and steps back on
      ' overrun, so rowIx always points at a real row. If tblGC is empty, the Rows(0) read just
      ' above throws, and the catch logs the exception and rethrows it.
      tblSz = ds.Tables("tblGC").Rows.Count - 1

      ' tblGCID sets the output order. Each row yields at most one real curve, plus placeholders
      ' for any IDs it jumps over.
      For Each dr In ds.Tables("tblGCID").Rows
        iGCIDTarget = dr(0)

        ' A listed ID of -1 takes no part in gap filling, but it still reaches the GCINF step
        ' below.
        If iGCIDTarget <> -1 Then

          If iGCIDTarget > iGCIDcurrent Then
            ' Gap fill example: with iGCIDcurrent 0 and target 3, the current ID is raised to 1,
            ' because ID 0 was written in the header. Placeholders are then written for IDs 1 and
            ' 2, and the loop stops at 3. With target 1 the current ID is raised to 1, nothing is
            ' written, and the loop ends at 2.
            While iGCIDcurrent < iGCIDTarget

              If iGCIDcurrent < 1 Then
                iGCIDcurrent = 1
              End If
              If iGCIDcurrent <> iGCIDTarget Then
                sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, iGCIDcurrent, iUsedAgeClasses, iUsedAgeClasses, 1)
                sb.Append("0 0" & vbCrLf)
                sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
                sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, iGCIDcurrent, iUsedAgeClasses, iUsedAgeClasses, 2)
                sb.Append("0 0" & vbCrLf)
                sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)

                ' Any tblGC rows belonging to a placeholder ID are passed over, so the cursor
                ' lands on the next curve's data; rowIx2 is moved along with it.
                While iGCID1 = iGCIDcurrent
                  rowIx += 1

                  If rowIx <= tblSz Then
                    iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
                  Else
                    rowIx -= 1
                    Exit While
                  End If

                  If iGCID1 <> iGCIDcurrent Then
                    iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
                    rowIx2 = rowIx
                    Exit While
                  End If
                End While
              End If
              iGCIDcurrent += 1
            End While

            ' Placeholders for the whole gap are written in one go.
            If swGrowthCurves IsNot Nothing Then
              swGrowthCurves.Write(sb.ToString)
              swGrowthCurves.Flush()
            Else
              Throw New IOException
            End If
            sb.Length = 0
          End If

          ' Whether the target was the expected ID or a gap was just filled, iGCIDcurrent ends one
          ' past the target, ready for the next listed ID.
          If iGCIDTarget = iGCIDcurrent Then
            iGCIDcurrent += 1
          End If

          If iGCIDcurrent > iMaxGCID Then
            iMaxGCID = iGCIDcurrent
          End If
        End If 'iGCIDTarget <> -1 (more like > 0, I think)

        If currentGCID <> CInt(dr(0)) Then
          Dim GCI As New GCINF(dr(0), ds.Tables("tblGC_LSP"))

          ' Only a positive intGCID produces gc.inf output and moves the cursor past that curve's
          ' rows.
          If GCI.intGCID > 0 Then

            If GCI.HasBothSotwoodAndHardwood Then
              ' Both species are present, but neither maximum age is positive. Both blocks are
              ' flat placeholders, no points are read, and the skip loop below moves the cursor
              ' past this curve's rows.
              If GCI.MaxSoftwoodAge = 0 And GCI.MaxHardwoodAge = 0 Then
                iAgeClass = iUsedAgeClasses
                sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.SoftwoodID)
                sb.Append("0 0" & vbCrLf)
                sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
                sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.HardwoodID)
                sb.Append("0 0" & vbCrLf)
                sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
                If swGrowthCurves IsNot Nothing Then
                  swGrowthCurves.Write(sb.ToString)
                  swGrowthCurves.Flush()
                Else
                  Throw New IOException
                End If
                sb.Length = 0
              ElseIf GCI.MaxSoftwoodAge > 0 And GCI.MaxHardwoodAge = 0 Then

                ' useValue holds the last value written. Leading zeros are all written while it is
                ' still 0, and a positive value is always written. A zero after a positive value,
                ' or any negative value, ends the curve. At that row the age column is lowered by
                ' N in the DataTable, so it holds the age of the last point written. Example: ages
                ' 0,10,20,30 with values 0,5,8,0 and N = 10 write three points and leave 20 in the
                ' row at age 30.
                Dim useValue As Single = 0.0
                While iGCID1 = iGCIDTarget
                  If CSng(ds.Tables("tblGC").Rows(rowIx)(3)) = 0 And useValue = 0.0 Then
                    sb.AppendFormat("{0} {1}" & vbCrLf, CInt(ds.Tables("tblGC").Rows(rowIx)(2)).ToString, CSng(ds.Tables("tblGC").Rows(rowIx)(3)).ToString("#0.##"))
                    useValue = ds.Tables("tblGC").Rows(rowIx)(3)
                  ElseIf CSng(ds.Tables("tblGC").Rows(rowIx)(3)) > 0 Then
                    sb.AppendFormat("{0} {1}" & vbCrLf, CInt(ds.Tables("tblGC").Rows(rowIx)(2)).ToString, CSng(ds.Tables("tblGC").Rows(rowIx)(3)).ToString("#0.##"))
                    useValue = ds.Tables("tblGC").Rows(rowIx)(3)
                  Else
                    ds.Tables("tblGC").Rows(rowIx)(2) = CInt(ds.Tables("tblGC").Rows(rowIx)(2)) - iUsedAgeClasses
                    Exit While
                  End If

                  ' On reaching the next curve, the cursor steps back to this curve's last row so
                  ' the header below reads the age of its final point. iGCID1 is reset to the
                  ' target so the skip loop further down still sees this curve.
                  rowIx += 1
                  If rowIx <= tblSz Then
                    iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
                  Else
                    rowIx -= 1
                    Exit While
                  End If
                  If iGCID1 <> iGCIDTarget Then
                    rowIx -= 1
                    iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
                    Exit While
                  End If
                End While
                Dim sb1 As New StringBuilder
                ' The header needs the last age, which is known only after the points are read, so
                ' it is prepended with Insert(0). The hardwood block that follows is a flat
                ' placeholder.
                sb1.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, ds.Tables("tblGC").Rows(rowIx)(2), iUsedAgeClasses, GCI.SoftwoodID)
                sb.Insert(0, sb1.ToString)
                iAgeClass = iUsedAgeClasses
                sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.HardwoodID)
                sb.Append("0 0" & vbCrLf)
                sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
                If swGrowthCurves IsNot Nothing Then
                  swGrowthCurves.Write(sb.ToString)
                  swGrowthCurves.Flush()
                Else
                  Throw New IOException
                End If
                sb.Length = 0
              ElseIf GCI.MaxSoftwoodAge = 0 And GCI.MaxHardwoodAge > 0 Then
                iAgeClass = iUsedAgeClasses
                sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.SoftwoodID)
                sb.Append("0 0" & vbCrLf)
                sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
                ' iSwLen marks the end of the flat softwood block. The hardwood header can then be
                ' inserted at that position, between the softwood block and the hardwood points.
                Dim iSwLen As Integer = sb.Length
                Dim useValue As Single = 0.0
                While iGCID1 = iGCIDTarget
                  If CSng(ds.Tables("tblGC").Rows(rowIx)(3)) = 0 And useValue = 0.0 Then
                    sb.AppendFormat("{0} {1}" & vbCrLf, CInt(ds.Tables("tblGC").Rows(rowIx)(2)).ToString, CSng(ds.Tables("tblGC").Rows(rowIx)(3)).ToString("#0.##"))
                    useValue = ds.Tables("tblGC").Rows(rowIx)(3)
                  ElseIf CSng(ds.Tables("tblGC").Rows(rowIx)(3)) > 0 Then
                    sb.AppendFormat("{0} {1}" & vbCrLf, CInt(ds.Tables("tblGC").Rows(rowIx)(2)).ToString, CSng(ds.Tables("tblGC").Rows(rowIx)(3)).ToString("#0.##"))
                    useValue = ds.Tables("tblGC").Rows(rowIx)(3)
                  Else
                    ds.Tables("tblGC").Rows(rowIx)(2) = CInt(ds.Tables("tblGC").Rows(rowIx)(2)) - iUsedAgeClasses
                    Exit While
                  End If

                  rowIx += 1
                  If rowIx <= tblSz Then
                    iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
                  Else
                    rowIx -= 1
                    Exit While
                  End If
                  If iGCID1 <> iGCIDTarget Then
                    rowIx -= 1
                    iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
                    Exit While
                  End If

                End While
                Dim sb1 As New StringBuilder

                sb1.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, ds.Tables("tblGC").Rows(rowIx)(2), iUsedAgeClasses, GCI.HardwoodID)
                sb.Insert(iSwLen, sb1.ToString)

                If swGrowthCurves IsNot Nothing Then
                  swGrowthCurves.Write(sb.ToString)
                  swGrowthCurves.Flush()
                Else
                  Throw New IOException
                End If
                sb.Length = 0


              Else
                ' If the cursor is not on a row of this curve, the curve has no data rows and both
                ' blocks are flat placeholders.
                If CInt(ds.Tables("tblGC").Rows(rowIx)(0)) <> iGCIDTarget Then
                  iAgeClass = iUsedAgeClasses
                  sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.SoftwoodID)
                  sb.Append("0 0" & vbCrLf)
                  sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
                  sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.HardwoodID)
                  sb.Append("0 0" & vbCrLf)
                  sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
                  If swGrowthCurves IsNot Nothing Then
                    swGrowthCurves.Write(sb.ToString)
                    swGrowthCurves.Flush()
                  Else
                    Throw New IOException
                  End If
                  sb.Length = 0
                Else
                  Dim iDiff As Integer = 0
                  ' This pads with zeros up to the first recorded age. With N = 10 and a first age
                  ' of 30, iDiff is 20, and the lines "0 0", "10 0" and "20 0" come before the
                  ' data. A first age of 0 writes no padding.
                  If CInt(ds.Tables("tblGC").Rows(rowIx2)(2)) > 0 Then
                    iDiff = CInt(ds.Tables("tblGC").Rows(rowIx2)(2)) - iUsedAgeClasses
                    For j As Integer = 0 To iDiff Step iUsedAgeClasses
                      sb.AppendFormat("{0} 0" & vbCrLf, j)
                    Next
                  End If
                  Dim useValue As Single = 0.0
                  ' prevRow holds the species type in column 1 for the block being built, starting
                  ' from the curve's first row.
                  Dim prevRow As Integer = ds.Tables("tblGC").Rows(rowIx2)(1)
                  Dim currRow As Integer = 0
                  While iGCID1 = iGCIDTarget
                    currRow = ds.Tables("tblGC").Rows(rowIx)(1)
                    ' A change in column 1 closes the previous type's block. Its header takes the
                    ' age of the row before, its last point. The new type is then padded from its
                    ' own first age, so rows of one type must be contiguous within a GC.
                    If currRow <> prevRow Then
                      Dim sbPrev As New StringBuilder
                      ' Type 1 is headed with SoftwoodID; any other type value is headed with
                      ' HardwoodID.
                      If prevRow = 1 Then
                        sbPrev.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, ds.Tables("tblGC").Rows(rowIx - 1)(2), iUsedAgeClasses, GCI.SoftwoodID)
                      Else
                        sbPrev.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, ds.Tables("tblGC").Rows(rowIx - 1)(2), iUsedAgeClasses, GCI.HardwoodID)
                      End If
                      sb.Insert(0, sbPrev.ToString)
                      If swGrowthCurves IsNot Nothing Then
                        swGrowthCurves.Write(sb.ToString)
                        swGrowthCurves.Flush()
                      Else
                        Throw New IOException
                      End If
                      sb.Length = 0
                      prevRow = currRow
                      useValue = 0.0
                      iDiff = CInt(ds.Tables("tblGC").Rows(rowIx)(2)) - iUsedAgeClasses
                      For j As Integer = 0 To iDiff Step iUsedAgeClasses
                        sb.AppendFormat("{0} 0" & vbCrLf, j)
                      Next
                    End If
                    If CSng(ds.Tables("tblGC").Rows(rowIx)(3)) = 0 And useValue = 0.0 Then
                      sb.AppendFormat("{0} {1}" & vbCrLf, CInt(ds.Tables("tblGC").Rows(rowIx)(2)).ToString, CSng(ds.Tables("tblGC").Rows(rowIx)(3)).ToString("#0.##"))
                      useValue = ds.Tables("tblGC").Rows(rowIx)(3)
                    ElseIf CSng(ds.Tables("tblGC").Rows(rowIx)(3)) > 0 Then
                      sb.AppendFormat("{0} {1}" & vbCrLf, CInt(ds.Tables("tblGC").Rows(rowIx)(2)).ToString, CSng(ds.Tables("tblGC").Rows(rowIx)(3)).ToString("#0.##"))
                      useValue = ds.Tables("tblGC").Rows(rowIx)(3)
                    Else
                      ' One species type ends early: its age is lowered by N, then iNext skips the
                      ' rest of that type's rows. If the curve continues with another type, the
                      ' lowered age is copied into that type's last row (iNext - 1). The cursor
                      ' then jumps to the new type, so the type-change check above reads the
                      ' shortened age. Example: softwood ages 0 to 40 in steps of 10 with a zero
                      ' at 30 copies 20 into the row at 40, and the softwood header ends at 20.
                      ds.Tables("tblGC").Rows(rowIx)(2) = CInt(ds.Tables("tblGC").Rows(rowIx)(2)) - iUsedAgeClasses
                      Dim iNext As Integer = rowIx + 1
                      While iNext <= tblSz AndAlso CInt(ds.Tables("tblGC").Rows(iNext)(0)) = iGCIDTarget AndAlso CInt(ds.Tables("tblGC").Rows(iNext)(1)) = currRow
                        iNext += 1
                      End While
                      If iNext <= tblSz AndAlso CInt(ds.Tables("tblGC").Rows(iNext)(0)) = iGCIDTarget Then
                        ds.Tables("tblGC").Rows(iNext - 1)(2) = ds.Tables("tblGC").Rows(rowIx)(2)
                        rowIx = iNext
                        Continue While
                      End If
                      ' No other type follows in this curve, so the curve ends here and the header
                      ' below uses the lowered age in this row.
                      Exit While
                    End If

                    rowIx += 1
                    If rowIx <= tblSz Then
                      iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
                    Else
                      rowIx -= 1
                      Exit While
                    End If
                    If iGCID1 <> iGCIDTarget Then
                      rowIx -= 1
                      iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
                      Exit While
                    End If

                  End While
                  Dim sb1 As New StringBuilder

                  ' The last block's type comes from currRow. Its header takes this row's age and
                  ' goes in front of that type's points only, since any earlier type was already
                  ' written at the type change.
                  If currRow = 1 Then
                    sb1.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, ds.Tables("tblGC").Rows(rowIx)(2), iUsedAgeClasses, GCI.SoftwoodID)
                  Else
                    sb1.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, ds.Tables("tblGC").Rows(rowIx)(2), iUsedAgeClasses, GCI.HardwoodID)
                  End If
                  sb.Insert(0, sb1.ToString)

                  If swGrowthCurves IsNot Nothing Then
                    swGrowthCurves.Write(sb.ToString)
                    swGrowthCurves.Flush()
                  Else
                    Throw New IOException
                  End If
                  sb.Length = 0

                End If
              End If
            Else
              ' When only one species is present and its maximum age is 0, a single flat block is
              ' written for that type. An empty curve gets flat blocks for both types.
              If GCI.IsOnlySoftwood And GCI.MaxSoftwoodAge = 0 And Not (GCI.IsEmptyGrowthCurve) Then
                iAgeClass = iUsedAgeClasses
                sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.SoftwoodID)
                sb.Append("0 0" & vbCrLf)
                sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
              ElseIf Not (GCI.IsOnlySoftwood) And GCI.MaxHardwoodAge = 0 And Not (GCI.IsEmptyGrowthCurve) Then
                iAgeClass = iUsedAgeClasses
                sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.HardwoodID)
                sb.Append("0 0" & vbCrLf)
                sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
              ElseIf GCI.IsEmptyGrowthCurve Then
                sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.SoftwoodID)
                sb.Append("0 0" & vbCrLf)
                sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
                sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.HardwoodID)
                sb.Append("0 0" & vbCrLf)
                sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
              Else
                'MIXED
                Dim iDiff As Integer
                ' The rows are read with the same padding and cut-off rules as above.
                ' IsOnlySoftwood then decides where the points go: either into the softwood block
                ' followed by a flat hardwood block, or into the hardwood block preceded by a flat
                ' softwood block.
                If CInt(ds.Tables("tblGC").Rows(rowIx2)(2)) > 0 Then
                  iDiff = CInt(ds.Tables("tblGC").Rows(rowIx2)(2)) - iUsedAgeClasses
                  For j As Integer = 0 To iDiff Step iUsedAgeClasses
                    sb.AppendFormat("{0} 0" & vbCrLf, j)
                  Next
                End If
                Dim useValue As Single = 0.0
                While iGCID1 = iGCIDTarget
                  If CSng(ds.Tables("tblGC").Rows(rowIx)(3)) = 0 And useValue = 0.0 Then
                    sb.AppendFormat("{0} {1}" & vbCrLf, CInt(ds.Tables("tblGC").Rows(rowIx)(2)).ToString, CSng(ds.Tables("tblGC").Rows(rowIx)(3)).ToString("#0.##"))
                    useValue = ds.Tables("tblGC").Rows(rowIx)(3)
                  ElseIf CSng(ds.Tables("tblGC").Rows(rowIx)(3)) > 0 Then
                    sb.AppendFormat("{0} {1}" & vbCrLf, CInt(ds.Tables("tblGC").Rows(rowIx)(2)).ToString, CSng(ds.Tables("tblGC").Rows(rowIx)(3)).ToString("#0.##"))
                    useValue = ds.Tables("tblGC").Rows(rowIx)(3)
                  Else
                    ds.Tables("tblGC").Rows(rowIx)(2) = CInt(ds.Tables("tblGC").Rows(rowIx)(2)) - iUsedAgeClasses
                    Exit While
                  End If

                  rowIx += 1
                  If rowIx <= tblSz Then
                    iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
                  Else
                    rowIx -= 1
                    Exit While
                  End If
                  If iGCID1 <> iGCIDTarget Then
                    rowIx -= 1
                    iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
                    Exit While
                  End If

                End While
                Dim sb1 As New StringBuilder
                If GCI.IsOnlySoftwood Then
                  sb1.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, ds.Tables("tblGC").Rows(rowIx)(2), iUsedAgeClasses, GCI.SoftwoodID)
                  sb.Insert(0, sb1.ToString)
                  sb.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.HardwoodID)
                  sb.Append("0 0" & vbCrLf)
                  sb.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
                Else
                  sb1.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, iUsedAgeClasses, iUsedAgeClasses, GCI.SoftwoodID)
                  sb1.Append("0 0" & vbCrLf)
                  sb1.AppendFormat("{0} 0" & vbCrLf, iUsedAgeClasses)
                  sb1.AppendFormat("{0} {1} {2} {3} 1 0" & vbCrLf, GCI.intGCID, ds.Tables("tblGC").Rows(rowIx)(2), iUsedAgeClasses, GCI.HardwoodID)
                  sb.Insert(0, sb1.ToString)
                End If

              End If
              ' Every branch of this group leaves its blocks in sb, and they are written here
              ' once.
              If swGrowthCurves IsNot Nothing Then
                swGrowthCurves.Write(sb.ToString)
                swGrowthCurves.Flush()
              Else
                Throw New IOException
              End If
              sb.Length = 0
            End If

            'Skip the remaining records of this growth curve
            While iGCID1 = iGCIDTarget
              rowIx += 1
              If rowIx <= tblSz Then
                iGCID1 = ds.Tables("tblGC").Rows(rowIx)(0)
              Else
                rowIx -= 1
                Exit While
              End If
            End While
            ' After any branch, the cursor sits on the first row of the next curve, or on the last
            ' row at the table end. rowIx2 records that position for the next curve's padding.
            rowIx2 = rowIx
          End If

          If GCI.intGCID > iMaxGCID Then
            iMaxGCID = GCI.intGCID
          End If
        End If

      Next

      ' gc.inf is finished and closed before gc.par is opened.
      If swGrowthCurves IsNot Nothing Then
        swGrowthCurves.Flush()
        swGrowthCurves.Close()
      End If
      sb.Length = 0

      If swGrowthCurvesPAR IsNot Nothing Then
        swGrowthCurvesPAR.Write(sb.ToString)
        swGrowthCurvesPAR.Flush()
        swGrowthCurvesPAR.Close()
      End If

      Dim fnGrowthCurvesPAR As String = Path.Combine(_workingDirectory, "gc.par")
      swGrowthCurvesPAR = New StreamWriter(fnGrowthCurvesPAR, False)

      ' htForGCPAR maps a curve ID from column 0 of tblGCPAR to the value written in the second
      ' field. Hashtable.Add throws on a duplicate ID, and a missing key reads back as Nothing.
      Dim htForGCPAR As New Hashtable

      getTable("tblGCPAR", Retrievers.qryStrings.qryGCPAR.strGCPAR, -999)
      For Each dr In ds.Tables("tblGCPAR").Rows
        htForGCPAR.Add(dr(0), dr(1))
      Next
      ' Writes one gc.par line per tblGCID row, in the same order as gc.inf: the ID, its tblGCPAR
      ' value or 0, the constant 100, then the ID five more times. IDs of 0 or below always get 0
      ' in the second field. Example: ID 7 with value 3 gives "7  3 100 7 7 7 7 7".
      For Each dr In ds.Tables("tblGCID").Rows
        If CInt(dr(0)) > 0 Then
          If htForGCPAR(dr(0)) IsNot Nothing Then
            sb.AppendFormat("{0}  {1} 100 {2} {3} {4} {5} {6}" & vbCrLf, dr(0), htForGCPAR(dr(0)), dr(0), dr(0), dr(0), dr(0), dr(0))
            swGrowthCurvesPAR.Write(sb.ToString)
            swGrowthCurvesPAR.Flush()
            sb.Length = 0
          Else
            sb.AppendFormat("{0}  0 100 {1} {2} {3} {4} {5}" & vbCrLf, dr(0), dr(0), dr(0), dr(0), dr(0), dr(0))
            swGrowthCurvesPAR.Write(sb.ToString)
            swGrowthCurvesPAR.Flush()
            sb.Length = 0
          End If
        Else
          sb.AppendFormat("{0}  0 100 {1} {2} {3} {4} {5}" & vbCrLf, dr(0), dr(0), dr(0), dr(0), dr(0), dr(0))
          swGrowthCurvesPAR.Write(sb.ToString)
          swGrowthCurvesPAR.Flush()
          sb.Length = 0
        End If
      Next

      ' sb is already empty here, so this only flushes and closes gc.par.
      If swGrowthCurvesPAR IsNot Nothing Then
        swGrowthCurvesPAR.Write(sb.ToString)
        swGrowthCurvesPAR.Flush()
        swGrowthCurvesPAR.Close()
      End If
      sb.Length = 0

      Dim lngGCFACRecords As Integer = 0
      Dim lngTempCount As Integer = 0
      Dim CurGC As Integer = 0

      ' Now create a listing of the growth curve factors gc.fac

      Dim fnGrowthCurvesFAC As String = Path.Combine(_workingDirectory, "gc.fac")
      swGrowthCurvesFAC = New StreamWriter(fnGrowthCurvesFAC, False)
      lngGCFACRecords = 0

      ' The factor query is formatted with both scenario IDs passed in, the biomass conversion
      ' scenario first and the growth scenario second.
      getTable("tblGCFAC", String.Format(qryStrings.qryGCFAC.strGCFAC, _
                                               RunBiomassConversionScenarioID, _
                                               RunGrowthScenarioID), -999)

      'People can restart a simulation when using the same archive index
      'Apparently, it is a feature.  But if you just upload new bio conv and
      'growth scenarios, then restart the last scenario and run, you get the old
      'factors.  This puts a stop to it.

      Dim gcfacs As New SortedDictionary(Of Integer, SortedDictionary(Of Integer, GCFAC()))
      Dim pair As GCFAC()

      ' Factors are grouped by curve ID and then by SPUID. The sorted dictionaries make the output
      ' ascending by curve ID and then SPUID, whatever the query's row order.
      For Each dr In ds.Tables("tblGCFAC").Rows
        Dim curFac As New GCFAC(dr)
        If Not gcfacs.ContainsKey(curFac.GCID) Then gcfacs.Add(curFac.GCID, New SortedDictionary(Of Integer, GCFAC()))
        If Not gcfacs(curFac.GCID).ContainsKey(curFac.SPUID) Then
          ' Each new curve and SPUID pair gets default records for type 1 and type 2, so both
          ' lines are written even when the query returns only one species type. Only slots 0 and
          ' 1 are filled and read: slot 0 takes type 1 and slot 1 any other type, and a later row
          ' for the same slot replaces the earlier one.
          pair = New GCFAC(2) {}
          pair(0) = New GCFAC(curFac.GCID, 1, curFac.SPUID)
          pair(1) = New GCFAC(curFac.GCID, 2, curFac.SPUID)
          gcfacs(curFac.GCID).Add(curFac.SPUID, pair)
        End If
        If curFac.SpeciesTypeID = 1 Then
          gcfacs(curFac.GCID)(curFac.SPUID)(0) = curFac
        Else
          gcfacs(curFac.GCID)(curFac.SPUID)(1) = curFac
        End If
      Next

      ' For each curve and SPUID, the softwood record is appended before the hardwood record, and
      ' the whole text is written in one go.
      For Each gc As KeyValuePair(Of Integer, SortedDictionary(Of Integer, GCFAC())) In gcfacs
        For Each spu As KeyValuePair(Of Integer, GCFAC()) In gc.Value
          Dim SoftwoodGCFAC As GCFAC = spu.Value(0)
          AppendToGCFacString(sb, SoftwoodGCFAC)
          Dim hardwoodGCFAC As GCFAC = spu.Value(1)
          AppendToGCFacString(sb, hardwoodGCFAC)
        Next
      Next

      If swGrowthCurvesFAC IsNot Nothing Then
        swGrowthCurvesFAC.Write(sb.ToString)
        swGrowthCurvesFAC.Flush()
        swGrowthCurvesFAC.Close()
      End If
      sb.Length = 0

      ' WriteSpeciesLookup is called only after gc.fac is written and closed, with the same two
      ' scenario IDs.
      WriteSpeciesLookup(RunBiomassConversionScenarioID, RunGrowthScenarioID)

    Catch ex As Exception
      ' Errors are logged as fatal and traced, then rethrown with Throw, so the caller sees the
      ' original exception and its stack trace.
      Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Fatal)
      Trace.WriteLine(ex.ToString)
      Throw
    Finally
      ' The gc.inf, gc.par and gc.fac writers are closed on every path, including when an exception is thrown.
      If swGrowthCurves IsNot Nothing Then
        swGrowthCurves.Close()
      End If
      If swGrowthCurvesPAR IsNot Nothing Then
        swGrowthCurvesPAR.Close()
      End If
      If swGrowthCurvesFAC IsNot Nothing Then
        swGrowthCurvesFAC.Close()
      End If
    End Try
  End Sub

#End Region

End Class
