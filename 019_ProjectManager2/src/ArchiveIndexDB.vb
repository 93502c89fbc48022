' Looks up the archive index database's records of input databases and the stand initialization,
' CBM run and simulation rows tied to them, on top of the location handling in DBObject. Most
' lookups first refresh the shared ArchiveIndexDataset tables and then filter them with
' DataTable.Select expressions, so their results reflect the data as of that refresh. Construction
' checks the file through the base class by querying a signature table. Only after that check
' returns does it record the path and name in the Options singleton and save them. InputDBs and
' IsCBMArchiveIndexDB instead open the file directly through OLE DB or ODBC.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports [Global]

Public Class ArchiveIndexDB
    Inherits DBObject

#Region "Private data fields and Consts"
    ''' <summary>
    ''' Table the base constructor queries to accept a file as an archive index database; a file
    ''' where it can't be read makes construction throw.
    ''' </summary>
    Private Const AIDB_SIGNITURE_TABLE_NAME As String = "tblInput2OutputColMapping"
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Splits a full path into directory and file name, e.g. "C:\cbm\ai.mdb" gives "C:\cbm" and
    ''' "ai.mdb", and defers to the two-part constructor.
    ''' </summary>
    Public Sub New(ByVal aiPathnName As String)
        Me.New(System.IO.Path.GetDirectoryName(aiPathnName), _
               System.IO.Path.GetFileName(aiPathnName))
    End Sub

    Public Sub New(ByVal aiPathOnly As String, _
                   ByVal aiNameOnly As String)
        ' Validation is required and an empty location is not accepted, so the base constructor
        ' throws on a blank path or name. It also throws, with the message built here from a
        ' resource string, the combined path and a label, when the signature table can't be read.
        MyBase.New( _
                   aiPathOnly, _
                   aiNameOnly, _
                   False, _
                   True, _
                   AIDB_SIGNITURE_TABLE_NAME, _
                   String.Format(StringUtilities.GetStringResource("invalidCBMSpecificDBPath"), _
                   System.IO.Path.Combine(aiPathOnly, aiNameOnly), _
                   "ArchiveIndex Database"))
        ' Runs only after the base constructor returns, so a location rejected by an exception
        ' during validation is never written to the options.
        Options.getInstance().ArchiveIndexDbPath = aiPathOnly
        Options.getInstance().ArchiveIndexDbFileName = aiNameOnly
        Options.getInstance().save()
    End Sub
#End Region

#Region "RefreshArchiveIndexDataset"
    ''' <summary>
    ''' Reloads every table of the shared dataset; the lookups below call this first so their Select
    ''' filters see current rows.
    ''' </summary>
    Public Sub RefereshArchiveIndexDataset()
        ArchiveIndexDataset.Utilities.DoRefreshAll()
    End Sub
#End Region

