' Builds a formatted rich-text summary of the loaded project into txtProjectSummary while the form
' is being constructed. The constructor sets the thread's UI culture, creates the controls, then
' calls three top-level writers in a fixed order, and their section writers run in a fixed order
' too, so call order is document order. Each section writer reads rows from the project tables
' exposed by the various Form objects and from ArchiveIndexDataset default tables, formats them,
' and hands the text to BoldText, NormalText or ItalizeText. Those helpers always append at the
' end of the box and restyle only the span just added. Section writers catch and log their own
' exceptions, so a failing section stops early but later sections are still written.
Imports [Global]
Imports GeneratedDataset

Public Class frmProjectSummary
    Dim sbTemp As System.Text.StringBuilder


#Region "Output Header, Summaries, etc"

    ''' <summary>
    ''' Builds the whole report once, during construction, so the text shows the tables as they
    ''' stand when the form is created.
    ''' </summary>
    Public Sub New()
        ' Set before InitializeComponent so culture-sensitive resource lookups on this thread,
        ' including any made while the designer code builds controls, resolve against this
        ' culture; it changes only the UI culture, not CurrentCulture, which still governs number
        ' and date formatting below.
        Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Must follow InitializeComponent because every writer touches txtProjectSummary; swapping
        ' these three calls would reorder the sections, since each one only appends.
        WriteSummaryHeader()
        WriteRawData()
        WriteAssumptions()
    End Sub

#End Region

