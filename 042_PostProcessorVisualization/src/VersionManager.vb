' Supplies rules-version IDs. An instance holds a working version, set either explicitly or from
' getLatestVersion, which returns the constant 4. The shared lookups read RulesVersionID from
' tblSimulation in the AI database, using a run or simulation ID as the SimulationID key. Both
' fall back to 4 when any exception occurs.
Imports Welvevik.VB.Comments
Imports Welvevik.VB.Comments.VBXmlCommentAttribute
Imports Welvevik.VB.Comments.VBXC_ParamAttribute
Public Class VersionManager
    Dim _workingVersion As Integer

    Public Property workingVersion() As Integer
        Get
            Return _workingVersion
        End Get
        Set(ByVal Value As Integer)
            _workingVersion = Value
        End Set
    End Property

    <VBXmlCommentAttribute("Initialize the object with the latest version ID (obtained from BVERulesDB-tblVersionRules", "")> _
    Public Sub New()
        _workingVersion = getLatestVersion()
    End Sub

    <VBXmlCommentAttribute("Initialize the object with the version ID provided by the user", ""), _
        VBXC_Param("versionID", "The version by which the object should be initialized; " & _
        "All version management tasks will be performed on the passed in version ID")> _
    Public Sub New(ByVal versionID As Integer)
        _workingVersion = versionID
    End Sub

    ''' <summary>
    ''' Returns a fixed value, which the parameterless constructor uses as the working version.
    ''' </summary>
    Public Function getLatestVersion() As Integer
        Return 4
    End Function


    Public Shared Function getRunResultsVersionID() As Integer
        Dim dt As New DataTable


        Try
            Dim RRDBconn As New dbConnector(ucRRDBofOptionsManager.GetInstance.rrdbFullPathnName)
            Dim dtRRDB As DataTable = RRDBconn.connectToDB("tblRunID")
            Dim arr As New ArrayList
            ' The first column of the first row of tblRunID is used as the simulation ID to look
            ' up; an empty table throws and leads to the fallback.
            arr.Add(dtRRDB.Rows(0).Item(0))

            Dim AIDBconn As New dbConnector(IO.Path.Combine([Global].Options.getInstance("", True).AiDbPath, [Global].Options.getInstance("", True).AiDbFileName))
            dt = AIDBconn.connectToDB(arr, "tblSimulation", "SimulationID")

            Return CType(dt.Rows(0).Item("RulesVersionID"), Integer)

        Catch ex As Exception
            ' On failure the error is only logged, unlike getVersionID, which shows a message box;
            ' both return 4.
            Logger.Log.WriteLine([Global].StringUtilities.GetStringResource("DidNotGetVersionID"), Logger.EnumModule.LogIcons.icon_Error)
            Return 4
        End Try

    End Function

    Public Shared Function getVersionID(ByVal runID As Integer) As Integer
        Dim dt As DataTable
        Try
            Dim AIDBconn As New dbConnector(IO.Path.Combine([Global].Options.getInstance("", True).AiDbPath, [Global].Options.getInstance("", True).AiDbFileName))

            Dim arr As New ArrayList
            ' The run ID is passed as a one-element list, serving as the key value for
            ' SimulationID.
            arr.Add(runID)
            dt = AIDBconn.connectToDB(arr, "tblSimulation", "SimulationID")

            Return CType(dt.Rows(0).Item("RulesVersionID"), Integer)

        Catch ex As Exception
            MsgBox([Global].StringUtilities.GetStringResource("DidNotGetVersionIDForRunID") & vbNewLine & _
                    String.Format([Global].StringUtilities.GetStringResource("ExceptionCaughtBy"), "VersionManager.vb::GetVersionID(integer)") & vbNewLine & _
                    ex.Message)
            Return 4
        End Try
    End Function
End Class
