' Builds a temporary classifier grid keyed by GCID and keeps run growth scenario lookups in step
' when SPU-group growth scenarios are added or removed. The constructor creates tblGcClassifier in
' a private DataSet, with a GCID column followed by one string column per row of tblClassifiers,
' in table order. populateDataTableClassifierNameRowValue fills it with one row per GCID, and
' getClassifierColumnIndex walks the same table in the same order to find each classifier's
' column. The add and remove methods expand a scenario's SPU group into its SPUs and work per SPU.
' The add path also copies default top and stump proportions.
Imports ArchiveIndexDataset

Public Class GrowthCurveProcessor
    ''' <summary>
    ''' Exposed read-only through tempDataset; each populate call replaces the rows of its single
    ''' table, while the columns stay as the constructor made them.
    ''' </summary>
    Private tempDs As DataSet

    Public ReadOnly Property tempDataset() As DataSet
        Get
            Return tempDs
        End Get
    End Property

    Public Sub New()
        Try
            tempDs = New DataSet("Temp")
            tempDs.Tables.Add(New DataTable("tblGcClassifier"))
            ' The columns are fixed from tblClassifiers as it stands at construction.
            addColumnHeader(tempDs.Tables("tblGcClassifier"), getAllClassifierNames())

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString())
        End Try
    End Sub

    Private Sub addColumnHeader(ByRef table As DataTable, ByVal nameArray As ArrayList)
        Try
            Dim _column As New DataColumn()
            ' GCID is typed String, so the integer written into it later is stored as text.
            _column.DataType = System.Type.GetType("System.String")
            _column.ColumnName = "GCID"
            ' A ReadOnly column can still be set on a detached row from NewRow, which is why
            ' populate fills each row completely before adding it.
            _column.ReadOnly = True
            table.Columns.Add(_column)

            Dim _name As String = Nothing
            For Each _name In nameArray
                _column = New DataColumn()
                _column.DataType = System.Type.GetType("System.String")
                _column.ColumnName = _name
                _column.ReadOnly = True
                _column.AllowDBNull = True
                ' NewRow starts every classifier column at this default, so a classifier with no
                ' entry for a GCID shows X??, while one whose name is null shows ???.
                _column.DefaultValue = "X??"
                table.Columns.Add(_column)
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString())
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("ACdistProcessorRuntimeError"))
        End Try
    End Sub
    ''' <summary>
    ''' Return all classifier names register in table tblClassifiers
    ''' </summary>
    ''' <returns>AllClassifierNames</returns>
    ''' <remarks></remarks>
    Private Function getAllClassifierNames() As ArrayList
        Try
            Dim nameArray As New ArrayList()
            Dim row As GeneratedDataset.ClassifiersData.tblClassifiersRow
            ' The order of this loop defines the column positions that getClassifierColumnIndex
            ' must reproduce.
            For Each row In GeneratedDataset.ClassifiersForm.Table
                nameArray.Add(row.Name)
            Next
            Return nameArray
        Catch ex As Exception
            ' After a logged error the function returns Nothing. addColumnHeader then fails on its
            ' For Each inside its own Try, leaving only the GCID column.
            Logger.Log.WriteLine(ex.ToString())
        End Try
    End Function

    ''' <summary>
    ''' Retrieve all spuGrpGrowthScenarioId register in table tblRunGrowthScenarioLookup based on the selected runGrowthSCenario Id
    ''' </summary>
    ''' <param name="runGrowthAssumptionId">selected runGrowthScenario Id</param>
    ''' <returns>All spuGrpGrowthScenarioId selected from table tblRunGrowthScenarioLookup </returns>
    ''' <remarks></remarks>
    Public Function getSpuGrpGrowthScenarioIDsForOneRgsID(ByVal runGrowthAssumptionId As Short) As ArrayList

        ' The list is created before the Try, so the caller always receives a list, empty when
        ' nothing matches or an error occurs.
        Dim spuGroupGrowthAssumptionsIDs As New ArrayList()
        Dim filter As String = "RunGrowthScenarioID = " & runGrowthAssumptionId
        Try
            Dim rows() As Data.DataRow = GeneratedDataset.RunGrowthScenarioLookupForm.Table.Select(filter)
            If rows.Length > 0 Then
                Dim row As Data.DataRow
                Dim spuGrpGrowthAssumptionId As Short
                For Each row In rows
                    ' The column value is converted implicitly to Short, and each ID is kept once,
                    ' in order of first appearance.
                    spuGrpGrowthAssumptionId = row("SPUGroupGrowthScenarioID")
                    If Not spuGroupGrowthAssumptionsIDs.Contains(spuGrpGrowthAssumptionId) Then spuGroupGrowthAssumptionsIDs.Add(spuGrpGrowthAssumptionId)
                Next
            End If
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString())
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("ACgcProcessorRuntimeError"))
        End Try
        Return spuGroupGrowthAssumptionsIDs
    End Function

    ''' <summary>
    ''' populate value for datacolumn_name of datatable_name="tblGcClassifier" of Dataset 'Temp'
    ''' </summary>
    ''' <param name="spuGrpGrowthId"></param>
    ''' <remarks></remarks>
    Public Sub populateDataTableClassifierNameRowValue(ByVal spuGrpGrowthId As Short)
        Dim row As GeneratedDataset.GCClassifierNameData.qryGCClassifierNameRow = Nothing
        Dim rows() As DataRow
        Dim classifierId As Integer
        ' -999 marks that no GCID has been seen yet, so the first source row starts a new output
        ' row, provided no real GCID is -999.
        Dim gcid As Integer = -999 '-999 is undefined
        Dim curgcid As Integer = -999
        Dim name As String = Nothing
        Dim dataTable As DataTable = tempDs.Tables("tblGcClassifier")
        Dim dataRow As DataRow = Nothing

        'clear datatable
        dataTable.Clear()

        'filter
        Dim filter As String = " [SPUGroupGrowthScenarioID] = " & spuGrpGrowthId

        'get datarowcollection use for loop
        rows = GeneratedDataset.GCClassifierNameForm.Table.Select(filter)
        Try
            ' Source rows for one GCID must be consecutive, because each change of GCID closes the
            ' current output row. GCIDs 4, 4, 7 yield two rows, while 4, 7, 4 would yield three.
            For Each row In rows
                curgcid = row.GCID
                classifierId = row.ClassifierID
                ' A null name becomes ???, keeping it distinct from the X?? default of a
                ' classifier that has no row at all.
                If row.IsNameNull() Then
                    name = "???"
                Else
                    name = row.Name
                End If

                'this logic now work only when 1st column in the row is the group_id
                If curgcid <> gcid Then
                    ' The finished row is added only now, after all its cells are set, because its
                    ' ReadOnly columns can no longer be changed once it belongs to the table.
                    If Not dataRow Is Nothing Then
                        dataTable.Rows.Add(dataRow)
                    End If
                    dataRow = dataTable.NewRow
                    dataRow(0) = curgcid
                End If
                ' The ClassifierID is mapped to the position of that classifier's column, in
                ' tblClassifiers order after GCID.
                Dim columnIndex As Integer = getClassifierColumnIndex(classifierId)
                ' -1 means the ClassifierID is not in tblClassifiers; the name is then dropped and
                ' the cell keeps its default.
                If columnIndex > 0 Then dataRow(columnIndex) = name
                gcid = curgcid
            Next

            'add last row
            If Not dataRow Is Nothing Then dataTable.Rows.Add(dataRow)
        Catch ex As Exception
            ' An error mid-loop keeps the rows already added and drops the row being built.
            Logger.Log.WriteLine(ex.ToString())
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("ACgcProcessorRuntimeError"))
        End Try
    End Sub


    ''' <summary>
    ''' Index 0 is GCID, so positions start at 1. With classifiers 10, 20 and 30 in that order, ID
    ''' 20 maps to column 2 and an unknown ID to -1.
    ''' </summary>
    Private Function getClassifierColumnIndex(ByVal classifierId As Integer) As Integer
        Dim index As Integer = 1
        For Each classifierRow As GeneratedDataset.ClassifiersData.tblClassifiersRow In GeneratedDataset.ClassifiersForm.Table
            If CInt(classifierRow("ClassifierID")) = classifierId Then Return index
            index += 1
        Next
        Return -1
    End Function

    Public Function updateRgsLookupForAddSgs(ByVal runGrowthAssumptionId As Short, ByVal spuGrpGrowthAssumptionId As Short) As Boolean
        ' This runs before the Try, so a scenario ID with no matching row makes this line throw to
        ' the caller.
        Dim spuGrpId As Short = GeneratedDataset.SPUGroupGrowthScenarioForm.Table.FindBySPUGroupGrowthScenarioID(spuGrpGrowthAssumptionId).SPUGroupID
        Dim spuId As Integer
        Dim topStumpRow As DataRow
        Dim tsDefaultRow As DataRow
        Dim tbSPUDefault As DataRow
        Dim tbAdminDefault As DataRow
        Dim adminBoundId As Integer
        Dim spuIds As ArrayList = GeneratedDataset.SPUGroupLookupForm.GetSpuIdsBySpuGrpId(spuGrpId)
        Dim tableName_RgsTopStump As String = "tblRunGrowthScenarioLookup"
        topStumpRow = Nothing
        Dim isSuccess As Boolean = True
        Try

            ' For each SPU of the group, a lookup row is added and that SPU's default top and
            ' stump proportions are copied for the run.
            For Each spuId In spuIds

                ' And keeps calling AddRow for later SPUs even after one returns False.
                isSuccess = isSuccess And GeneratedDataset.RunGrowthScenarioLookupForm.AddRow(runGrowthAssumptionId, spuGrpGrowthAssumptionId, spuId)

                'for each spuID, get AdminboundID and Default topstump values
                'use tblSPUDefault
                tbSPUDefault = GeneratedDataset.SPUForm.Table.Select("SPUID = " & spuId)(0)
                ' The chain runs from the SPU row's DefaultSPUID, to that row's AdminBoundaryID,
                ' to the boundary defaults that hold the four proportions. Each (0) takes the
                ' first match and throws when a step finds none.
                tbAdminDefault = ArchiveIndexDataset.SPUDefaultForm.Table.Select("SPUID = " & tbSPUDefault("DefaultSPUID"))(0)
                'then get default topStump values in AdminBoundaryDefault

                'get admin bound id
                adminBoundId = CInt(tbAdminDefault("AdminBoundaryID"))
                tsDefaultRow = ArchiveIndexDataset.AdminBoundaryDefaultForm.Table.Select("AdminBoundaryID = " & adminBoundId)(0)

                ' The four proportions are converted to Single and stored under the same run,
                ' scenario and SPU as the lookup row added above.
                GeneratedDataset.RunGrowthTopStumpProportionForm.AddRow(runGrowthAssumptionId, spuGrpGrowthAssumptionId, CShort(spuId), _
                CSng(tsDefaultRow("SoftwoodTopProportion")), _
                CSng(tsDefaultRow("SoftwoodStumpProportion")), _
                CSng(tsDefaultRow("HardwoodTopProportion")), _
                CSng(tsDefaultRow("HardwoodStumpProportion")), True, True)

            Next

        Catch ex As Exception
            ' A failure stops the loop. Rows already added for earlier SPUs remain, and the method
            ' reports False.
            isSuccess = False
            Logger.Log.WriteLine(ex.ToString())
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("ACunableToUpdateDB"))
        End Try
        Return isSuccess


    End Function

    ''' <summary>
    ''' For each SPU in the added scenario's group, this calls deleteLookupRowBySpuid for the given
    ''' run growth scenario and ANDs the results, so one failed delete gives False.
    ''' </summary>
    Public Function removeAssociationByRgsAndSPUId(ByVal lastSelectedRgsId As Short, _
                                                   ByVal addedSgsId As Short) As Boolean

        Try
            Dim isSuccess As Boolean = True
            'delete association


            'get spuIds for new added SGS
            Dim spuGrpId As Short = GeneratedDataset.SPUGroupGrowthScenarioForm.Table.FindBySPUGroupGrowthScenarioID(addedSgsId).SPUGroupID
            Dim spuIds As ArrayList = GeneratedDataset.SPUGroupLookupForm.GetSpuIdsBySpuGrpId(spuGrpId)

            Dim spuId As Short
            For Each spuId In spuIds
                isSuccess = isSuccess And GeneratedDataset.RunGrowthScenarioLookupForm.deleteLookupRowBySpuid(lastSelectedRgsId, spuId)
            Next spuId

            Return isSuccess
        Catch ex As Exception
            ' After a logged error no Return runs, so the function yields False.
            Logger.Log.WriteLine(ex.ToString())
        End Try

    End Function


End Class