#Region "General database reltated operations: InputDBPath, InputDBName,InputDBID, GetInputDBRows, AIname, AIPath and AIFullPathnName"
    Public Function GetInputDBRows(ByVal inputDBID As Integer, _
                                   ByVal tblToGetRowsFrom As DataTable, _
                                   ByVal inputDBIDColName As String) _
                                   As DataRow()
        Dim strSQL As String
        Dim dr() As DataRow

        ' Builds a Select filter such as "InputDBID = 7". The ID is an integer, so it needs no
        ' quoting, and the column name is inserted as given. No match yields an empty array.
        strSQL = inputDBIDColName & " = " & inputDBID
        dr = tblToGetRowsFrom.Select(strSQL)

        Return dr
    End Function

    'Shows inputDBid for this path and name from the input db table in ArchiveIndex db
    Public Function InputDBID(ByVal path As String, _
                              ByVal name As String) As Integer
        Dim dr() As DataRow
        Dim expression As String

        Me.RefereshArchiveIndexDataset()
        ' Single quotes are doubled for the filter syntax, so a path like "C:\O'Neil" becomes
        ' 'C:\O''Neil' inside the expression; path and name must both match exactly as stored.
        expression = "Path = '" & Replace(path, "'", "''") & "' AND Name = '" & Replace(name, "'", "''") & "'"
        dr = ArchiveIndexDataset.InputDBForm.Table.Select(expression)
        ' The two bounds together mean exactly one row; no match and several matches both return
        ' -1.
        If dr.Length >= 1 AndAlso _
           dr.Length <= 1 Then
            Return CInt(dr(0).Item("InputDBID"))
        Else
            Return -1
        End If
    End Function

    'Shows inputDBid for this path and name from the input db table in ArchiveIndex db
    Public Function InputDBID(ByVal fullPathnNameToInputDB As String) As Integer
        Return Me.InputDBID(System.IO.Path.GetDirectoryName(fullPathnNameToInputDB), _
                    System.IO.Path.GetFileName(fullPathnNameToInputDB))
    End Function

    Private Function InputDBs() As ArrayList
        Dim ret As New ArrayList
        Dim dr As DataRow

        ' Reads tblInputDB straight from the archive index file through the Jet OLE DB provider
        ' rather than from the refreshed dataset; the Using block disposes the connection when
        ' done.
        Using cnSingle As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source =" & Me.AIFullPathnName)
            With cnSingle
                Dim opened As Boolean = False
                If .State = ConnectionState.Open Then
                    opened = True
                Else
                    .Open()
                End If

                Try
                    Dim da As New OleDbDataAdapter("SELECT * FROM tblInputDB", cnSingle)
                    Dim dt As New DataTable
                    da.Fill(dt)

                    ' Rows stay readable after the connection is gone because Fill copied the data
                    ' into the in-memory table.
                    For Each dr In dt.Rows
                        ret.Add(dr)
                    Next
                Finally
                    If opened Then
                        cnSingle.Close()
                    End If
                End Try
            End With
        End Using
        Return ret
    End Function

    Public Function InputDBPathnName(ByVal inputDBID As Integer) As String
        ' Each part is looked up separately, each refreshing the dataset and each throwing if the
        ' ID has no row or several rows.
        Return System.IO.Path.Combine( _
          Me.InputDBPath(inputDBID), _
          Me.InputDBName(inputDBID))
    End Function

    'Shows path for this inputDBID from the input db table in ArchiveIndex db
    Public Function InputDBPath(ByVal inputDBID As Integer) As String
        Dim dr() As DataRow
        Dim expression As String

        Me.RefereshArchiveIndexDataset()
        expression = "InputDBID = " & inputDBID
        dr = ArchiveIndexDataset.InputDBForm.Table.Select(expression)
        ' Exactly one row gives the stored Path. Zero rows throw ProjectManagerError01 and several
        ' rows throw ProjectManagerError02, each message carrying the ID and this database's full
        ' path.
        If dr.Length = 1 Then
            Return CStr(dr(0).Item("Path"))
        ElseIf dr.Length < 1 Then
            Dim exStr As String = String.Format(StringUtilities.GetStringResource("ProjectManagerError01"), inputDBID, Me.FullPath)
            Throw New Exception(exStr)
        ElseIf dr.Length > 1 Then
            Throw New Exception(String.Format(StringUtilities.GetStringResource("ProjectManagerError02"), inputDBID, Me.FullPath))
        End If
        Return Nothing
    End Function

    'Shows name for this inputDBID from the input db table in ArchiveIndex db
    Public Function InputDBName(ByVal inputDBID As Integer) As String
        Dim dr() As DataRow
        Dim expression As String

        Me.RefereshArchiveIndexDataset()
        expression = "InputDBID = " & inputDBID
        dr = ArchiveIndexDataset.InputDBForm.Table.Select(expression)
        ' Same lookup rules as InputDBPath, returning the Name column instead.
        If dr.Length = 1 Then
            Return CStr(dr(0).Item("Name"))
        ElseIf dr.Length < 1 Then
            Throw New Exception(String.Format(StringUtilities.GetStringResource("ProjectManagerError01"), inputDBID, Me.FullPath))
        ElseIf dr.Length > 1 Then
            Throw New Exception(String.Format(StringUtilities.GetStringResource("ProjectManagerError02"), inputDBID, Me.FullPath))
        End If
        Return Nothing
    End Function
#End Region

#Region "Stand Initialization: Creation, Relationship, and Conflict Override Testing"
    Public Function StandInitIDs(ByVal inputDBID As Integer) As ArrayList
        Dim drs() As DataRow
        Dim dr As DataRow
        Dim listOfStandInitIDs As New ArrayList

        Me.RefereshArchiveIndexDataset()
        ' Rows of the stand initialization table whose InputDBID equals the argument. The list
        ' holds each row's StandInitializationID in table order, as the stored object, and is
        ' empty when none match.
        drs = Me.GetInputDBRows(inputDBID, _
                                ArchiveIndexDataset.StandInitController.Table, _
                                "InputDBID")

        For Each dr In drs
            listOfStandInitIDs.Add(dr.Item("StandInitializationID"))
        Next
        Return listOfStandInitIDs
    End Function
#End Region

#Region "CBMRun: Creation, Relationship, and Conflict Override Testing"
    Public Function CBMRunIDs(ByVal inputDBID As Integer) As ArrayList
        Dim drs() As DataRow
        Dim dr As DataRow
        Dim listOfCBMRunIDs As New ArrayList

        Me.RefereshArchiveIndexDataset()
        ' Same filtering as StandInitIDs over the CBM run table, collecting CBMRunID.
        drs = Me.GetInputDBRows(inputDBID, _
                                ArchiveIndexDataset.CbmRunController.Table, _
                                "InputDBID")

        For Each dr In drs
            listOfCBMRunIDs.Add(dr.Item("CBMRunID"))
        Next
        Return listOfCBMRunIDs
    End Function
