' Runs quality-control checks against Jet input databases and offers small OleDb helpers that run
' SQL against a database file given by its path. SQLHelper opens a new connection for each call,
' runs one statement and logs any failure through Logger. QC wraps a QCChecker and either checks
' the project named by the global options or checks one simulation. For a single simulation it
' points the global options at that simulation's input database, refreshes the generated dataset,
' runs the checks and then switches back. Checker messages come back through an event handler that
' logs them, marks the simulation as failed on errors and re-raises them to QC's own listeners.
Option Strict On
Option Explicit On
Imports System.Data.OleDb

''' <summary>
''' Each method builds its own connection from the path, so no connection is shared or kept open
''' between calls.
''' </summary>
Public Class SQLHelper

    Dim constantsHelper1 As New QCConstHelper

    'Return a scalar value from the query
    Public Function ReturnSQLScalar(ByVal Statement As String, ByVal path As String) As String
        Try
            Dim o As Object
            ' The path is pasted into a Jet 4.0 connection string, so it must name a file that
            ' provider can open.
            Dim strConn As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + path + ";"
            Using conn As OleDbConnection = New OleDbConnection(strConn)
                Dim command As OleDbCommand = New OleDbCommand(Statement, conn)
                command.Connection.Open()
                ' ExecuteScalar reads the first column of the first row; when there are no rows it
                ' gives Nothing, and CStr then returns Nothing.
                o = command.ExecuteScalar()
                command.Connection.Close()
                ' If the query or the conversion fails, the error is logged and passed on to
                ' the caller.
                Return CStr(o)
            End Using
        Catch ex As Exception
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCErrorInReturnSQLScalar"), Logger.EnumModule.LogIcons.Error)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
            ' Of the three helpers, only this one rethrows, so callers must handle failures
            ' themselves.
            Throw
        End Try
    End Function

    'Return a datatable from the SQL Statement
    Public Function ReturnSQLDataTable(ByVal Statement As String, ByVal path As String) As DataTable
        Try
            Dim strConn As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + path + ";"
            Using conn As OleDbConnection = New OleDbConnection(strConn)
                Dim myadapter As OleDbDataAdapter = New OleDbDataAdapter(Statement, conn)
                Dim dt As New DataTable
                conn.Open()
                ' Fill opens and closes the connection itself when it is closed, so the explicit
                ' Open and Close only widen the span the connection stays open.
                myadapter.Fill(dt)
                conn.Close()
                Return dt
            End Using
        Catch ex As Exception
            ' After logging, the error is swallowed and the function falls off its end, so the
            ' caller gets Nothing instead of a table.
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCErrorInReturnSQLDataTable"), Logger.EnumModule.LogIcons.Error)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try

    End Function

    'execute SQL Non Query such as DELETE or INSERT
    Public Sub ExecuteSQLNonQuery(ByVal Statement As String, ByVal path As String)
        Try
            Dim strConn As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + path + ";"
            Using conn As OleDbConnection = New OleDbConnection(strConn)
                Dim command As OleDbCommand = New OleDbCommand(Statement, conn)
                command.Connection.Open()
                command.ExecuteNonQuery()
                command.Connection.Close()
            End Using
        Catch ex As Exception
            ' Failures are logged and swallowed, so the caller cannot tell whether the statement
            ' ran.
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCErrorInExecuteSQLNonQuery"), Logger.EnumModule.LogIcons.Error)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub
End Class