#Region "Private Methods"

    '============================================================================================================================================

    Private Sub BoldText(ByVal TextToBeInserted As String, Optional ByVal upSize As Boolean = False, Optional ByVal fontSize As Single = 14)
        ' Appends text at the end of the box and makes just that span bold. With upSize the font
        ' is rebuilt from the box's family at fontSize points (14 unless given); otherwise the
        ' box's own size is kept and only the style changes. Example: if the box holds 120
        ' characters and a 10-character heading is appended, the selection becomes start 120,
        ' length 10, and only those 10 characters get the bold font.
        Try
            Dim newFont As Font

            If upSize = True Then
                newFont = New Font(txtProjectSummary.Font.FontFamily, fontSize, FontStyle.Bold)
            Else
                newFont = New Font(txtProjectSummary.Font, FontStyle.Bold)
            End If
            Dim indexPosition, indexLength As Integer
            ' Length is read before appending, so it is the index where the new text will start.
            indexPosition = txtProjectSummary.Text.Length ' This is our current cursor position 
            txtProjectSummary.AppendText(TextToBeInserted)
            ' The span is measured from the box's own text rather than TextToBeInserted.Length, so
            ' the selection covers exactly what the control stored.
            indexLength = txtProjectSummary.Text.Length - indexPosition 'the cursor position off the point which we want to select;here it denotes the length to be selected 
            txtProjectSummary.SelectionStart = indexPosition 'reseting ur current position pointer to a point before the selection begins 
            txtProjectSummary.SelectionLength = indexLength 'length of the segment to be changed by the font 

            txtProjectSummary.SelectionFont = newFont
        Catch ex As Exception
            ' If the failure happens after AppendText, the text stays in the box unstyled; logging
            ' here lets the calling section carry on with its next line.
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub NormalText(ByVal TextToBeInserted As String)
        ' Same append-then-select pattern as BoldText, using the box's base font with Regular
        ' style so rows look plain after bold headings. Unlike BoldText, a failure here is
        ' discarded without logging, and the text may already have been appended.
        Try
            Dim newFont As New Font(txtProjectSummary.Font, FontStyle.Regular)
            Dim indexPosition, indexLength As Integer
            indexPosition = txtProjectSummary.Text.Length ' This is our current cursor position 
            txtProjectSummary.AppendText(TextToBeInserted)
            indexLength = txtProjectSummary.Text.Length - indexPosition 'the cursor position off the point which we want to select;here it denotes the length to be selected 
            txtProjectSummary.SelectionStart = indexPosition 'reseting ur current position pointer to a point before the selection begins 
            txtProjectSummary.SelectionLength = indexLength 'length of the segment to be changed by the font 

            txtProjectSummary.SelectionFont = newFont
        Catch ex As Exception

        End Try
    End Sub

    '============================================================================================================================================

    Private Sub ItalizeText(ByVal TextToBeInserted As String, Optional ByVal upSize As Boolean = False, Optional ByVal fontSize As Single = 14)
        ' Same append-then-select pattern with an italic version of the box's base font. There is
        ' no Try here, so an exception reaches the calling writer's catch and stops the rest of
        ' that section.
        Dim newFont As New Font(txtProjectSummary.Font, FontStyle.Italic)
        Dim indexPosition, indexLength As Integer
        indexPosition = txtProjectSummary.Text.Length ' This is our current cursor position 
        txtProjectSummary.AppendText(TextToBeInserted)
        indexLength = txtProjectSummary.Text.Length - indexPosition 'the cursor position off the point which we want to select;here it denotes the length to be selected 
        txtProjectSummary.SelectionStart = indexPosition 'reseting ur current position pointer to a point before the selection begins 
        txtProjectSummary.SelectionLength = indexLength 'length of the segment to be changed by the font 

        txtProjectSummary.SelectionFont = newFont
    End Sub

    '============================================================================================================================================
    Private Sub ChangeFont(ByVal text As String, ByVal desiredFont As Font)
        Try
            txtProjectSummary.SelectionStart = txtProjectSummary.Find(text)
            txtProjectSummary.SelectionFont = desiredFont
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteSummaryHeader()
        ' Writes the report title at 16 points, then bold 14-point labels, each followed by a
        ' value on the same line: the project database path and the creation time. A trailing
        ' italic description and a blank line separate it from the first data section.
        Try
            BoldText(StringUtilities.GetStringResource("TB_Title") & vbCrLf, True, 16)
            BoldText(StringUtilities.GetStringResource("TBProjectSummaryFor"), True)
            ' The value is appended directly instead of through NormalText, so no regular-font
            ' reset is applied to it. Path.Combine joins the folder and file name from the Options
            ' instance; for example, folder "Projects" and file "A.mdb" give "Projects\A.mdb" on
            ' Windows.
            txtProjectSummary.AppendText(" " & System.IO.Path.Combine(Options.getInstance("", True).InputDbPath, Options.getInstance("", True).InputDbFileName) & vbCrLf)
            BoldText(StringUtilities.GetStringResource("TBProjectSummaryCreatedOn"))
            ' DateTime.Now.ToString formats with the thread's CurrentCulture, which the
            ' constructor does not change.
            txtProjectSummary.AppendText(" " & DateTime.Now.ToString & vbCrLf)
            ' The two line breaks leave one empty line between the header and the first section.
            ItalizeText(StringUtilities.GetStringResource("TBHeaderDescription") & vbCrLf & vbCrLf)
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorInWriteSummaryHeader"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteRawData()
        ' Writes the static-data banner, then every data section in document order. Each called
        ' writer has its own catch, so a failure inside one is logged there and the next still
        ' runs; this outer catch only sees errors from the banner lines.
        Try
            BoldText(StringUtilities.GetStringResource("TBStaticInventoryData") & vbCrLf & vbCrLf, True)
            ItalizeText(StringUtilities.GetStringResource("TBStaticDataDescription") & vbCrLf & vbCrLf)

            WriteAgeClasses() 'ageclasss
            WriteInventoryClassifiers() 'inventory classifiers
            WriteAdminEcoSPU()
            WriteInventory() 'inventory data
            WriteSpeciesTypes() 'write species types
            WriteGrowthCurves() 'growth curves
            WriteDisturbanceTypes() 'write disturbance types
            WriteDisturbanceMatrices()
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorInWriteRawData"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteAssumptions()
        ' Runs the assumption writers in a fixed order after the raw data. Each callee catches its
        ' own exceptions, so this catch only logs failures thrown outside them.
        Try
            WriteSPUGroupAssumptions()
            WriteSimulationLevelAssumptions()
            WriteSimulations()
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteAgeClasses()
        ' Writes a 12-point section heading, one bold line of tab-separated column titles, then
        ' one regular line per age-class row in table enumeration order. Each row goes through its
        ' own NormalText call, so rows written before a failure stay in the box.
        Try
            BoldText(StringUtilities.GetStringResource("TBAgeClassHeader") & vbCrLf & vbCrLf, True, 12)

            'write header information
            BoldText(StringUtilities.GetStringResource("TBAgeClassNo") & vbTab & StringUtilities.GetStringResource("TBAgeClassSize") & vbTab & StringUtilities.GetStringResource("TBAgeClassDescription") & vbCrLf, False)

            For Each row As AgeClassData.tblAgeClassRow In AgeClassForm.Table
                ' Typed-row properties throw when the column holds DBNull, so a row with no
                ' description raises an exception here; the catch logs it and skips the remaining
                ' rows.
                NormalText(row.AgeClassNo.ToString & vbTab & row.AgeClassSize.ToString & vbTab & row.Description & vbCrLf)
            Next
            ' Plain blank line that ends the table before the next section heading.
            txtProjectSummary.AppendText(vbCrLf)
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorWritingACInfoToProjectSummary"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteInventoryClassifiers()
        ' Collects every classifier line in a StringBuilder and styles the whole block with a
        ' single NormalText call, so a failure on any classifier drops the whole list while its
        ' headings remain. Each line has the form "Name = <tab><tab>{v1,v2,...}".
        Try
            Dim sb As New System.Text.StringBuilder

            BoldText(StringUtilities.GetStringResource("TBClassifierAndValuesHeader") & vbCrLf & vbCrLf, True, 12)

            BoldText(StringUtilities.GetStringResource("TBClassifierName") & vbTab & vbTab & StringUtilities.GetStringResource("TBClassifierValueName") & vbCrLf)

            ' index counts the position within the current classifier's values so that only the
            ' last value goes without a trailing comma.
            Dim index As Integer = 1
            For Each row As ClassifiersData.tblClassifiersRow In ClassifiersForm.Table
                sb.Append(row.Name & " = " & vbTab & vbTab & "{")

                ' The filter is built by concatenating the classifier ID into a DataTable.Select
                ' expression; values appear in the order Select returns them.
                For Each valRow As ClassifierValuesData.tblClassifierValuesRow In ClassifierValuesForm.Table.Select("ClassifierID = " & row.ClassifierID)
                    ' The Select runs again on every iteration only to get the value count.
                    ' Example: three values A, B and C give a count of 3; index 1 appends "A,",
                    ' index 2 appends "B,", and index 3 matches the count and appends "C",
                    ' producing "{A,B,C}". A classifier with no values produces "{}".
                    If index = ClassifierValuesForm.Table.Select("ClassifierID = " & row.ClassifierID).Length Then
                        sb.Append(valRow.Name)
                    Else
                        sb.Append(valRow.Name & ",")
                    End If
                    index += 1
                Next
                ' Reset so the next classifier's comma rule counts from its own first value.
                index = 1
                sb.Append("}" & vbCrLf)
            Next
            NormalText(sb.ToString)
            txtProjectSummary.AppendText(vbCrLf)
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorWritingInvClassifiersToProjectSummary"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteAdminEcoSPU()
        ' Writes four lists in order: admin boundaries, eco boundaries, SPUs and SPU groups. Each
        ' entry is a bold label followed by a regular detail line built in sb, which is cleared by
        ' setting Length to 0 after every line so it can be reused. Typed FindBy lookups return
        ' Nothing when no row matches; reading a name from that throws, and the catch logs it and
        ' ends the whole section.
        Try
            Dim sb As New System.Text.StringBuilder
            BoldText(StringUtilities.GetStringResource("TBAdminEcoSPUHeader") & vbCrLf & vbCrLf, True, 12)

            For Each adBoundRow As AdminBoundaryData.tblAdminBoundaryRow In AdminBoundaryForm.Table
                BoldText(StringUtilities.GetStringResource("TBAdminBoundary"))
                ' The detail reads ": name (mapped-to text default-name)". For example, boundary
                ' North mapped to a default whose name is Zone gives ": North (" followed by the
                ' mapped-to resource text, then " Zone)". The default name comes from
                ' ArchiveIndexDataset, not from the project tables.
                sb.AppendFormat(": {0} ({1} {2})", adBoundRow.AdminBoundaryName, StringUtilities.GetStringResource("TBMappedToDefaultAdmin"), ArchiveIndexDataset.AdminBoundaryDefaultForm.Table.FindByAdminBoundaryID(adBoundRow.DefaultAdminBoundaryID).AdminBoundaryName)
                NormalText(sb.ToString & vbCrLf)
                sb.Length = 0
            Next

            For Each ecoBoundRow As EcoBoundaryData.tblEcoBoundaryRow In EcoBoundaryForm.Table
                BoldText(StringUtilities.GetStringResource("TBEcoBoundary"))

                ' Same layout as the admin lines, with the default eco boundary's name looked up
                ' in ArchiveIndexDataset.
                sb.AppendFormat(": {0} ({1} {2})", ecoBoundRow.EcoBoundaryName, StringUtilities.GetStringResource("TBMappedToDefaultEco"), ArchiveIndexDataset.EcoBoundaryDefaultForm.Table.FindByEcoBoundaryID(ecoBoundRow.DefaultEcoBoundaryID).EcoBoundaryName)
                NormalText(sb.ToString & vbCrLf)
                sb.Length = 0
            Next

            For Each SPURow As SPUData.tblSPURow In SPUForm.Table
                BoldText(StringUtilities.GetStringResource("TBSPU"))

                ' Unlike the two lists above, the boundary names for an SPU come from the
                ' project's own admin and eco tables, keyed by the SPU row's two boundary IDs.
                sb.AppendFormat(": {0} ({1} {2}, {3})", SPURow.SPUID, StringUtilities.GetStringResource("TBIntersectionOf"), AdminBoundaryForm.Table.FindByAdminBoundaryID(SPURow.AdminBoundaryID).AdminBoundaryName, EcoBoundaryForm.Table.FindByEcoBoundaryID(SPURow.EcoBoundaryID).EcoBoundaryName)
                NormalText(sb.ToString & vbCrLf)
                sb.Length = 0
            Next

            For Each SPUGroupRow As SPUGroupData.tblSPUGroupRow In SPUGroupForm.Table
                BoldText(StringUtilities.GetStringResource("TBSPUGroup"))

                ' The group description is followed by the contains text, and then the braced SPU
                ' list is built below.
                sb.AppendFormat(": {0}, {1} ", SPUGroupRow.Description, StringUtilities.GetStringResource("TBSPUGroupConstains"))

                sb.Append("{")
                For Each SPUGroupLookupRow As SPUGroupLookupData.tblSPUGroupLookupRow In SPUGroupLookupForm.Table.Select("SPUGroupID =" & SPUGroupRow.SPUGroupID)
                    ' Every SPUID is followed by a comma and the last one is dropped after the
                    ' loop, so members 3 and 7 appear as "{3,7}" and an empty group as "{}".
                    sb.AppendFormat("{0},", SPUGroupLookupRow.SPUID)
                Next
                ' sb always holds at least the "{" appended above, so indexing its last character
                ' is in range; when the group has no members that character is "{" and nothing is
                ' removed.
                If sb(sb.Length - 1) = ","c Then sb.Length -= 1
                sb.Append("}")
                NormalText(sb.ToString & vbCrLf)
                sb.Length = 0
            Next
            ' Blank line ending the section.
            txtProjectSummary.AppendText(vbCrLf)
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorWritingAdminEcoSPUToProjectSummary"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteInventory()
        ' Writes bold column headings, then one line per inventory record giving its classifier
        ' set name, age and area. All lines are gathered in sb and styled with one NormalText
        ' call, so a failed lookup on any record drops every record line while the headings
        ' remain.
        Try
            Dim sb As Text.StringBuilder
            sb = New Text.StringBuilder
            BoldText(StringUtilities.GetStringResource("TBInventoryRecordsHeader") & vbCrLf & vbCrLf, True, 12)

            BoldText(StringUtilities.GetStringResource("TBInventoryRecDescription") & vbTab & StringUtilities.GetStringResource("TBInventoryRecAge") & vbTab & StringUtilities.GetStringResource("TBInventoryRecArea") & vbCrLf)

            For Each row As InventoryData.tblInventoryRow In InventoryForm.Table
                ' The tabs are embedded in the arguments and the format adds a space between
                ' fields. Example: set "S1", age 20 and area 5.5 give "S1<tab><tab><tab> 20<tab>
                ' 5.5" and a line break; Area.ToString uses the current culture's decimal
                ' separator.
                sb.AppendFormat("{0} {1} {2}", ClassifierSetsForm.Table.FindByClassifierSetID(row.ClassifierSetID).Name & vbTab & vbTab & vbTab, row.Age.ToString & vbTab, row.Area.ToString & vbCrLf)
            Next
            NormalText(sb.ToString & vbCrLf)
            sb.Length = 0
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorWritingInvRecordsToProjectSummary"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteDisturbanceTypes()
        ' One line per disturbance type, "Name (mapped-to text 'DefaultName')", with the default
        ' name looked up by DefaultDistTypeID in ArchiveIndexDataset. The text is appended only
        ' after the loop, so a missing default on any row loses every line of the section while
        ' the heading stays.
        Try
            Dim sb As New System.Text.StringBuilder

            BoldText(StringUtilities.GetStringResource("TBDistTypeHeader") & vbCrLf & vbCrLf, True, 12)
            For Each row As DisturbanceTypeData.tblDisturbanceTypeRow In DisturbanceTypeForm.Table
                sb.AppendFormat("{0} ({1} '{2}')", row.DistTypeName, StringUtilities.GetStringResource("TBDistTypeMappedTo"), ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table.FindByDistTypeID(row.DefaultDistTypeID).DistTypeName)
                sb.Append(vbCrLf)
            Next

            NormalText(sb.ToString & vbCrLf)
            sb.Length = 0
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorWritingDistTypesToProjectSummary"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteDisturbanceMatrices()
        ' Writes only the section heading and an italic note about default associations.
        Try
            Dim DMID As Integer = 0
            Dim DMTitle As String = ""
            Dim sb As New System.Text.StringBuilder

            BoldText(StringUtilities.GetStringResource("TBDistMatricesHeader") & vbCrLf & vbCrLf, True, 12)

            ' ItalizeText has no Try of its own, so a failure there is logged by this method's
            ' catch.
            ItalizeText(StringUtilities.GetStringResource("TBDSMDefaultAssociation") & vbCrLf & vbCrLf)
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorWritingDSMToProjectSummary"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteSpeciesTypes()
        ' Same pattern as the disturbance types: one "Name (mapped-to text 'DefaultName')" line
        ' per species type, with the default name taken from ArchiveIndexDataset by
        ' DefaultSpeciesTypeID, and all lines appended together after the loop.
        Try
            Dim sb As New System.Text.StringBuilder

            BoldText(StringUtilities.GetStringResource("TBSpeciesTypeHeader") & vbCrLf & vbCrLf, True, 12)

            For Each row As SpeciesTypeData.tblSpeciesTypeRow In SpeciesTypeForm.Table
                sb.AppendFormat("{0} ({1} '{2}')", row.SpeciesTypeName, StringUtilities.GetStringResource("TBSpeciesTypeMappedTo"), ArchiveIndexDataset.SpeciesTypeDefaultForm.Table.FindBySpeciesTypeID(row.DefaultSpeciesTypeID).SpeciesTypeName)
                sb.Append(vbCrLf)
            Next

            NormalText(sb.ToString & vbCrLf)
            sb.Length = 0
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorWritingDistTypesToProjectSummary"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteGrowthCurves()
        ' Nests three levels: a line per growth curve with its default classifier set and SPU
        ' group, then a line per species on that curve, then one "<tab>age<tab>volume" line per
        ' yield row of that species. Example: curve GC1 with species Spruce holding yields (0, 0)
        ' and (10, 25) gives the curve line, "<tab>Spruce", "<tab>0<tab>0", "<tab>10<tab>25", then
        ' a blank line.
        Try
            Dim sb As New System.Text.StringBuilder

            BoldText(StringUtilities.GetStringResource("TBGrowthCurvesHeader") & vbCrLf & vbCrLf, True, 12)

            BoldText(StringUtilities.GetStringResource("TBGrowthCurveName") & vbTab & vbTab & StringUtilities.GetStringResource("TBGCMerchVolumes") & vbCrLf)

            For Each row As GCData.tblGCRow In GCForm.Table
                sb.AppendFormat("{0} - {1} {2} {3} {4}", row.Name, StringUtilities.GetStringResource("TBGCDefaultCSet"), ClassifierSetsForm.Table.FindByClassifierSetID(row.ClassifierSetID).Name, StringUtilities.GetStringResource("TBGCDefaultSPUGroup"), SPUGroupForm.Table.FindBySPUGroupID(row.DefaultSPUGroup).Description)
                ' This tab precedes only the first species name; later species names begin at the
                ' start of a line because each yield line ends with a line break.
                sb.Append(vbCrLf & vbTab)

                ' Species rows for the curve are found with a GCID filter expression, and their
                ' yields with a GCSpeciesID filter below; species and yield names are resolved
                ' through the project's species table.
                For Each GCSpeciesRow As GCSpeciesData.tblGCSpeciesRow In GCSpeciesForm.Table.Select("GCID=" & row.GCID)
                    sb.AppendFormat("{0}", SpeciesTypeForm.Table.FindBySpeciesTypeID(GCSpeciesRow.SpeciesTypeID).SpeciesTypeName & vbCrLf)
                    For Each YieldLookupRow As YieldLookupData.tblYieldLookupRow In YieldLookupForm.Table.Select("GCSpeciesID=" & GCSpeciesRow.GCSpeciesID)
                        sb.AppendFormat("{0}{1}{2}{3}", vbTab, YieldLookupRow.Age, vbTab, YieldLookupRow.Volume & vbCrLf)
                    Next
                Next
                sb.Append(vbCrLf)
            Next

            ' The whole section is styled in one NormalText call, so a failed lookup on any curve
            ' drops all of its curve lines.
            NormalText(sb.ToString & vbCrLf)
            sb.Length = 0
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorWritingGCToProjectSummary"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteSPUGroupAssumptions()
        ' Runs the SPU-group assumption writers in a fixed order; each catches its own exceptions,
        ' so this catch only logs errors raised outside them.
        Try
            WriteSPUGroupClimateAssumptions()
            WriteSPUGroupGrowthAssumptions()
            WriteSPUGroupTRAssumptions()
            WriteSPUGroupDMAssumptions()
            WriteDisturbanceGroupAssumptions()
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBErrorInWriteSPUGroupAssumptions"), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteSPUGroupClimateAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteSPUGroupTRAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteDisturbanceGroupAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteSPUGroupDMAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteSPUGroupGrowthAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteSimulationLevelAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub



    Private Sub WriteRunBiomassConversionAssumption()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteRunBiomassTurnoverAssumption()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try

    End Sub

    '============================================================================================================================================

    Private Sub WriteRunClimateAssumption()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try

    End Sub

    '============================================================================================================================================

    Private Sub WriteRunDisturbanceAssumptions()
        Try

        Catch ex As Exception

        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteRunDMAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try

    End Sub

    '============================================================================================================================================

    Private Sub WriteRunDOMAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteRunGrowthAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub WriteRunAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

    '============================================================================================================================================

    Private Sub CheckStandInitAssumptions()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try

    End Sub

    '============================================================================================================================================

    Private Sub WriteSimulations()
        Try

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource(""), Logger.EnumModule.LogIcons.Information)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Information)
        End Try
    End Sub

#End Region

End Class
