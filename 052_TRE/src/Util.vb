Module Util
    ''' <summary>
    ''' Shared by both CheckAssociation overloads and read by CheckEachAllAgeRangesFailed, so the
    ''' overlap check always uses whichever filter was set last. It is Nothing until a
    ''' CheckAssociation call has run.
    ''' </summary>
    Dim dvSpuTrLookupBySpuTrAndFTIDs As DataView

    ''' <summary>
    ''' Checks to see if a SPU Source Transition Rule pair has been associated to a forest type.
    ''' </summary>
    ''' <param name="SPUGrpTRID"></param>
    ''' <param name="forestTypeID"></param>
    ''' <returns></returns>
    Function CheckAssociation(ByVal SPUGrpTRID As Integer, _
                              ByVal forestTypeID As Integer) As Boolean

        dvSpuTrLookupBySpuTrAndFTIDs = New DataView(GeneratedDataset.SPUGroupTRScenarioLookupForm.Table())

        ' Both values are Integers, so they can be joined into the filter text without quoting.
        dvSpuTrLookupBySpuTrAndFTIDs.RowFilter = "[SPUGroupTRScenarioID] = " & SPUGrpTRID & " and " & _
                                                 "[ClassifierSetID] = " & forestTypeID

        dvSpuTrLookupBySpuTrAndFTIDs.Sort = "OptionID ASC"

        ' True when at least one lookup row matches. The sort does not change the count.
        CheckAssociation = IIf(dvSpuTrLookupBySpuTrAndFTIDs.Count > 0, True, False)

    End Function

    ''' <summary>
    ''' Checks to see if a SPU Source Transition Rule pair has been associated to a forest type.
    ''' </summary>
    ''' <param name="SPUGrpTRID"></param>
    ''' <returns></returns>
    Function CheckAssociation(ByVal SPUGrpTRID As Integer) As Boolean

        dvSpuTrLookupBySpuTrAndFTIDs = New DataView(GeneratedDataset.SPUGroupTRScenarioLookupForm.Table())

        dvSpuTrLookupBySpuTrAndFTIDs.RowFilter = "[SPUGroupTRScenarioID] = " & SPUGrpTRID

        dvSpuTrLookupBySpuTrAndFTIDs.Sort = "OptionID ASC"

        CheckAssociation = IIf(dvSpuTrLookupBySpuTrAndFTIDs.Count > 0, True, False)

    End Function

    ''' <summary>
    ''' Validation logic for a particular age range
    ''' </summary>
    ''' <param name="ageStart"></param>
    ''' <param name="ageEnd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ValidateAgeSetting(ByVal ageStart As Integer, _
                               ByVal ageEnd As Integer, _
                               ByVal forSoft As Boolean) As Boolean

        ' A range where start equals end is accepted as a single age.
        ValidateAgeSetting = True

        '-1 represents a non touched value meaning the user didn't provide a value
        If ageStart = -1 OrElse ageEnd = -1 Then

            ValidateAgeSetting = False

            'Check to make sure beginning age value is <= ending age value.
        ElseIf ageStart > ageEnd Then

            ValidateAgeSetting = False

            'Check the range against the existing softwood or hardwood ranges.
        ElseIf CheckEachAllAgeRangesFailed(ageStart, ageEnd, forSoft) Then

            ValidateAgeSetting = False

        End If

    End Function

    ''' <summary>
    ''' Does not check against other age bounds
    ''' </summary>
    ''' <param name="ageStart"></param>
    ''' <param name="ageEnd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ValidateBasicAgeSetting(ByVal ageStart As Integer, _
                                     ByVal ageEnd As Integer) As Boolean

        ValidateBasicAgeSetting = True

        '-1 represents a non touched value meaning the user didn't provide a value
        If ageStart = -1 OrElse ageEnd = -1 Then

            ValidateBasicAgeSetting = False

            'Check to make sure beginning age value is <= ending age value.
        ElseIf ageStart > ageEnd Then

            ValidateBasicAgeSetting = False

        End If

    End Function


    Function AddTROptionAndSPUTrLookup(ByVal sourceSPUTrAssumptionID As Integer, _
                                       ByVal classifierSetId As Integer, _
                                       ByVal beginSWAge As Integer, _
                                       ByVal endSWAge As Integer, _
                                       ByVal beginHWAge As Integer, _
                                       ByVal endHWAge As Integer, _
                                       ByVal description As String) As Boolean
        Dim optionId As Integer = 0


        'If no description then build it based on other information
        If Len(description) = 0 Then
            ' Len treats Nothing as length 0, so a missing description also gets this text, e.g.
            ' "Softwood: 10 to 20 and hardwood: 0 to 5".
            description = "Softwood: " & beginSWAge & " to " & endSWAge & " and hardwood: " & beginHWAge & " to " & endHWAge
        End If


        'Add new row to Transition Rule option
        AddTROptionAndSPUTrLookup = GeneratedDataset.TransitionRuleOptionsForm.AddRow(optionId, description, _
                                        beginSWAge, endSWAge, beginHWAge, endHWAge)

        'If Ok, add new row to SPU TR pair lookup table
        If AddTROptionAndSPUTrLookup Then AddTROptionAndSPUTrLookup = GeneratedDataset.SPUGroupTRScenarioLookupForm.AddRow(sourceSPUTrAssumptionID, classifierSetId, optionId, beginSWAge, endSWAge, beginHWAge, endHWAge)

        'If OK, add new row to transition rule options lookup table
        If AddTROptionAndSPUTrLookup Then AddTROptionAndSPUTrLookup = GeneratedDataset.TransitionRuleOptionsLookupForm.AddRow(optionId, 1, classifierSetId, 1, 1, 0, -1)

    End Function


    'Loops around all the rows of the current lookup view to
    'make sure the specified age range overlaps none of the existing ranges.
    Private Function CheckEachAllAgeRangesFailed(ByVal acStart As Integer, _
                                                 ByVal acFinish As Integer, _
                                                 ByVal isSoftwood As Boolean) As Boolean

        'acStart is the beginning year or age
        'acFinish is the ending year or age

        Dim isOK As Boolean
        Dim beginAge As Short
        Dim endAge As Short

        'If acStart acts on Softwood lookup list then
        If isSoftwood Then

            ' An empty view means no overlap, so the function returns False.
            For Each row As DataRowView In dvSpuTrLookupBySpuTrAndFTIDs

                ' A DBNull value, or one outside the Short range, in these columns throws here.
                beginAge = CType(row("BeginSWAge"), Short)
                endAge = CType(row("EndSWAge"), Short)

                'Jan 14, 05: Net adding (4) - (35) should fail
                If _
                (acStart >= beginAge And acStart <= endAge) _
                            Or (acFinish >= beginAge And acFinish <= endAge) _
                            Or (acStart <= beginAge And acFinish >= endAge) _
                Then

                    Return True
                End If

            Next

        Else


            For Each row As DataRowView In dvSpuTrLookupBySpuTrAndFTIDs


                beginAge = CType(row("BeginHWAge"), Short)
                endAge = CType(row("EndHWAge"), Short)

                'The same as above but for hardwood
                If _
                (acStart >= beginAge And acStart <= endAge) _
                            Or (acFinish >= beginAge And acFinish <= endAge) _
                            Or (acStart <= beginAge And acFinish >= endAge) _
                Then
                    Return True
                End If

            Next

        End If

        Return False

    End Function

End Module
