' Carries out project operations chosen through PerformOperation (connect, disconnect, validate,
' copy, rename, relocate, delete, create an archive index record). Each project is a .cbmproj
' options file plus an input database, and these operations keep the archive index dataset in step
' with those files on disk. Connecting rebuilds the project's archive index records in a fixed
' order: the input database row, then stand initialization rows, then CBM run rows, then
' simulation rows, because each later step looks up IDs written by the earlier ones. Copy and
' Relocate duplicate the input database and its results databases and then connect the copy.
' Delete removes results files, index rows, the project file and the input database. Many steps
' switch to the project file's options and, in a Finally block, get the options for the user's own
' project file again.
Imports System.IO
Imports System.Windows.Forms
Imports [Global]
Imports SimulationDataset
Imports ArchiveIndexDataset
Imports GeneratedDatasetUtilities
Imports DefaultParameterUpdater

Public Class ProjectOperators

#Region "Enum - ProjectOperationType"
   ''' <summary>
   ''' The operation PerformOperation dispatches on. CreateNew is 0 and Open is 1, and the members
   ''' after them take the following values in order, so Rename is 2 and CreateArchiveIndexRecord is
   ''' 9.
   ''' </summary>
   Public Enum ProjectOperationType
      CreateNew = 0
      Open = 1
      Rename
      Relocate
      Copy
      delete
      Connect
      Disconnect
      Validate
      CreateArchiveIndexRecord
   End Enum

#End Region

   ''' <summary>
   ''' Filled lazily by GetStandInitStatus, one entry per input database path, and emptied at the
   ''' start of every UpdateStandInitTable pass. The inventory table is therefore read at most once
   ''' per pass rather than once per stand initialization row.
   ''' </summary>
   Private Shared InventoryCountByPath As New Dictionary(Of String, Integer) 'used to cache the inventory count for every inputDB path

   ''' <summary>
   ''' Makes sure the archive index has exactly one input database row for the project, matched by
   ''' path and file name, and stores that row's InputDBID as ProjectID in the project's .cbmproj
   ''' options. Any failure is rethrown wrapped in a message naming the input database, the archive
   ''' index file and the project, so Connect's Catch receives it.
   ''' </summary>
   Private Shared Sub UpdateInputDBTable(proj As Project)
      ' Get the users project file name
      Dim UsersProjectFile As String = [Global].Options.getInstance.ProjectFile
      Try
         ' Refreshed before the lookup below, which reads the in-memory InputDBForm table.
         Call ArchiveIndexDataset.Utilities.DoRefreshAll()

         ' Single quotes in path and name are doubled so the DataTable.Select expression parses; a
         ' file called site's.mdb is matched as 'site''s.mdb'.
         Dim InputDBexists As String = "Path = '" & proj.inputDBOwner.Path.Replace("'", "''") & "' AND name = '" & proj.inputDBOwner.name.Replace("'", "''") & "'"
         Dim InputFoundRow() As DataRow = ArchiveIndexDataset.InputDBForm.Table.Select(InputDBexists)
         ' Exactly one matching row: the stored path and name are checked on disk. If the file is
         ' there, the row's ID becomes the project ID; otherwise the user may remove the stale
         ' row.
         If InputFoundRow.Length = 1 Then
            'at this point we know there is a row in AI that has input db name and path
            'we need to verify that both path and name are valid
            If File.Exists(Path.Combine(InputFoundRow(0)("Path").ToString, InputFoundRow(0)("name").ToString)) Then
               [Global].Options.getInstance(proj.CBMProjFilePathnName).ProjectID = InputFoundRow(0)("InputDBID")
               Call [Global].Options.getInstance(proj.CBMProjFilePathnName).Save()
            Else
               Dim NewInputfile As DataRow = ArchiveIndexDataset.InputDBForm.Table.NewRow
               Dim Msg As String = String.Format(StringUtilities.GetStringResource("InvalidPathToInputDB"), proj.inputDBOwner.PathnName & vbCrLf)
               ' On Yes the stale row is deleted and a notice is shown; on No nothing changes and
               ' no ProjectID is written.
               If MsgBox(Msg, vbYesNo, StringUtilities.GetStringResource("InvalidPathToInputDBTitle")) = vbYes Then
                  ArchiveIndexDataset.InputDBForm.DeleteRow(InputFoundRow(0).Item("InputDBID"))
                  Dim RemovalMsg As String = proj.inputDBOwner.PathnName() & " " & StringUtilities.GetStringResource("InvalidProjectIsRemoved")
                  Call MsgBox(RemovalMsg, vbInformation, StringUtilities.GetStringResource("InvalidProjectIsRemovedTitle"))
               End If
            End If
         ElseIf InputFoundRow.Length < 1 Then
            If File.Exists(proj.inputDBOwner.PathnName()) Then
               Dim ProjectID As Integer
               If Not ArchiveIndexDataset.InputDBForm.AddRow(ProjectID, proj.inputDBOwner.name(), proj.description, Path.GetDirectoryName(proj.inputDBOwner.PathnName), 1) Then
                  Throw New Exception(StringUtilities.GetStringResource("ProjectManagerError25"))
               End If
               [Global].Options.getInstance(proj.CBMProjFilePathnName).ProjectID = ProjectID
               Call [Global].Options.getInstance(proj.CBMProjFilePathnName).Save()
            Else
               Throw New Exception(proj.inputDBOwner.PathnName() & StringUtilities.GetStringResource("ProjectManagerError26"))
            End If
         ElseIf InputFoundRow.Length > 1 Then
            Throw New Exception(StringUtilities.GetStringResource("ProjectManagerError27") + proj.inputDBOwner.PathnName)
         End If
      Catch ex As Exception
         Dim ErrMsg As String = String.Format(StringUtilities.GetStringResource("ProjectManagerError28"), proj.inputDBOwner.ToString, Path.Combine([Global].Options.getInstance.ArchiveIndexDbPath, [Global].Options.getInstance.ArchiveIndexDbFileName), proj.MytoString) & vbCrLf & ex.Message
         Throw New Exception(ErrMsg)
      Finally
         Call [Global].Options.getInstance(UsersProjectFile).Save() ' Because StandInitTableUpdate and up will reload the global options you need to reload users project file name
      End Try
   End Sub

   ''' <summary>
   ''' Copies every stand initialization row of the project's input database into the archive index
   ''' under the project's ProjectID, adding new rows and updating the ones AddRow rejects. Errors
   ''' are shown to the user and not rethrown, so Connect goes on to the CBM run step. Both dataset
   ''' connections are closed in Finally whatever happens.
   ''' </summary>
   Private Shared Sub UpdateStandInitTable(proj As Project)

      ' Get the users project file name
      Dim UsersProjectFile As String = [Global].Options.getInstance.ProjectFile

      Try ' Because StandInitTableUpdate and up will reload the global options you need to reload users project file name
         ' The project's options are saved before the refresh and reload below. GetStandInitStatus
         ' later takes the input database path from the options returned by getInstance() with no
         ' file argument.
         Call [Global].Options.getInstance(proj.CBMProjFilePathnName).Save()
         Call ArchiveIndexDataset.Utilities.DoRefreshAll()
         Call InputDB.GeneratedDatasetReferesher
         Dim InputStandInitTable As DataTable = GeneratedDataset.StandInitializationForm.Table
         ' Emptied here so the inventory row count is read afresh on the first GetStandInitStatus
         ' call of this pass.
         InventoryCountByPath.Clear()
         For Each row As DataRow In InputStandInitTable.Rows
            Dim InputStandInitID As Integer = row.Item("StandInitID")
            Dim aiStandInitName As String = row.Item("Name")
            ' A null description becomes a single space rather than an empty string.
            Dim strDescription As String = " "
            If Not IsDBNull(row.Item("Description")) Then strDescription = row.Item("Description").ToString
            Dim archiveIndexStandInitID As Integer
            ' New rows get their status from GetStandInitStatus and Date.MinValue for both dates.
            ' The update path instead writes status 2, no person, and today's date twice.
            If Not ArchiveIndexDataset.StandInitController.AddRow(archiveIndexStandInitID, aiStandInitName, strDescription, StringUtilities.GetStringResource("PM_ProjectManagerPerson"), GetStandInitStatus(InputStandInitID), Date.MinValue, Date.MinValue, 0, proj.ProjectID, InputStandInitID, 1) Then
               'the record was not added to the archiveIndex table because its already there, update instead
               If ArchiveIndexDataset.StandInitController.UpdateRow(archiveIndexStandInitID, aiStandInitName, strDescription, Nothing, 2, Date.Today, Date.Today, 0, proj.ProjectID, InputStandInitID, 1) Then

               End If
            End If
         Next
      Catch ex As Exception
         Call MsgBox(StringUtilities.GetStringResource("FailedUpdatingtblStandInid") & vbCrLf & ex.Message, vbExclamation, StringUtilities.GetStringResource("FailedUpdatingtblStandInidTitle"))
      Finally
         Call [Global].Options.getInstance(UsersProjectFile).Save()
         Call GeneratedDataset.Utilities.EnsureConnectionIsClosed() 'close the connection to the input database, user moved to another project or created or opened a new project
         Call ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed()
      End Try
   End Sub

   ''' <summary>
   ''' Adds one archive index CBM run row per run in the project's input database, linked through
   ''' the input RunID and the project's ProjectID. Unlike the stand initialization step there is no
   ''' update path: a run that AddRow refuses only produces a message for that row, and the loop
   ''' continues. Errors are shown, not rethrown.
   ''' </summary>
   Private Shared Sub UpdateCBMTable(proj As Project)

      Dim UserProjectFileName As String = [Global].Options.getInstance.ProjectFile

      ' This save sits outside the Try, so an exception from it propagates straight to Connect.
      Call [Global].Options.getInstance(proj.CBMProjFilePathnName).Save()
      Try
         Call ArchiveIndexDataset.Utilities.DoRefreshAll()
         Call InputDB.GeneratedDatasetReferesher

         Dim InputCBMTable As DataTable = GeneratedDataset.RunTableForm.Table
         For Each row As DataRow In InputCBMTable.Rows
            Dim Description As String
            Dim Name As String
            Dim InputRunID As Integer
            Dim aiCBMRunID As Integer

            Name = row.Item("name")
            ' Null descriptions become a single space, as in the stand initialization step.
            Description = " "
            If Not IsDBNull(row.Item("Description")) Then Description = row.Item("Description").ToString
            InputRunID = row.Item("RunID")

            If Not ArchiveIndexDataset.CbmRunController.AddRow(aiCBMRunID, Name, Description, StringUtilities.GetStringResource("PM_ProjectManagerPerson"), InputRunID, proj.ProjectID(), 2, 1, 0, Date.MinValue, Date.MinValue) Then
               Call MsgBox(StringUtilities.GetStringResource("InputRunIDNotAddedToAI"))
            End If
         Next
      Catch ex As Exception
         MsgBox(StringUtilities.GetStringResource("FailedUpdatingtblCBMRun") + vbCrLf + ex.Message, vbExclamation, StringUtilities.GetStringResource("FailedUpdatingtblCBMRunTitle"))
      Finally
         Call [Global].Options.getInstance(UserProjectFileName).Save()
         Call GeneratedDataset.Utilities.EnsureConnectionIsClosed() 'close the connection to the input database, user moved to another project or created or opened a new project
         Call ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed()
      End Try
   End Sub

   ''' <summary>
   ''' Adds or updates one archive index simulation row per simulation in the input database,
   ''' translating the input's StandInitID and RunID into archive index IDs; it must run after
   ''' UpdateStandInitTable and UpdateCBMTable. It also records the archive index simulation ID
   ''' inside each results database. A lookup that finds no archive index row throws and ends the
   ''' whole loop at the outer Catch, which shows the error, so later simulations are not processed.
   ''' </summary>
   Private Shared Sub UpdateSimulationTable(proj As Project)
      Dim UserProjectFileName As String = [Global].Options.getInstance.ProjectFile

      Try
         Call [Global].Options.getInstance(proj.CBMProjFilePathnName).Save()
         Call ArchiveIndexDataset.Utilities.DoRefreshAll()
         Call InputDB.GeneratedDatasetReferesher

         Dim InputSimTable As DataTable = GeneratedDataset.SimulationAssumptionForm.Table

         For Each row As DataRow In InputSimTable.Rows
            Dim InputSimID As Integer = row.Item("SimulationID")
            Dim SimulationName As String = row.Item("Name")
            Dim SimulationDescription As String = " "
            If Not IsDBNull(row.Item("Description")) Then SimulationDescription = row.Item("Description")
            Dim NumberOfYearsInTimestep As Integer
            Dim InputStandInitID As Integer = row.Item("StandInitID")
            Dim InputRunID As Integer = row.Item("RunID")
            NumberOfYearsInTimestep = row.Item("NumberOfYearsInTimestep")
            Dim RulesVersionID As Integer = row.Item("RulesVersionID")
            Dim aiResultDBName As String
            Dim aiResultDBPath As String
            Dim iRRDB As ResultsDB = Nothing
            Dim aiSimulationStatus As Integer


            ' The results database location is read from the simulation row. If that lookup
            ' throws, the simulation gets status 3 and blank results fields, its results path and
            ' name are also cleared in the input database, and iRRDB stays Nothing.
            Try
               iRRDB = GetRRDBfromInput(InputSimID)
               aiResultDBName = iRRDB.name
               aiResultDBPath = iRRDB.Path
               aiSimulationStatus = GetSimulationStatus(iRRDB) ' the results db is already set, which means it exist and is not empty
            Catch ex As Exception
               'the input db does not have a value for the folder and file names
               aiSimulationStatus = 3
               aiResultDBName = ""
               aiResultDBPath = ""
               Call RemoveRRDBFromInputSim(InputSimID)
            End Try

            Dim aiStandInitID As Integer = GetArchiveIndexStandInitID(InputStandInitID, proj.ProjectID) 'NB: This function will throw an exception if inputStandInitializationID is not found in AI
            Dim aiCBMRunID As Integer = GetInputRunID(InputRunID, proj.ProjectID)

            ' Looks for an existing archive index simulation with the same stand initialization,
            ' run and ProjectID. When none or several match, GetAIsimID falls through and yields
            ' 0.
            Dim aiSimID As Integer = GetAIsimID(aiCBMRunID, aiStandInitID, proj.ProjectID())

            ' When AddRow refuses the row, UpdateRow writes the same values under aiSimID.
            If Not ArchiveIndexDataset.SimulationController.AddRow(aiSimID, SimulationName, SimulationDescription, StringUtilities.GetStringResource("PM_ProjectManagerPerson"), aiStandInitID, aiCBMRunID, proj.ProjectID(), InputSimID, Nothing, Nothing, aiResultDBName, aiResultDBPath, 1, RulesVersionID, False, False, False, Date.MinValue, Date.MinValue, aiSimulationStatus, NumberOfYearsInTimestep) Then

               Call ArchiveIndexDataset.SimulationController.UpdateRow(aiSimID, SimulationName, SimulationDescription, StringUtilities.GetStringResource("PM_ProjectManagerPerson"), aiStandInitID, aiCBMRunID, proj.ProjectID(), InputSimID, Nothing, Nothing, aiResultDBName, aiResultDBPath, 1, RulesVersionID, False, False, False, Date.MinValue, Date.MinValue, aiSimulationStatus, NumberOfYearsInTimestep)
            End If

            ' Writes aiSimID into the results database's tblRunID. This does nothing when iRRDB is
            ' Nothing or its text is blank, as after a failed lookup above.
            Call UpdateRRDBwSimID(aiSimID, iRRDB)
         Next
      Catch ex As Exception
         Call MsgBox(StringUtilities.GetStringResource("FailedUpdatingtblSimulations") + vbCrLf + ex.Message, vbCritical, StringUtilities.GetStringResource("FailedUpdatingtblSimulationsTitle"))
      Finally
         Call [Global].Options.getInstance(UserProjectFileName).Save()
         Call GeneratedDataset.Utilities.EnsureConnectionIsClosed() 'close the connection to the input database, user moved to another project or created or opened a new project
         Call ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed()
      End Try
   End Sub

   ''' <summary>
   ''' Returns 0 when the count of tblSVLAttributes rows for this stand initialization equals the
   ''' count of tblInventory rows in the current input database, and 2 otherwise. For example, with
   ''' 120 inventory rows, 120 attribute rows give 0 and 80 give 2. The inventory count is cached
   ''' per database path, so only the first call per path after the cache is cleared reads
   ''' tblInventory.
   ''' </summary>
   Private Shared Function GetStandInitStatus(inputStandInitID As Integer) As Integer
      Dim SQL As String = "Select * From tblSVLAttributes where StandInitID = " & inputStandInitID
      Dim SQL2 As String = "Select * from tblInventory"
      Dim InputDBPathnName As String = Path.Combine([Global].Options.getInstance().InputDbPath, [Global].Options.getInstance.InputDbFileName)

      Dim InputDBConnection As New Microsoft.Data.Odbc.OdbcConnection(Options.getInstance.ConnectionStringWithoutPath & InputDBPathnName)
      Dim DA1 As New Microsoft.Data.Odbc.OdbcDataAdapter(SQL, InputDBConnection)
      Dim DA2 As New Microsoft.Data.Odbc.OdbcDataAdapter(SQL2, InputDBConnection)
      Dim StandInitTable As New DataTable
      Dim InventoryTable As New DataTable
      ' One connection serves both queries and is closed in Finally even if a fill fails; the
      ' count comparison happens after it is closed.
      Try
         InputDBConnection.Open()
         DA1.Fill(StandInitTable)
         If Not InventoryCountByPath.ContainsKey(InputDBPathnName) Then
            DA2.Fill(InventoryTable)
            InventoryCountByPath.Add(InputDBPathnName, InventoryTable.Rows.Count)
         End If
      Finally
         InputDBConnection.Close()
      End Try

      If StandInitTable.Rows.Count = InventoryCountByPath(InputDBPathnName) Then
         Return 0
      Else
         Return 2
      End If

   End Function

   ''' <summary>
   ''' Maps an input database stand initialization ID to the archive index StandInitializationID for
   ''' the given InputDBID. Exactly one match returns its ID. No match throws an error naming the
   ''' input database file, found through its InputDBForm row. Several matches throw a different
   ''' error.
   ''' </summary>
   Private Shared Function GetArchiveIndexStandInitID(inputStandInitID As Integer, inputDBID As Integer) As Integer
      Dim ArchiveIndexStandInitID As Integer
      Dim StandInitFilter As String = "InputStandInitializationID = " & inputStandInitID & " AND InputDBID = " & inputDBID
      Dim FoundStandInitRow() As DataRow = ArchiveIndexDataset.StandInitController.Table.Select(StandInitFilter)
      If Not (FoundStandInitRow Is Nothing) AndAlso FoundStandInitRow.Length = 1 Then
         ArchiveIndexStandInitID = FoundStandInitRow(0).Item("StandInitializationID")
      ElseIf FoundStandInitRow.Length < 1 Then
         Dim FoundDBRow() As DataRow = ArchiveIndexDataset.InputDBForm.Table.Select("InputDBID = " & inputDBID)
         Dim inputDBName As String = Path.Combine(FoundDBRow(0).Item("Path").ToString, FoundDBRow(0).Item("Name").ToString)
         Throw New Exception("Could not find a record in archiveIndex Dataset that corresponds to StandInitID = " & inputStandInitID & " in inputDatabase: " & inputDBName & " inputDBID = " & inputDBID)
      Else
         Throw New Exception(StringUtilities.GetStringResource("ProjectManagerError29"))
      End If
      Return ArchiveIndexStandInitID
   End Function

   ''' <summary>
   ''' Maps an input RunID to the archive index CBMRunID for the given InputDBID; anything other
   ''' than exactly one match throws.
   ''' </summary>
   Private Shared Function GetInputRunID(inputCBMRunID As Integer, inputDBID As Integer) As Integer

      Dim fltr As String = "InputCBMRunID = " & inputCBMRunID & " AND InputDBID = " & inputDBID
      Dim FoundRunIDRow() As DataRow = ArchiveIndexDataset.CbmRunController.Table.Select(fltr)
      If Not (FoundRunIDRow Is Nothing) AndAlso FoundRunIDRow.Length = 1 Then
         Return FoundRunIDRow(0).Item("CBMRunID")
      End If
      Throw New Exception(StringUtilities.GetStringResource("ProjectManagerError30"))
   End Function

   ''' <summary>
   ''' Reports whether any archive index simulation row already has this stand initialization, run
   ''' and input database combination.
   ''' </summary>
   Private Shared Function InputSimIDAlreadyAdded(aiRunID As Integer, aiStandInitID As Integer, inputDBID As Integer) As Boolean
      Dim Fltr As String = "StandInitializationID = " & aiStandInitID & " AND CBMRunID = " & aiRunID & " AND InputDBID = " & inputDBID
      Dim FoundSimRow() As DataRow = ArchiveIndexDataset.SimulationController.Table.Select(Fltr)
      If Not (FoundSimRow Is Nothing) AndAlso FoundSimRow.Length > 0 Then
         Return True
      End If

      Return False
   End Function

   ''' <summary>
   ''' Returns the archive index SimulationID for the stand initialization, run and input database
   ''' combination when exactly one row matches. Otherwise the function ends without a Return and
   ''' gives 0, the Integer default.
   ''' </summary>
   Private Shared Function GetAIsimID(aiRunID As Integer, aiStandInitID As Integer, inputDBID As Integer) As Integer
      Dim fltr As String = "StandInitializationID = " & aiStandInitID & " AND CBMRunID = " & aiRunID & " AND InputDBID = " & inputDBID
      Dim foundrows() As DataRow = ArchiveIndexDataset.SimulationController.Table().Select(fltr)
      If Not (foundrows Is Nothing) AndAlso foundrows.Length() = 1 Then
         Return foundrows(0).Item("SimulationID")
      End If
   End Function

   ''' <summary>
   ''' Reads the results database folder and file name, both trimmed, from the single
   ''' generated-dataset simulation row with this ID. Zero or several rows throw an error naming the
   ''' current input database.
   ''' </summary>
   Private Shared Function GetRRDBfromInput(inputSimID As Integer) As ResultsDB
      Dim fltr As String = "SimulationID = " & inputSimID
      Dim foundrows() As DataRow = GeneratedDataset.SimulationAssumptionForm.Table.Select(fltr)
      If foundrows.Length() <> 1 Then
         Dim msg As String = String.Format(StringUtilities.GetStringResource("ProjectManagerError36"), Path.Combine([Global].Options.getInstance.InputDbPath, [Global].Options.getInstance.InputDbFileName))
         Throw New Exception(msg)
      End If
      Return New ResultsDB(foundrows(0).Item("ResultsDBPath").ToString.Trim, foundrows(0).Item("ResultsDBName").ToString.Trim)
   End Function

   ''' <summary>
   ''' Leaves the results database's tblRunID holding only aiSimID: every row is deleted, then one
   ''' is inserted. With aiSimID 57 the table ends with the single RunID 57. Nothing happens when
   ''' rrdb is Nothing or its text is blank, and the connection is closed in Finally if either
   ''' command fails.
   ''' </summary>
   Private Shared Sub UpdateRRDBwSimID(aiSimID As Integer, rrdb As ResultsDB)
      If rrdb Is Nothing OrElse rrdb.ToString.Trim = "" Then Exit Sub
      Dim DeleteCmd As String = "Delete From tblRunID"
      Dim InsertCmd As String = "INSERT INTO tblRunID(RunID) Values(" & aiSimID & ")"
      Dim cn As New Microsoft.Data.Odbc.OdbcConnection([Global].Options.getInstance.ConnectionStringWithoutPath() & rrdb.PathnName())
      cn.Open()
      Try
         Dim cmd As New Microsoft.Data.Odbc.OdbcCommand(DeleteCmd, cn)
         cmd.ExecuteNonQuery()
         cmd.CommandText = InsertCmd
         cmd.ExecuteNonQuery()
      Finally
         cn.Close()
      End Try
   End Sub

   ''' <summary>
   ''' 2 when there is no results database or its text is blank, 0 otherwise.
   ''' </summary>
   Private Shared Function GetSimulationStatus(rrdb As ResultsDB) As Integer
      If rrdb Is Nothing OrElse rrdb.ToString.Trim = "" Then
         Return 2
      Else
         Return 0
      End If
   End Function

   ''' <summary>
   ''' Blanks ResultsDBName and ResultsDBPath on the input simulation row and writes it back through
   ''' UpdateRow with every other field unchanged. A missing row throws the same error as
   ''' GetRRDBfromInput.
   ''' </summary>
   Private Shared Sub RemoveRRDBFromInputSim(inputSimID As Integer)
      Dim simRow As GeneratedDataset.SimulationAssumptionData.tblSimulationRow
      simRow = GeneratedDataset.SimulationAssumptionForm.SelectRow(inputSimID)
      If IsNothing(simRow) Then
         Dim msg As String = String.Format(StringUtilities.GetStringResource("ProjectManagerError36"), Path.Combine([Global].Options.getInstance.InputDbPath, [Global].Options.getInstance.InputDbFileName))
         Throw New Exception(msg)
      Else
         simRow.ResultsDBName = ""
         simRow.ResultsDBPath = ""
         GeneratedDataset.SimulationAssumptionForm.UpdateRow(simRow.SimulationID, simRow.Name, simRow.Description, simRow.StandInitID, simRow.RunID, simRow.ResultsDBName, simRow.ResultsDBPath, simRow.RulesVersionID, simRow.NumberOfYearsInTimestep, True, True)
      End If
   End Sub

   ''' <summary>
   ''' Returns a path that does not yet exist, adding _2, _3 and so on before the extension. Tracing
   ''' D:\p\A.mdb when it exists: the first call recurses with D:\p\A_2.mdb and counter 2; if that
   ''' exists too, the next candidate is D:\p\A_3.mdb, and the first free one is returned. A path
   ''' that does not exist comes back unchanged. In the suffix expression + binds tighter than
   ''' &amp;, so counter + 1 is added before it is joined to the text.
   ''' </summary>
   Private Shared Function GetValidFileName(fullPathnName As String, Optional newPathnName As String = "", Optional counter As Integer = 1) As String
      Dim newExt As String
      Dim newFilename As String
      Dim newFilenameWithoutExt As String
      Dim newPath As String
      If File.Exists(fullPathnName) Then
         If newPathnName Is Nothing OrElse newPathnName.Trim = "" Then
            Return GetValidFileName(fullPathnName, Path.Combine(Path.GetDirectoryName(fullPathnName), Path.GetFileNameWithoutExtension(fullPathnName) + "_" & counter + 1 & Path.GetExtension(fullPathnName)), counter + 1)
         Else
            If File.Exists(newPathnName) Then
               newPath = Path.GetDirectoryName(newPathnName)
               newFilename = Path.GetFileName(newPathnName)
               newFilenameWithoutExt = Path.GetFileNameWithoutExtension(newPathnName)
               newExt = Path.GetExtension(newPathnName)
               Return GetValidFileName(fullPathnName, Path.Combine(Path.GetDirectoryName(fullPathnName), Path.GetFileNameWithoutExtension(fullPathnName) + "_" & counter + 1 & Path.GetExtension(fullPathnName)), counter + 1)
            Else
               Return newPathnName
            End If
         End If
      Else
         If newPathnName Is Nothing OrElse newPathnName.Trim = "" Then
            Return fullPathnName
         Else
            Return newPathnName
         End If
      End If

   End Function

   ''' <summary>
   ''' Fills a copied input database: clears its simulation table, then handles each source
   ''' simulation that has both a results folder and a file name. Its results database is copied
   ''' into a "&lt;input name&gt; Results" folder beside the new input database, under a unique name
   ''' with the CopyOf prefix. The simulation is renamed with the same prefix, pointed at the new
   ''' input database and saved. The source must match exactly one archive index row by path and
   ''' name, otherwise it throws before anything is changed.
   ''' </summary>
   Private Shared Function copyInputDB(srcProj As Project, newInputDB As InputDB) As Integer
      Dim ID As Integer
      Dim FoundIDRows() As DataRow = ArchiveIndexDataset.InputDBForm.Table.Select("Path = '" & Path.GetDirectoryName(srcProj.inputDBOwner.PathnName).Replace("'", "''") & "' AND Name = '" & Path.GetFileName(srcProj.inputDBOwner.PathnName).Replace("'", "''") & "'")
      Dim IDrow As DataRow
      If FoundIDRows.Length > 1 Then
         Throw New Exception(StringUtilities.GetStringResource("ProjectManagerError31"))
      Else
         If FoundIDRows.Length = 1 Then
            IDrow = FoundIDRows(0)
         Else
            Throw New Exception(StringUtilities.GetStringResource("ProjectManagerError32"))
         End If
      End If
      newInputDB.ClearSimulationTable()
      Dim simulations As ArrayList = srcProj.inputDBOwner.SimulationObjects(srcProj.cbmProjFullPathnName)
      For Each simulation As Simulation In simulations
         With simulation
            If Not simulation Is Nothing AndAlso Not simulation.resultsDbPath Is Nothing AndAlso simulation.resultsDbPath.Trim <> "" AndAlso Not simulation.resultsDBName Is Nothing AndAlso simulation.resultsDBName.Trim <> "" Then
               ' A new input database E:\copy\Site.mdb, for example, gets its results under
               ' E:\copy\Site Results.
               Dim ResultsDirectory As String = Path.Combine(newInputDB.Path, Path.GetFileNameWithoutExtension(newInputDB.name) + " Results")
               If Not Directory.Exists(ResultsDirectory) Then
                  Directory.CreateDirectory(ResultsDirectory)
               End If
               Dim CopyOfString As String = StringUtilities.GetStringResource("CopyOf")
               Dim newFileNamePathdName As String = GetValidFileName(Path.Combine(ResultsDirectory, CopyOfString + simulation.resultsDBName))
               ' Overwrite is allowed, though GetValidFileName has already picked a name that did
               ' not exist.
               File.Copy(Path.Combine(simulation.resultsDbPath, simulation.resultsDBName), newFileNamePathdName, True)
               simulation.resultsDbPath = Path.GetDirectoryName(newFileNamePathdName)
               simulation.resultsDBName = Path.GetFileName(newFileNamePathdName)
               simulation.simName = StringUtilities.GetStringResource("CopyOf") + " " + simulation.simName
               simulation.iDBPathnName = newInputDB.PathnName
               simulation.Save()
            End If
         End With
      Next
      Return ID
   End Function

   ''' <summary>
   ''' Returns the trimmed text of the column, or an empty string if reading it throws, for example
   ''' for a column the row does not have.
   ''' </summary>
   Private Shared Function GetStringFromDataRow(dr As DataRow, columnName As String) As String
      Dim ReturnStr As String
      Try
         ReturnStr = dr(columnName).ToString.Trim
      Catch ex As Exception
         ReturnStr = ""
      End Try
      Return ReturnStr
   End Function

   ''' <summary>
   ''' Deletes the results database file of every archive index simulation under this project ID,
   ''' then removes its folder only when no files and no subfolders are left. Each row has its own
   ''' Try, so a missing file or folder is skipped and the remaining rows are still processed.
   ''' </summary>
   Private Shared Sub RemoveResults(projID As Integer)
      Dim FoundRows() As DataRow = ArchiveIndexDataset.SimulationController.Table.Select("InputDBID = " & projID)
      For Each simRow As DataRow In FoundRows
         Try
            Dim resultsDBPath As String = simRow("ResultsDBPath").ToString
            Dim ResultsDBpathnName As String = Path.Combine(simRow.Item("ResultsDBPath").ToString, simRow("ResultsDBName").ToString)
            File.Delete(ResultsDBpathnName)
            If Not Directory.GetFiles(resultsDBPath) Is Nothing AndAlso Directory.GetFiles(resultsDBPath).Length > 0 Then
            ElseIf Not Directory.GetDirectories(resultsDBPath) Is Nothing AndAlso Directory.GetDirectories(resultsDBPath).Length > 0 Then
            Else
               Directory.Delete(resultsDBPath)
            End If
         Catch ex As Exception
            'The file was already deleted
         End Try
      Next
   End Sub

   ''' <summary>
   ''' Points the project's options at the current global archive index and at the project's input
   ''' database, then rebuilds the project's archive index records. The old input database row is
   ''' deleted and the tables refreshed. Then the input database, stand initialization, CBM run and
   ''' simulation steps run in that order, since each later step looks up IDs added by the earlier
   ''' ones. A missing input database file throws before anything changes.
   ''' </summary>
   Private Shared Sub Connect(proj As Project)
      Dim gAIpath As String = [Global].Options.getInstance.AiDbPath
      Dim gAIname As String = [Global].Options.getInstance.AiDbFileName
      Dim UserProjFile As String = [Global].Options.getInstance.ProjectFile
      Dim projAIDBpath As String
      Dim projAIDBName As String
      projAIDBpath = [Global].Options.getInstance(proj.CBMProjFilePathnName).AiDbPath
      projAIDBName = [Global].Options.getInstance(proj.CBMProjFilePathnName).AiDbFileName
      Dim iDBpathnName As String = Path.Combine([Global].Options.getInstance(proj.CBMProjFilePathnName).InputDbPath, [Global].Options.getInstance(proj.CBMProjFilePathnName).InputDbFileName)
      ' The existence check uses the input database location stored in the project's own options;
      ' proj.inputDBOwner is written into those options only after it passes.
      If Not iDBpathnName Is Nothing AndAlso File.Exists(iDBpathnName) Then
         'Save the configuration for the ProjectFile and the CBM Project file in the archive database.
         'The project file's path  and file name should match those in AI.  This file will travel with the .aidb file
         'The CBM Project file's path  and file name should match those in the associated .mdb file in AI.  The .mdb and .cbmProj file will travel together.  Users should not be allowed to move one without the other
         [Global].Options.getInstance(proj.CBMProjFilePathnName).ArchiveIndexDbPath = gAIpath
         [Global].Options.getInstance(proj.CBMProjFilePathnName).ArchiveIndexDbFileName = gAIname
         [Global].Options.getInstance(proj.CBMProjFilePathnName).InputDbPath = proj.inputDBOwner.Path
         [Global].Options.getInstance(proj.CBMProjFilePathnName).InputDbFileName = proj.inputDBOwner.name
         [Global].Options.getInstance(proj.CBMProjFilePathnName).Save()

         Dim projSavedArchiveIndexDBpathnName As String = [Global].Options.getInstance(UserProjFile).AiDbPath
         Try
            Call ArchiveIndexDataset.InputDBForm.DeleteRow(proj.ProjectID) 'mostly because the originalArchiveIndexDBpathnane has changed.
            Call ArchiveIndexDataset.Utilities.DoRefreshAll()


            Call UpdateInputDBTable(proj) 'IF SUCCESSFUL, updates the Proj._projectID column (thereby changing the output of Me.ToString).
            ' This step and the two after it catch and show their own errors. Only failures from
            ' DeleteRow, the refresh or UpdateInputDBTable reach the Catch that restores the
            ' project's archive index settings.
            Call UpdateStandInitTable(proj)
            Call UpdateCBMTable(proj)
            Call UpdateSimulationTable(proj)
         Catch ex As Exception
            ' On any failure the project file gets back the archive index path and name it had
            ' before this call, and the exception is passed on to the caller, which shows it
            ' (Copy then returns Nothing, so Relocate keeps the source).
            [Global].Options.getInstance(proj.CBMProjFilePathnName).ArchiveIndexDbPath = projAIDBpath
            [Global].Options.getInstance(proj.CBMProjFilePathnName).ArchiveIndexDbFileName = projAIDBName
            [Global].Options.getInstance(proj.CBMProjFilePathnName).Save()
            Dim projSavedArchiveIndexDBpathnNameTemp As String = [Global].Options.getInstance(UserProjFile).AiDbPath
            Throw
         End Try
      Else
         Throw New Exception(String.Format(StringUtilities.GetStringResource("ProjectManagerError33"), iDBpathnName, proj.CBMProjFilePathnName))
      End If
   End Sub

#Region "Project Operations"

   ''' <summary>
   ''' Removes only the project's input database row from the archive index; the project file, input
   ''' database and results files stay on disk.
   ''' </summary>
   Private Shared Sub Disconnect(proj As Project)

      Call ArchiveIndexDataset.InputDBForm.DeleteRow(proj.ProjectID)
   End Sub

   ''' <summary>
   ''' Order matters. Results files go first because RemoveResults finds them through the archive
   ''' index simulation rows. Next come the project's input database rows, then the .cbmproj file,
   ''' then the input database and, if it is left empty, its folder.
   ''' </summary>
   Private Shared Sub Delete(proj As Project)
      ' check if the user selected to remove all records from the archive index.  They will be done only once the user selects to delete the project files.
      Call RemoveResults(proj.ProjectID)


      ' remove from the archive index for all records, run, simulationID
      Dim FoundRows() As DataRow = ArchiveIndexDataset.InputDBForm.Table.Select("InputDBID = " & proj.ProjectID)
      For Each inputfileRow As DataRow In FoundRows
         ArchiveIndexDataset.InputDBForm.DeleteRow(inputfileRow.Item("InputDBID"))
      Next

      ' Delete the Project file.
      If File.Exists(proj.CBMProjFilePathnName) Then
         File.Delete(proj.CBMProjFilePathnName)
      End If

      ' Delete the input database.
      If File.Exists(proj.inputDBOwner.PathnName) Then
         ' When the ReadOnly attribute is set, the file is kept and only logged.
         If (File.GetAttributes(proj.inputDBOwner.PathnName) And IO.FileAttributes.ReadOnly) = 0 Then
            File.Delete(proj.inputDBOwner.PathnName)
            ' The folder is deleted only when it has no files and no subfolders left.
            If Directory.GetFiles(proj.inputDBOwner.Path) Is Nothing OrElse Directory.GetFiles(proj.inputDBOwner.Path).Length < 1 Then
               If Directory.GetDirectories(proj.inputDBOwner.Path) Is Nothing OrElse Directory.GetDirectories(proj.inputDBOwner.Path).Length < 1 Then
                  Directory.Delete(proj.inputDBOwner.Path)
               End If
            End If
         Else
            Call Logger.Log.WriteLine(proj.inputDBOwner.PathnName + " " + StringUtilities.GetStringResource("readonlyCannotBdeleted"))
            Call Logger.Log.Show()
         End If
      End If
   End Sub

   ''' <summary>
   ''' Copies the project into destPath with copyOfString in front of both file names, made unique
   ''' with GetValidFileName, and builds a Project on the copied input database. It then writes the
   ''' new project's options (input database location, ProjectID, archive index location) and
   ''' connects it. Any failure is shown in a message box and the function returns Nothing, which
   ''' Relocate relies on; files already copied before the failure are left in place.
   ''' </summary>
   Private Shared Function Copy(Proj As Project, destPath As String, aiDB As ArchiveIndexDB, copyOfString As String) As Project
      ' Get the users projectFile name
      Dim UserProjectFile As String = [Global].Options.getInstance.ProjectFile
      Try
         Dim newCBMProjFilePathName As String = GetValidFileName(Path.Combine(destPath, copyOfString + Path.GetFileName(Proj.CBMProjFilePathnName)))
         Dim newInputDBPathnName As String = GetValidFileName(Path.Combine(destPath, copyOfString + Path.GetFileName(Proj.inputDBOwner.PathnName)))
         ' File.Copy without overwrite; the target name was just chosen so that it does not exist.
         Call File.Copy(Proj.inputDBOwner.PathnName, newInputDBPathnName)
         Dim newInputDB As New InputDB(newInputDBPathnName, True)
         Dim newProjectID As Integer = copyInputDB(Proj, newInputDB)
         Dim newProj As New Project(aiDB, newInputDB)
         With newProj
            [Global].Options.getInstance(.CBMProjFilePathnName).InputDbPath = Path.GetDirectoryName(newInputDBPathnName)
            [Global].Options.getInstance(.CBMProjFilePathnName).InputDbFileName = Path.GetFileName(newInputDBPathnName)
            [Global].Options.getInstance(.CBMProjFilePathnName).ProjectID = newProjectID
            [Global].Options.getInstance(.CBMProjFilePathnName).AiDbPath = aiDB.AIPath
            [Global].Options.getInstance(.CBMProjFilePathnName).AiDbFileName = aiDB.AIname
            Call [Global].Options.getInstance.Save()
         End With
         Call Connect(newProj)
         Return newProj
      Catch ex As Exception
         Call MsgBox(ex.Message)
      Finally
         Dim savedArchiveIndexDBpathnName As String = [Global].Options.getInstance(UserProjectFile).AiDbPath
      End Try
   End Function

   ''' <summary>
   ''' Moves a project by copying it with no name prefix. Only when the copy succeeds are the
   ''' original files and archive index records deleted.
   ''' </summary>
   Private Shared Function Relocate(proj As Project, destPath As String, aiDB As ArchiveIndexDB) As Project
      Dim newproj As Project
      newproj = Copy(proj, destPath, aiDB, "") 'this function calls Connect to update ArchiveIndex
      If newproj IsNot Nothing Then
         Call Delete(proj) ' Delete will do two things:
         ' 1: remove the input database and project file from the old location
         ' 2: remove the project's records and results from the archive index
      End If
      Return newproj
   End Function

   ''' <summary>
   ''' Renames the project's input database and project file, within the same folder, to the name
   ''' entered in the dialog, and changes the Name in its archive index row. Returns the same
   ''' Project object when confirmed and Nothing when the dialog is cancelled.
   ''' </summary>
   Private Shared Function Rename(proj As Project) As Project
      Dim RenameForm As New frmRename(proj.inputDBOwner.PathnName)
      If RenameForm.ShowDialog() = DialogResult.OK Then
         ' gather all the input data and process the rename for the current project
         Dim newName As String = RenameForm.txtNewName.Text.Trim
         Dim oldName As String = Path.GetFileName(proj.inputDBOwner.PathnName)
         Dim oldPath As String = Path.GetDirectoryName(proj.inputDBOwner.PathnName)
         Dim UserProject As String = [Global].Options.getInstance.ProjectFile
         Dim oldProjFile As String = proj.CBMProjFilePathnName

         ' Any typed extension is dropped for the database: entering Stand2 gives Stand2.mdb and a
         ' project file Stand2.cbmproj in the existing folder.
         proj.inputDBOwner = New InputDB(proj.inputDBOwner.Path, Path.GetFileNameWithoutExtension(newName) + ".mdb", False)    ' only change the name; don't change projectpath name
         proj.cbmProjFullPathnName = Path.Combine(proj.inputDBOwner.Path, Path.GetFileName(newName + ".cbmproj"))
         proj._projName = newName

         'change 'path\name' in AI
         Dim strFindRowCriteria As String = "Path = '" & oldPath.Replace("'", "''") & "' AND Name = '" & oldName.Replace("'", "''") & "'"
         Dim FoundRows() As DataRow = ArchiveIndexDataset.InputDBForm.Table.Select(strFindRowCriteria)
         ' The old path and name must match exactly one archive index row; otherwise an error is
         ' thrown before any file on disk is touched.
         If FoundRows.Length > 1 Then
            Throw New Exception(StringUtilities.GetStringResource("ProjectManagerError34"))
         End If
         If FoundRows.Length < 1 Then
            Throw New Exception(StringUtilities.GetStringResource("ProjectManagerError35") + proj.inputDBOwner.PathnName)
         End If
         ' The old .cbmproj file is deleted only once the archive index row is known to exist.
         File.Delete(oldProjFile)
         Dim findRow As DataRow = FoundRows(0)
         Dim FoundID As Integer = findRow("InputDBID")
         Dim strDescription As String
         If Convert.IsDBNull(findRow("Description")) Then
            strDescription = ""
         Else
            strDescription = findRow("Description")
         End If
         ' The row keeps its ID, description, folder and InputPermArchID; only Name changes, to
         ' the new .mdb file name.
         ArchiveIndexDataset.InputDBForm.UpdateRow(FoundID, proj.inputDBOwner.name(), strDescription, oldPath, FoundRows(0)("InputPermArchID"))

         ' The generated dataset connection is closed before the file is renamed on disk.
         GeneratedDataset.Utilities.EnsureConnectionIsClosed()
         ' this call rename the file but fails to cause a commit on the sql statement if the db is locked
         Call FileSystem.Rename(Path.Combine(oldPath, oldName), Path.Combine(oldPath, proj.inputDBOwner.name()))

         [Global].Options.getInstance(proj.cbmProjFullPathnName).InputDbFileName = Path.GetFileNameWithoutExtension(newName) + ".mdb"

         [Global].Options.getInstance(proj.cbmProjFullPathnName).Save()
         Call [Global].Options.getInstance(UserProject).Save()

         Return proj

      End If

   End Function

   ''' <summary>
   ''' Repairs results database locations after a project folder has moved. For each simulation
   ''' whose results file is missing, it looks for a file of the same name in a folder with the same
   ''' last folder name beside the input database. If that file is found, ResultsDBPath is
   ''' rewritten; if not, both fields are blanked. Example: results at D:\old\Stand Results\r1.mdb,
   ''' with the input database now at E:\new\Stand.mdb, lead to a check for E:\new\Stand
   ''' Results\r1.mdb.
   ''' </summary>
   Private Shared Sub CheckForRRDBInMovedPath(proj As Project)
      Dim inputDBpathname As String = Path.Combine([Global].Options.getInstance(proj.CBMProjFilePathnName).InputDbPath, [Global].Options.getInstance(proj.CBMProjFilePathnName).InputDbFileName)
      Using cn As New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0; Data Source =" & inputDBpathname)
         cn.Open()
         Dim ad As New OleDb.OleDbDataAdapter("SELECT * FROM tblSimulation", cn)

         Dim SimulationTable As New DataTable
         ad.Fill(SimulationTable)
         ' The command builder supplies the update command that ad.Update uses to write changed
         ' rows back to tblSimulation.
         Dim cmbuilder As New OleDb.OleDbCommandBuilder(ad)
         For Each SimulationRow As DataRow In SimulationTable.Rows

            'This code checks if the RRDB.mdb actually exists.  If not, then a blank RRDB will be created in the carbon program.  It removes it from the Simulation row in the ain file
            Dim ResultsDBName As String = SimulationRow.Item("ResultsDBName").ToString.Trim
            Dim ResultsDBPath As String = SimulationRow.Item("ResultsDBPath").ToString.Trim
            Dim ResultsDBPathnName As String = System.IO.Path.Combine(ResultsDBPath, ResultsDBName)
            ' Rows with neither a folder nor a name combine to an empty string and are left
            ' untouched.
            If ResultsDBPathnName Is Nothing Or ResultsDBPathnName = String.Empty Then
            ElseIf Not File.Exists(ResultsDBPathnName) Then
               Dim resultsDirName As String = (New DirectoryInfo(ResultsDBPath)).Name
               Dim InputDBPath As String = System.IO.Path.GetDirectoryName(inputDBpathname)
               Dim newResultsDBpathName As String = System.IO.Path.Combine(InputDBPath, resultsDirName)
               newResultsDBpathName = System.IO.Path.Combine(newResultsDBpathName, ResultsDBName)
               If File.Exists(newResultsDBpathName) Then
                  ResultsDBPath = System.IO.Path.GetDirectoryName(newResultsDBpathName)
                  SimulationRow.Item("ResultsDBPath") = ResultsDBPath
               Else
                  SimulationRow.Item("ResultsDBName") = ""
                  SimulationRow.Item("ResultsDBPath") = ""
               End If
            End If
         Next
         ad.Update(SimulationTable)
      End Using
   End Sub

   ''' <summary>
   ''' Runs the requested operation. Connect first upgrades the project, then repairs moved results
   ''' paths, then rebuilds its archive index records; Validate only rebuilds them. CreateNew and
   ''' Open do nothing here. Only Copy, Rename and Relocate return a Project; every other case
   ''' returns Nothing.
   ''' </summary>
   Public Shared Function PerformOperation(proj As Project, operation As ProjectOperationType, Optional destPath As String = "", Optional aiDB As ArchiveIndexDB = Nothing) As Project
      Select Case operation
         Case ProjectOperationType.Connect
            Call UpdateProject(proj)
            Call CheckForRRDBInMovedPath(proj)
            Call Connect(proj)
         Case ProjectOperationType.Disconnect
            Call Disconnect(proj)
         Case ProjectOperationType.Validate
            Call Connect(proj)
         Case ProjectOperationType.CreateNew
         Case ProjectOperationType.Open
         Case ProjectOperationType.Copy
            Return Copy(proj, destPath, aiDB, StringUtilities.GetStringResource("CopyOf"))
         Case ProjectOperationType.Rename
            Return Rename(proj)
         Case ProjectOperationType.Relocate
            Return Relocate(proj, destPath, aiDB)
         Case ProjectOperationType.delete
            Call Delete(proj)
         Case ProjectOperationType.CreateArchiveIndexRecord
            Call UpdateInputDBTable(proj)
      End Select
   End Function

   ''' <summary>
   ''' Runs the DefaultParameterUpdater updates for this one project file, passing the default
   ''' project file path, the global archive index database and the input database template. A
   ''' project with no project file path passes an empty list.
   ''' </summary>
   Private Shared Sub UpdateProject(proj As Project)
      Dim CBMRecordFile As New ArrayList
      If Not proj.cbmProjFullPathnName Is Nothing Then
         CBMRecordFile.Add(proj.cbmProjFullPathnName)
      End If
      Dim inputDBTemplatePathnName As String = Path.Combine([Global].Options.getInstance.InputDbTemplatePath, [Global].Options.getInstance.InputDbTemplateFileName)
      Dim Upgrade As New DefaultParameterUpdater.DPU([Global].Options.DefaultProjectFilePath, Path.Combine([Global].Options.getInstance.AiDbPath, [Global].Options.getInstance.AiDbFileName), inputDBTemplatePathnName, CBMRecordFile)
      Call Upgrade.RunUpdates()
   End Sub

#End Region


End Class