Public Class QC

    ''' <summary>
    ''' Re-raised for every checker message, warnings and errors alike.
    ''' </summary>
    Public Event ToolboxQCMessage(ByVal type As String, ByVal msg As String, ByVal toolName As QCConstHelper.CBMTools)
    Private simulationID As Integer

    ''' <summary>
    ''' Reset to True before each single-simulation check and cleared by the message handler on any
    ''' ERROR message.
    ''' </summary>
    Private isSimulationGood As Boolean = True
    Private checkingSpecificSimulation As Boolean = False

    Private WithEvents qcChecks As QCChecker

    Sub New()
        Try
            ' If QCChecker cannot be built, the error is ignored and qcChecks stays Nothing, so
            ' later checks throw inside their own Try blocks.
            qcChecks = New QCChecker
        Catch Exception As Exception
            Return
        End Try
    End Sub

    Public Sub QCCheckCurrentProject()
        Try
            ' The project is the file named by InputDbFileName inside the folder InputDbPath,
            ' joined with a backslash.
            Dim sourceProjectPath As String = [Global].Options.getInstance("", True).InputDbPath + "\" + [Global].Options.getInstance("", True).InputDbFileName


            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCPerformingQCForCurrentProject") + sourceProjectPath, Logger.EnumModule.LogIcons.Info)
            qcChecks.CheckRemainingTasks()
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCFinishedPerformingQCForCurrentProject") + sourceProjectPath, Logger.EnumModule.LogIcons.Info)
        Catch Exception As Exception
            ' Any failure here is swallowed without logging.
            Return
        End Try
    End Sub


    'function that determines whether a simulation ID is good based on its simulation id
    Public Function QCCheckCurrentSimulation(ByVal ai_simulationID As Integer) As Boolean
        Dim gs_inputDbFilename As String = Nothing
        Dim gs_inputdbpath As String = Nothing
        Dim optionsSwitched As Boolean = False
        Try
            Dim intSimInputDatabase As Integer
            Dim a_dbsimulationID As Integer

            ' The archive ID is not the ID used inside the input database; for example, archive
            ' row 7 holding InputSimulationID 3 and InputDBID 2 means simulation 3 is checked
            ' inside input database 2.
            a_dbsimulationID = ArchiveIndexDataset.SimulationController.Table.FindBySimulationID(ai_simulationID).InputSimulationID
            intSimInputDatabase = ArchiveIndexDataset.SimulationController.Table.FindBySimulationID(ai_simulationID).InputDBID
            gs_inputDbFilename = [Global].Options.getInstance("", True).InputDbFileName
            gs_inputdbpath = [Global].Options.getInstance("", True).InputDbPath
            Dim strName As String = ArchiveIndexDataset.InputDBForm.Table.FindByInputDBID(intSimInputDatabase).Name
            Dim strDatabasePath As String = ArchiveIndexDataset.InputDBForm.Table.FindByInputDBID(intSimInputDatabase).Path
            ' Set before the options are overwritten so that the Catch block restores them even if
            ' only one of the two assignments ran.
            optionsSwitched = True
            [Global].Options.getInstance("", True).InputDbFileName = strName
            [Global].Options.getInstance("", True).InputDbPath = strDatabasePath

            ' The refresh reloads the generated dataset from the newly selected database, and the
            ' simulation name below is read from it.
            GeneratedDataset.RefreshAll.DoRefreshAll()
            GeneratedDataset.Utilities.EnsureConnectionIsClosed()

            Dim l_simName As String = GeneratedDataset.SimulationAssumptionForm.Table.FindBySimulationID(a_dbsimulationID).Name
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("QCPerformingQCForSim") + " " + l_simName, Logger.EnumModule.LogIcons.Info)

            Me.isSimulationGood = True
            Me.checkingSpecificSimulation = True
            ' Errors the checker raises during this call flip isSimulationGood through
            ' qcChecks_QCCheckerMessage.
            qcChecks.CheckQCBySimulationID(a_dbsimulationID)
            Me.checkingSpecificSimulation = False

            [Global].Options.getInstance("", True).InputDbFileName = gs_inputDbFilename
            [Global].Options.getInstance("", True).InputDbPath = gs_inputdbpath
            optionsSwitched = False

            'go back to original file
            GeneratedDataset.RefreshAll.DoRefreshAll()
            GeneratedDataset.Utilities.EnsureConnectionIsClosed()

            If Me.isSimulationGood = True Then
                Logger.Log.WriteLine(String.Format([Global].StringUtilities.GetStringResource("QCSimPassedCheck"), l_simName), Logger.EnumModule.LogIcons.Info)
            Else
                Logger.Log.WriteLine(String.Format([Global].StringUtilities.GetStringResource("QCSimFailedCheck"), l_simName), Logger.EnumModule.LogIcons.Info)
            End If

            Return Me.isSimulationGood
        Catch Exception As Exception
            Logger.Log.WriteLine(Exception.ToString, Logger.EnumModule.LogIcons.Error)
            ' The options are put back only if they were switched; a restore failure is logged and
            ' does not hide the False result.
            If optionsSwitched Then
                Try
                    [Global].Options.getInstance("", True).InputDbFileName = gs_inputDbFilename
                    [Global].Options.getInstance("", True).InputDbPath = gs_inputdbpath
                    GeneratedDataset.RefreshAll.DoRefreshAll()
                    GeneratedDataset.Utilities.EnsureConnectionIsClosed()
                Catch restoreEx As Exception
                    Logger.Log.WriteLine(restoreEx.ToString, Logger.EnumModule.LogIcons.Error)
                End Try
            End If
            Return False
        End Try
    End Function


    Private Sub qcChecks_QCCheckerMessage(ByVal type As String, ByVal msg As String, ByVal toolName As QCConstHelper.CBMTools) Handles qcChecks.QCCheckerMessage
        ' Only the type "ERROR" counts as a failure; every other type is logged as a green
        ' warning.
        If type = "ERROR" Then
            Me.isSimulationGood = False
            Logger.Log.WriteLine(msg, Logger.EnumModule.LogIcons.Error)
        Else
            Logger.Log.WriteLine(msg, Logger.EnumModule.LogIcons.WarningGreen)
        End If
        RaiseEvent ToolboxQCMessage(type, msg, toolName)
    End Sub

End Class
