Imports QCLibrary.QCConstHelper
Imports QCLibrary.QCConstHelper.QCDataset
Partial Public Class QCChecker

#Region " Variables and Properties "
    Dim row As DataRow
    Dim row2 As DataRow
    Dim row3 As DataRow
    ''' <summary>
    ''' Holds the tables loaded by getTable, each under the name its caller passed in.
    ''' </summary>
    Dim _ds As DataSet

    Dim strQuery As Text.StringBuilder
    ''' <summary>
    ''' Scratch builder for event message text; each existence check empties it after raising its
    ''' event, so the next message starts from empty.
    ''' </summary>
    Dim sbTemp As Text.StringBuilder

    Dim qcConstants As QCConstHelper

    ''' <summary>
    ''' Runs the COUNT and SELECT queries; every query in this class targets the input database file
    ''' named by the global options.
    ''' </summary>
    Dim sqlHelper1 As SQLHelper
    Dim simulationID As Integer

    ''' <summary>
    ''' Shared result flag. Only CheckRemainingTasks resets it, and any existence check that finds
    ''' missing data sets it to True, so it accumulates across every group run since that reset.
    ''' </summary>
    Dim taskRequired As Boolean

    Public Event QCCheckerMessage As QCCheckerMessageEventHandler

#End Region

#Region " Constructor "

    Public Sub New()
        ' Creation failures are logged here, not thrown, so any field not yet created stays
        ' Nothing and fails on its first use instead.
        Try
            _ds = New DataSet
            strQuery = New Text.StringBuilder
            sbTemp = New Text.StringBuilder
            qcConstants = New QCConstHelper
            sqlHelper1 = New SQLHelper
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Sub

#End Region

#Region " Instance Methods "
    Public Sub Refresh()
       
    End Sub

    ''' <summary>
    ''' Forces a full collection and then blocks until pending finalizers have run; it is called
    ''' once, at the end of the inventory-definition group.
    ''' </summary>
    Public Sub CollectGarbage()
        System.GC.Collect()
        System.GC.WaitForPendingFinalizers()
    End Sub

    Public Sub getTable(ByVal tableName As String, ByVal selectQuery As String)
        Try
            ' The database path is rebuilt from the options singleton on every call by joining
            ' InputDbPath and InputDbFileName.
            Dim dt As DataTable = sqlHelper1.ReturnSQLDataTable(selectQuery, System.IO.Path.Combine([Global].Options.getInstance("", True).InputDbPath, [Global].Options.getInstance("", True).InputDbFileName))
            ' A Nothing result adds no table, so callers must check _ds for the name before
            ' reading it.
            If (Not dt Is Nothing) Then
                dt.TableName = tableName
                ' DataSet.Tables.Add throws when a table with the same name is already present;
                ' that goes to the Catch and is logged, and the earlier table stays in place.
                _ds.Tables.Add(dt)
            End If
        Catch ex As Exception
            ' Query and Add failures are logged and swallowed, so getTable itself never throws.
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Sub

    Public Function getScalar(ByVal selectQuery As String) As Integer
        Dim count As Integer
        Try
            ' CInt throws on a DBNull or non-numeric scalar; that case goes to the Catch, is logged
            ' and passed on to the caller.
            count = CInt(sqlHelper1.ReturnSQLScalar(selectQuery, System.IO.Path.Combine([Global].Options.getInstance("", True).InputDbPath, [Global].Options.getInstance("", True).InputDbFileName)))
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
            ' Rethrown so each existence check's own Catch sees the failure; there it is logged
            ' and the function ends with the Boolean default False, without setting taskRequired.
            Throw
        End Try
        Return count
    End Function

    Public Function CheckRemainingTasks() As Boolean
        Dim bCheck As Boolean = False
        ' Cleared on each run so a flag left by an earlier run cannot stop this one before it
        ' starts.
        taskRequired = False

        ' AndAlso short-circuits, and each group returns the shared flag, so once a group flags a
        ' task the later groups are skipped. Example: with no admin boundaries the first group
        ' sets the flag, CheckInventoryForIssues and the rest never run, and the result is False.
        ' True means every group ran and none flagged anything.
        If Not CheckInventoryDefinitionsForIssues() AndAlso Not CheckInventoryForIssues() AndAlso Not CheckGroup1AssumptionsForIssues() AndAlso Not CheckGroup2AssumptionsForIssues() AndAlso Not CheckSimulationLevelAssumptionsForIssues() Then
            bCheck = True
        End If

        Return bCheck
    End Function

    ''' <summary>
    ''' The argument goes straight to CheckSimulationAssumptionsByID.
    ''' </summary>
    Public Sub CheckQCBySimulationID(ByVal simulationID As Integer)
        Me.CheckSimulationAssumptionsByID(simulationID)
    End Sub

#End Region

