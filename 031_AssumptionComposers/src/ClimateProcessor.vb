Option Explicit On 

Imports GeneratedDataset
Imports GeneratedDataset.RunClimateScenarioLookupData
Imports System.Data
Imports System.Windows.Forms

Imports Logger
Imports [Global].StringUtilities

''' <summary>
''' Keeps the run climate scenario lookup, one row per run climate id and SPU id, in step with
''' SPU group climate scenarios.
''' </summary>
Public Class ClimateProcessor
    Public Sub New()

    End Sub
    'get  spu climate groups id from run climate lookup table
    ' by an index
    Public Function getSpuGrpClmIdByLookup(ByVal runClmId As Int16, ByVal index As Integer) As Int16
        Dim spuGrpClmSpuGrpAssumption() As DataRow = Nothing
        Dim spuGrpClmRc As Integer = 0
        Try             ' somehow in the spuGroupGrid_VisibleChanged event is called many times, so you 
            'should limit the code in that event
            'note that the tblRunClimateScenarioLookup is static datatable like ListofEvents, so 
            'you can not use filter or sort to find the results
            spuGrpClmSpuGrpAssumption = RunClimateScenarioLookupForm.Table.Select("RunClimateScenarioID = " & CType(runClmId, Integer))
            ' index counts rows of this run climate id in Select order. No rows, or an index
            ' out of range, throws; the error is logged and 0 is returned.
            spuGrpClmRc = CType(spuGrpClmSpuGrpAssumption(index).Item("SPUGroupClimateScenarioID"), Integer)
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.ERROR_MESSAGE)
        End Try
        Return CType(spuGrpClmRc, Int16)
    End Function

    'get the spuclimate Ids for a given run climate id and  spu id, 
    'The return values are applied spu group climate ids and spu climate ids
    'the SpuCLimate assumption should be found for each spu id for each spu group climate assumption
    'if the spuGrpId =-1, then all spu group climate ids of the run climate id are returned
    Public Sub getAppiedSpuGrpClmIdsForOneRcBySpuGrpId(ByRef spuGroupClimateAssumptions As ArrayList, _
    ByVal selRunClimateId As Int16, ByVal spuGrpId As Int16)

        Dim runClmRow As RunClimateScenarioLookupData.tblRunClimateScenarioLookupRow
        Dim spuGrpClmId As Integer
        Try
            ' The caller's list is cleared first, so after an error it holds only the ids
            ' collected before the failure.
            spuGroupClimateAssumptions.Clear()
            runClmRow = Nothing
            spuGrpClmId = 0
            Dim spuId As Integer
            If spuGrpId <> -1 Then
                Dim arlist As ArrayList = SPUGroupLookupForm.GetSpuIdsBySpuGrpId(spuGrpId)

                For Each spuId In arlist
                    ' The key is run climate id plus SPU id, so each SPU maps to at most one
                    ' group climate id. SPUs without a row are skipped.
                    runClmRow = RunClimateScenarioLookupForm.Table.FindByRunClimateScenarioIDSPUID(selRunClimateId, spuId)
                    If Not runClmRow Is Nothing Then
                        spuGrpClmId = runClmRow.SPUGroupClimateScenarioID
                        ' Ids are stored as boxed Integer, so Contains checks against Int16
                        ' values will not match them.
                        If Not spuGroupClimateAssumptions.Contains(spuGrpClmId) Then
                            spuGroupClimateAssumptions.Add(spuGrpClmId)
                        End If
                    End If
                Next
            Else
                Dim spuClmSpuGrpAssumption() As DataRow = RunClimateScenarioLookupForm.Table.Select("RunClimateScenarioID = " & CType(selRunClimateId, Integer))
                Dim i As Integer = 0
                While i < spuClmSpuGrpAssumption.Length
                    runClmRow = spuClmSpuGrpAssumption(i)
                    spuGrpClmId = runClmRow.SPUGroupClimateScenarioID
                    If Not spuGroupClimateAssumptions.Contains(spuGrpClmId) Then
                        spuGroupClimateAssumptions.Add(spuGrpClmId)
                    End If
                    i = i + 1
                End While
            End If
        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.ERROR_MESSAGE)
        End Try
    End Sub
    '********************************************************************************************
    'this function returns available spu groups climate assumption ids for a particular spu group
    ' if there's no spu group id, all spu group id are returned
    '********************************************************************************************
    Public Sub getAvialableSpuGrpClms(ByRef availableSpuGrpClms As ArrayList, ByVal spuGrpId As Int16)
        Dim spuGrpClms() As DataRow
        Dim spuGrpClm As GeneratedDataset.SPUGroupClimateScenarioData.tblSPUGroupClimateScenarioRow

        Try
            availableSpuGrpClms.Clear()
            If spuGrpId = -1 Then
                ' The ByRef list is replaced by a new sorted list from getTblKeyIds, not
                ' filled in place. The caller's variable ends up pointing at that new list.
                availableSpuGrpClms = AssumptionUtils.getTblKeyIds(SPUGroupClimateScenarioForm.Table)
                Exit Sub
            End If
            spuGrpClms = Nothing
            spuGrpClm = Nothing
            Try
                spuGrpClms = SPUGroupClimateScenarioForm.Table.Select("SPUGroupID = " & _
                    CType(spuGrpId, Integer))
                ' A group with no scenarios leaves the list empty. Ids are added in Select
                ' order, unsorted.
                If Not spuGrpClms Is Nothing Then
                    For Each spuGrpClm In spuGrpClms
                        availableSpuGrpClms.Add(spuGrpClm.SPUGroupClimateScenarioID)
                    Next
                End If
            Catch e As Exception
                Log.WriteLine(e.ToString(), EnumModule.LogIcons.ERROR_MESSAGE)
            End Try

        Catch ex As Exception
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.ERROR_MESSAGE)
        End Try
    End Sub
    '********************************************************************************************
    'this function add a spuclimate group run climateId assumption into a runclimateid/splid lookup table
    'the spu id ( splid) is associated with the spuclimate group id, If the spu group climate consists of
    'multiple spus, then multiple spu ids and its associated splids need to be added
    '********************************************************************************************
    Public Function addRunClmLookup(ByVal selRunRcId As Int16, ByVal spuGrpRcId As Int32) As Boolean
        Dim allSucceeded As Boolean = True
        Dim spuGrpClmSpu As GeneratedDataset.SPUGroupLookupData.tblSPUGroupLookupRow
        Dim spuGrpId As Integer
        Try
            ' An unknown spuGrpRcId makes FindBy return Nothing, so .SPUGroupID throws. The
            ' catch then returns False and shows a message.
            spuGrpId = SPUGroupClimateScenarioForm.Table.FindBySPUGroupClimateScenarioID(spuGrpRcId).SPUGroupID
            Dim spuGrpClmSpuGrps() As DataRow = _
                SPUGroupLookupForm.Table.Select("SPUGroupID = " & spuGrpId)
            For Each spuGrpClmSpu In spuGrpClmSpuGrps
                ' VB And does not short-circuit, so AddRow still runs for every later SPU
                ' after a failure. The result is False if any add failed. Rows added before an
                ' exception stay in the table.
                allSucceeded = allSucceeded And RunClimateScenarioLookupForm.AddRow(selRunRcId, spuGrpRcId, spuGrpClmSpu.SPUID)
            Next
        Catch ex As Exception
            allSucceeded = False
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.ERROR_MESSAGE)
            Log.getInstance().showMessage(ex.Message, GetStringResource("ACunableToUpdateDB"), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, MessageBoxDefaultButton.Button1)
        End Try
        Return allSucceeded
    End Function
    '********************************************************************************************
    'this function remove a spuclimate group run climateId assumption from a runclimateid/splid lookup table
    'the spu id ( splid) is associated with the spuclimate group id, If the spu group climate consists of
    'multiple spus, then multiple spu ids and its associated splids need to be deleted
    '********************************************************************************************
    Public Function removeClmLookup(ByVal selRunRcId As Int16, ByVal spuGrpRcId As Int16) As Boolean
        Dim allSucceeded As Boolean = True
        Dim spuGrpClmSpu As GeneratedDataset.SPUGroupLookupData.tblSPUGroupLookupRow
        Dim spuGrpId As Integer
        Try
            ' Same lookup as addRunClmLookup, but errors here are only logged and no message
            ' is shown.
            spuGrpId = SPUGroupClimateScenarioForm.Table.FindBySPUGroupClimateScenarioID(spuGrpRcId).SPUGroupID
            Dim spuGrpClmSpuGrps() As DataRow = SPUGroupLookupForm.Table.Select("SPUGroupID = " & spuGrpId)
            For Each spuGrpClmSpu In spuGrpClmSpuGrps
                ' Rows are deleted by run id and SPU id, so any row for that SPU is removed,
                ' whichever group climate id it holds.
                allSucceeded = allSucceeded And RunClimateScenarioLookupForm.DeleteRow(selRunRcId, spuGrpClmSpu.SPUID)
            Next
        Catch ex As Exception
            allSucceeded = False
            Log.WriteLine(ex.ToString(), EnumModule.LogIcons.ERROR_MESSAGE)
        End Try
        Return allSucceeded
    End Function

End Class