#End Region

#Region "Simulation: Creation, Relationship, and Conflict Override Testing"
    Public Function SimIDs(ByVal inputDBID As Integer) As ArrayList
        Dim drs() As DataRow
        Dim dr As DataRow
        Dim listOfSimIDs As New ArrayList

        Me.RefereshArchiveIndexDataset()
        ' Same filtering over the simulation table, collecting SimulationID.
        drs = Me.GetInputDBRows(inputDBID, _
                                ArchiveIndexDataset.SimulationController.Table, _
                                "InputDBID")

        For Each dr In drs
            listOfSimIDs.Add(dr.Item("SimulationID"))
        Next
        Return listOfSimIDs
    End Function
#End Region

#Region "Old ProjectManager code for Input Side"
    Public Function InputStandInitIDs(ByVal inputDBID As Integer) As ArrayList
        Dim drs() As DataRow
        Dim dr As DataRow
        Dim listOfInputStandInitIDs As New ArrayList

        Me.RefereshArchiveIndexDataset()
        ' Same table and filter as StandInitIDs, but collects the InputStandInitializationID
        ' column.
        drs = Me.GetInputDBRows(inputDBID, _
                                ArchiveIndexDataset.StandInitController.Table, _
                                "InputDBID")

        For Each dr In drs
            listOfInputStandInitIDs.Add(dr.Item("InputStandInitializationID"))
        Next
        Return listOfInputStandInitIDs
    End Function

    Public Function InputCBMRunIDs(ByVal inputDBID As Integer) As ArrayList
        Dim drs() As DataRow
        Dim dr As DataRow
        Dim listOfInputCBMRunIDs As New ArrayList

        Me.RefereshArchiveIndexDataset()
        ' Same table and filter as CBMRunIDs, but collects the InputCBMRunID column.
        drs = Me.GetInputDBRows(inputDBID, _
                                ArchiveIndexDataset.CbmRunController.Table, _
                                "InputDBID")

        For Each dr In drs
            listOfInputCBMRunIDs.Add(dr.Item("InputCBMRunID"))
        Next
        Return listOfInputCBMRunIDs
    End Function

    Public Function InputSimIDs(ByVal inputDBID As Integer) As ArrayList
        Dim drs() As DataRow
        Dim dr As DataRow
        Dim listOfInputSimIDs As New ArrayList

        Me.RefereshArchiveIndexDataset()
        ' Same table and filter as SimIDs, but collects the InputSimulationID column.
        drs = Me.GetInputDBRows(inputDBID, _
                                ArchiveIndexDataset.SimulationController.Table, _
                                "InputDBID")
        For Each dr In drs
            listOfInputSimIDs.Add(dr.Item("InputSimulationID"))
        Next
        Return listOfInputSimIDs

    End Function

    'Shows name for this AI file from the input db table in ArchiveIndex db
    Public Function AIname() As String
        ' Returns the file name the base constructor set; it stays Nothing if validation returned
        ' False without throwing.
        Return Me.Filename
    End Function

    'Shows path for this AI file from the input db table in ArchiveIndex db
    Public Function AIPath() As String
        Return Me.PathWithoutFilename
    End Function

    Public Function AIFullPathnName() As String
        ' Path.Combine throws if either part is Nothing, which is the case when validation left
        ' the location unset.
        Return System.IO.Path.Combine(Me.PathWithoutFilename, Me.Filename)
    End Function
#End Region