#Region " Task Group Checks "

    ''' <summary>
    ''' Every existence check in this group runs even after an earlier one fails, so one run can
    ''' report several gaps. Each type gets its detailed check only when its own existence check
    ''' returns True.
    ''' </summary>
    Private Function CheckInventoryDefinitionsForIssues() As Boolean
        If DoClassifiersAndValuesExist() Then
            CheckClassifiers()
        End If
        If DoForestTypesExist() Then
            CheckForestTypes()
        End If
        If DoAdminBoundariesExist() Then
            CheckAdminBoundaries()
        End If
        If DoEcoBoundariesExist() Then
            CheckEcoBoundaries()
        End If
        If DoSPUsExist() Then
            CheckSPUs()
        End If
        If DoSPUGroupsExist() Then
            CheckSPUGroups()
        End If
        If DoDisturbanceTypesExist() Then
            CheckDisturbanceTypes()
        End If
        If DoSpeciesTypesExist() Then
            CheckSpeciesTypes()
        End If
        ' Memory is reclaimed here, before the shared flag goes back to CheckRemainingTasks.
        CollectGarbage()
        Return taskRequired
    End Function

    Private Function CheckInventoryForIssues() As Boolean
        If DoesInventoryExist() Then
            CheckInventory()
        End If
        ' Runs whether or not inventory exists. Its return value is not used; only its effect on
        ' taskRequired and the event it may raise matter.
        DoDisturbanceMatricesExist()
        Return taskRequired
    End Function

    ''' <summary>
    ''' All seven existence checks run even after one fails. Each assumption type gets its detailed
    ''' check only when its own existence check passes.
    ''' </summary>
    Private Function CheckGroup1AssumptionsForIssues() As Boolean
        If DoTransitionRuleAssumptionsExist() Then
            CheckForTransitionRuleIssues()
        End If
        If DoClimateAssumptionsExist() Then
            CheckClimateAssumption()
        End If
        If DoBiomassTurnoverAssumptionsExist() Then
            CheckBiomassTurnoverAssumption()
        End If
        If DoDisturbanceMatrixAssumptionsExist() Then
            CheckDMAssumptions()
        End If
        If DoDOMTurnoverAssumptionsExist() Then
            CheckDOMAssumptions()
        End If
        If DoGrowthAssumptionsExist() Then
            CheckGrowthAssumptions()
        End If
        If DoVolumeToBiomassAssumptionsExist() Then
            CheckBiomassConversionAssumption()
        End If
        Return taskRequired
    End Function

    ''' <summary>
    ''' CheckRemainingTasks reaches this group only when the earlier groups returned False.
    ''' </summary>
    Private Function CheckGroup2AssumptionsForIssues() As Boolean
        If DoDisturbanceAssumptionsExist() Then
            CheckDisturbanceAssumptions()
        End If
        Return taskRequired
    End Function

    ''' <summary>
    ''' Last group in the chain; stand initialization, run and simulation assumptions are each
    ''' checked independently of the others.
    ''' </summary>
    Private Function CheckSimulationLevelAssumptionsForIssues() As Boolean
        If DoStandInitAssumptionsExist() Then
            CheckStandInitAssumptions()
        End If
        If DoRunAssumptionsExist() Then
            CheckRunAssumptions()
        End If
        If DoSimulationAssumptionsExist() Then
            CheckSimulationAssumptions()
        End If
        Return taskRequired
    End Function

#End Region

#Region " Existence Checks "

    ''' <summary>
    ''' Two-stage check: first that any classifier exists, then that each classifier has at least
    ''' one value. The first gap found raises one message and returns False.
    ''' </summary>
    Private Function DoClassifiersAndValuesExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForClassifiers"), Logger.EnumModule.LogIcons.Information_log)
            ' A count of zero or less means there are no classifiers at all, so the value loop is
            ' never reached.
            If getScalar("SELECT Count(tblClassifiers.ClassifierID) AS CountOfClassifierID FROM tblClassifiers") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddClassifiers"))
                ' sbTemp.ToString is evaluated before the builder is cleared, so handlers receive
                ' the full text.
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.CLASSIFIERS)
                sbTemp.Length = 0
                Return False
            End If

            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForClassifierValues"), Logger.EnumModule.LogIcons.Information_log)
            ' Classifiers are read from the in-memory ClassifiersForm table, while their values
            ' are counted in the database by ClassifierID.
            For Each classifierRow As GeneratedDataset.ClassifiersData.tblClassifiersRow In CType(GeneratedDataset.ClassifiersForm.Table, DataTable).Rows
                ' The ClassifierID is concatenated into the SQL as text. Example: for classifiers
                ' with 3, 0 and 2 values, only the second one is named in a message, and the third
                ' is never queried.
                If getScalar("SELECT Count(tblClassifierValues.ClassifierValueID) AS CountOfClassifierValueID FROM tblClassifierValues WHERE tblClassifierValues.ClassifierID =" & CStr(classifierRow.ClassifierID)) <= 0 Then
                    taskRequired = True
                    ' The resource string is a format string whose placeholder takes the
                    ' classifier's Name.
                    sbTemp.AppendFormat("{0}", String.Format([Global].StringUtilities.GetStringResource("QCTaskAddClassifierValues"), classifierRow.Name))
                    RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.CLASSIFIERS)
                    sbTemp.Length = 0
                    Return False
                End If
            Next

            sbTemp.Length = 0
            Return True
        Catch ex As Exception
            ' After logging, the function reaches End Function with no Return and yields the
            ' Boolean default False, so CheckClassifiers is skipped but no task is flagged.
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForClassifiers"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoForestTypesExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForStandTypes"), Logger.EnumModule.LogIcons.Information_log)
            If getScalar("SELECT Count(tblClassifierSets.ClassifierSetID) AS CountOfClassifierSetID FROM tblClassifierSets") <= 1 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddClassifierSets"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.FORESTTYPES)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForClassifierSets"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoAdminBoundariesExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForAdminBoundaries"), Logger.EnumModule.LogIcons.Information_log)
            ' An empty tblAdminBoundary flags the task, points the user to the admin-boundary tool
            ' and keeps CheckAdminBoundaries from running.
            If getScalar("SELECT Count(tblAdminBoundary.AdminBoundaryID) AS CountOfAdminBoundaryID FROM tblAdminBoundary") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddAdminBoundaries"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.ADMINBOUNDARY)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForAdminBoundaries"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoEcoBoundariesExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForEcoBoundaries"), Logger.EnumModule.LogIcons.Information_log)
            ' Counts rows in tblEcoBoundary; an empty table points the user to the eco-boundary
            ' tool.
            If getScalar("SELECT Count(tblEcoBoundary.EcoBoundaryID) AS CountOfEcoBoundaryID FROM tblEcoBoundary") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddEcoBoundaries"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.ECOBOUNDARY)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForEcoBoundaries"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoSPUsExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForSPUs"), Logger.EnumModule.LogIcons.Information_log)
            ' An empty tblSPU flags the task and sends the user to the SPU tool; CheckSPUs then
            ' does not run.
            If getScalar("SELECT Count(tblSPU.SPUID) AS CountOfSPUID FROM tblSPU") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddSPUs"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.SPUS)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForSPUs"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoSPUGroupsExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForSPUGroups"), Logger.EnumModule.LogIcons.Information_log)
            ' Counted independently of the SPU count above, so missing SPUs and missing SPU groups
            ' can both be reported in one run.
            If getScalar("SELECT Count(tblSPUGroup.SPUGroupID) AS CountOfSPUGroupID FROM tblSPUGroup") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddSPUGroups"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.SPUGROUPS)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForSPUGroups"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoDisturbanceTypesExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForDistTypes"), Logger.EnumModule.LogIcons.Information_log)
            ' An empty tblDisturbanceType keeps CheckDisturbanceTypes from running and points the
            ' user to the disturbance-type tool.
            If getScalar("SELECT Count(tblDisturbanceType.DistTypeID) AS CountOfDistTypeID FROM tblDisturbanceType") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddDisturbanceTypes"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.DISTURBANCETYPES)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForDistTypes"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoSpeciesTypesExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForSpeciesTypes"), Logger.EnumModule.LogIcons.Information_log)
            ' Last check of the inventory-definition group; whatever it returns, the caller still
            ' runs CollectGarbage afterwards.
            If getScalar("SELECT Count(tblSpeciesType.SpeciesTypeID) AS CountOfSpeciesTypeID FROM tblSpeciesType") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddSpeciesTypes"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.SPECIESTYPES)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForSpeciesTypes"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoesInventoryExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForInventory"), Logger.EnumModule.LogIcons.Information_log)
            ' An empty tblInventory skips CheckInventory and points the user to the inventory
            ' editor.
            If getScalar("SELECT Count(tblInventory.InventoryID) AS CountOfInventoryID FROM tblInventory") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddInventory"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.INVENTORYEDITOR)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForInventory"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoDisturbanceMatricesExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForDSMs"), Logger.EnumModule.LogIcons.Information_log)
            ' An empty tblDM is reported against the inventory editor, the same tool the inventory
            ' check uses.
            If getScalar("SELECT Count(tblDM.DMID) AS CountOfDMID FROM tblDM") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddDSMs"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.INVENTORYEDITOR)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForDSMs"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    ''' <summary>
    ''' Unlike the single-table checks, both counts always run, so this can raise up to two
    ''' messages. Example: a scenario row with no lookup rows gives one message about parameters and
    ''' returns False.
    ''' </summary>
    Private Function DoBiomassTurnoverAssumptionsExist() As Boolean
        Try
            Dim isComplete As Boolean = True
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForBioTurnoverAssumption"), Logger.EnumModule.LogIcons.Information_log)
            If getScalar("SELECT Count(tblRunBiomassTurnoverScenario.RunBiomassTurnoverScenarioID) AS CountOfRunBiomassTurnoverScenarioID FROM tblRunBiomassTurnoverScenario") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddRunBiomassTurnoverAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.BIOMASSTURNOVERCOMPOSER)
                sbTemp.Length = 0
                isComplete = False
            End If
            ' The lookup table is counted separately from the scenario table, so a scenario with
            ' no lookup rows still counts as incomplete.
            If getScalar("SELECT Count(tblRunBiomassTurnoverScenarioLookup.RunBiomassTurnoverScenarioID) AS CountOfRunBiomassTurnoverScenarioID FROM tblRunBiomassTurnoverScenarioLookup") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddRunBiomassTurnoverAssumptionParams"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.BIOMASSTURNOVERCOMPOSER)
                sbTemp.Length = 0
                isComplete = False
            End If
            Return isComplete
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForBiomassTurnoverAssumptions"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoSimulationAssumptionsExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForSimAssumption"), Logger.EnumModule.LogIcons.Information_log)
            ' An empty tblSimulation skips CheckSimulationAssumptions, the last call in the chain.
            If getScalar("SELECT Count(tblSimulation.SimulationID) AS CountOfSimulationID FROM tblSimulation") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddSimulationAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.SIMULATIONCOMPOSER)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForSimulationAssumptions"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    Private Function DoStandInitAssumptionsExist() As Boolean
        Try
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForStandInitAssumption"), Logger.EnumModule.LogIcons.Information_log)
            If getScalar("SELECT Count(tblStandInitialization.StandInitID) AS CountOfStandInitID FROM tblStandInitialization") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddStandInitAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.STANDINITCOMPOSER)
                sbTemp.Length = 0
                Return False
            End If
            Return True
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForStandInitAssumptions"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    ''' <summary>
    ''' Run assumptions need rows in both tblRunTable and tblRunTableDetails; each empty table
    ''' raises its own message for the run tool.
    ''' </summary>
    Private Function DoRunAssumptionsExist() As Boolean
        Try
            Dim isComplete As Boolean = True
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForRunAssumption"), Logger.EnumModule.LogIcons.Information_log)
            If getScalar("SELECT Count(tblRunTable.RunID) AS CountOfRunID FROM tblRunTable") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddRunAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.RUNCOMPOSER)
                sbTemp.Length = 0
                isComplete = False
            End If
            If getScalar("SELECT Count(tblRunTableDetails.RunID) AS CountOfRunID FROM tblRunTableDetails") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddRunAssumptionDetails"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.RUNCOMPOSER)
                sbTemp.Length = 0
                isComplete = False
            End If
            ' True only when neither count was zero or less.
            Return isComplete
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForRunAssumptions"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

    ''' <summary>
    ''' Checks run-level climate scenarios and SPU-group climate scenarios independently. Example:
    ''' with both tables empty there are two messages and False; with only the run table filled
    ''' there is one message about SPU groups.
    ''' </summary>
    Private Function DoClimateAssumptionsExist() As Boolean
        Try
            Dim isComplete As Boolean = True
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCMsgCheckForClimateAssumption"), Logger.EnumModule.LogIcons.Information_log)
            If getScalar("SELECT Count(tblRunClimateScenario.RunClimateScenarioID) AS CountOfRunClimateScenarioID FROM tblRunClimateScenario") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddRunClimateAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.CLIMATECOMPOSER)
                sbTemp.Length = 0
                isComplete = False
            End If
            If getScalar("SELECT Count(tblSPUGroupClimateScenario.SPUGroupClimateScenarioID) AS CountOfSPUGroupClimateScenarioID FROM tblSPUGroupClimateScenario") <= 0 Then
                taskRequired = True
                sbTemp.AppendFormat("{0}", [Global].StringUtilities.GetStringResource("QCTaskAddSPUGroupClimateAssumption"))
                RaiseEvent QCCheckerMessage("TODO", sbTemp.ToString, CBMTools.CLIMATECOMPOSER)
                sbTemp.Length = 0
                isComplete = False
            End If
            Return isComplete
        Catch ex As Exception
            ' A query that fails after a first message was raised still ends in the Boolean
            ' default False, and the flag set by that first message stays set.
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCTaskErrorInCheckForClimateAssumptions"), Logger.EnumModule.LogIcons.Error_log)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error_log)
        End Try
    End Function

#End Region

End Class