#Region "Projects clas related functionality to add and delete projects in AI database InputDB table"
    Public Function GetProjects() As ArrayList
        Dim dr As DataRow
        Dim listOfProj As New ArrayList
        Dim proj As Project

        ' Each tblInputDB row becomes a Project for this archive index and an InputDB built from
        ' the row's Path and Name; the False argument is passed through to the InputDB constructor
        ' as given.
        For Each dr In Me.InputDBs
            proj = New Project(Me, New InputDB(System.IO.Path.Combine(dr.Item("Path").ToString, dr.Item("Name").ToString), False))
            listOfProj.Add(proj)
        Next

        Return listOfProj
    End Function

    Public Function SimulationObjects(ByVal projFile As String) As ArrayList
        Dim simList As New ArrayList
        Dim sim As Simulation
        Dim currentProjFile As String = Options.getInstance().ProjectFile

        Try
            ' The options for projFile are fetched and saved before the refresh. The options for
            ' the project file current on entry are fetched and saved again in Finally, whether or
            ' not the loop succeeds.
            Options.getInstance(projFile).save()
            ArchiveIndexDataset.Utilities.DoRefreshAll()
            ' Rows come from GeneratedDataset tables after the refresh. The field helpers turn
            ' missing or unconvertible values into 0, "", Nothing or False rather than failing.
            For Each dr As DataRow In GeneratedDataset.SimulationAssumptionForm.Table.Rows
                Try
                    sim = New Simulation( _
                    GeneratedDataset.SimulationAssumptionForm.Table, _
                    GeneratedDataset.StandInitializationForm.Table, _
                    GeneratedDataset.RunTableForm.Table, _
                    FieldToInteger(dr, "SimulationID"), _
                    FieldToString(dr, "Name"), _
                    FieldToString(dr, "Description"), _
                    FieldToString(dr, "Author"), _
                    FieldToInteger(dr, "Status"), _
                    FieldToDate(dr, "StartedAt"), _
                    FieldToDate(dr, "CompletedAt"), _
                    FieldToInteger(dr, "StandInitializationID"), _
                    FieldToInteger(dr, "CBMRunID"), _
                    FieldToInteger(dr, "InputSimulationID"), _
                    FieldToInteger(dr, "InputDBID"), _
                    FieldToString(dr, "CBMInputFilesPath"), _
                    FieldToString(dr, "CBMOutputFilesPath"), _
                    FieldToString(dr, "ResultsDBName"), _
                    FieldToString(dr, "ResultsDBPath"), _
                    FieldToInteger(dr, "ResultsPermArchID"), _
                    FieldToInteger(dr, "RulesVersionID"), _
                    FieldToBool(dr, "AllSPUsProcessed"), _
                    FieldToBool(dr, "IsArchived"), _
                    FieldToBool(dr, "IsInCombinedArchive"), _
                    FieldToInteger(dr, "YearsInTimestep"), _
                    Options.getInstance().InputDbPath, _
                    Options.getInstance().InputDbFileName)
                    simList.Add(sim)

                Catch ex As Exception
                    ' A row whose Simulation can't be built is reported in a message box and
                    ' skipped, so the remaining rows are still returned.
                    MsgBox(ex.Message)
                End Try
            Next
        Catch ex As Exception
            'ignore
        Finally
            Options.getInstance(currentProjFile).save()
        End Try

        Return simList
    End Function
#End Region

#Region " Determine AI or Input database "
    Shared Function IsCBMArchiveIndexDB(ByVal filePathnName As String) As Boolean
        Dim sqlstr As String
        Dim ConLocal As OdbcConnection
        Dim daLocal As OdbcDataAdapter
        Dim dtLocal As DataTable

        Dim i As Integer

        'Checks for the existence of file and then of the specific table in the file
        If Not filePathnName Is Nothing AndAlso _
          Not filePathnName.Trim = "" AndAlso _
           System.IO.File.Exists(filePathnName) Then
            Try
                sqlstr = "Select * from tblCBMRun"
                ' The file path is appended to the connection string prefix from the options. Any
                ' failure, such as tblCBMRun not existing, returns False.
                ConLocal = New Odbc.OdbcConnection(Options.getInstance().ConnectionStringWithoutPath & filePathnName)
                daLocal = New Odbc.OdbcDataAdapter(sqlstr, ConLocal)
                dtLocal = New DataTable
                ConLocal.Open()
                daLocal.Fill(dtLocal)
                ConLocal.Close()

                For i = 0 To dtLocal.Columns.Count - 1
                    ' Column names are compared trimmed and upper-cased, so a column named
                    ' "cbmrunid" also counts.
                    If dtLocal.Columns.Item(i).ColumnName.Trim.ToUpper = "CBMRunID".Trim.ToUpper Then
                        Return True
                    End If
                Next
                Return False
            Catch ex As Exception
                If ConLocal IsNot Nothing Then ConLocal.Dispose()
                Return False
            End Try
        Else
            Return False
        End If
    End Function
#End Region

#Region "ChangeOptions"
    ''' <summary>
    ''' Overwrites the stored archive index location and saves it; unlike the constructor, nothing
    ''' here validates the new file.
    ''' </summary>
    Public Overrides Sub ChangeOptions(ByVal path As String, ByVal name As String)
        Options.getInstance(, True).ArchiveIndexDbPath = path
        Options.getInstance(, True).ArchiveIndexDbFileName = name

        Options.getInstance(, True).save()
    End Sub

    Public Overrides Function GetCurrentOption() As String
        ' Combines the saved archive index path and file name, e.g. "C:\cbm" and "ai.mdb" into
        ' "C:\cbm\ai.mdb".
        Return System.IO.Path.Combine( _
            Options.getInstance(, True).ArchiveIndexDbPath, _
            Options.getInstance(, True).ArchiveIndexDbFileName)
    End Function
#End Region

End Class
