' Loads and saves climate data from a Jet database through OleDb, keeping three tables in one
' shared DataSet: scenarios, per-scenario climate values and climate effects. Each get method
' clears its table and refills it. Callers edit rows in the DataSet, and the commit methods push
' those edits back using adapters whose insert, update and delete commands come from an
' OleDbCommandBuilder. getTblClimateScenario also builds two hashtables that map scenario names to
' IDs and back; many methods look IDs up there, so it must have run before them
' (addNewClimateScenario calls it itself). New scenarios take the highest stored ID plus one and
' are saved to the scenario table before their climate rows.
Imports System.data.OleDb
Imports System.IO

Public Class ClimateRetriever
    ''' <summary>
    ''' The default database file comes from the shared options instance, with path and file name
    ''' joined directly; the constructor replaces it only when given a file that exists.
    ''' </summary>
    Dim _db As String = Global.Options.getInstance("", True).InputDbPath & Global.Options.getInstance("", True).InputDbFileName
    Dim _cn As OleDbConnection
    Dim _cm As OleDbCommand
    Dim _da As OleDbDataAdapter
    ''' <summary>
    ''' A single DataSet shared by every method and exposed through ds, so edits a caller makes to
    ''' its tables are what the commit methods save.
    ''' </summary>
    Dim _ds As New DataSet
    Dim _cb As OleDbCommandBuilder
    Dim _dr As OleDbDataReader
    ''' <summary>
    ''' getTblClimate overwrites this, and commitTblClimate and deleteClimateData reuse the last
    ''' value set, so their updates are built from the same SELECT that loaded the rows.
    ''' </summary>
    Dim _qryClimate As String = "SELECT tblClimate.RunClimateScenarioID, tblClimate.SPUID, tblClimate.TimeStep, tblClimate.MeanAnnualTemp," & _
    " tblClimate.MeanAnnualPrecip FROM tblClimate ORDER BY tblClimate.RunClimateScenarioID, tblClimate.SPUID;"
    Dim _qryClimateScenario_byID = "SELECT tblClimate.RunClimateScenarioID, tblClimate.SPUID, tblClimate.TimeStep, tblClimate.MeanAnnualTemp," & _
    " tblClimate.MeanAnnualPrecip FROM(tblClimate) WHERE (((tblClimate.RunClimateScenarioID)=" & _climateScenarioID.ToString & "))"
    ''' <summary>
    ''' Sorted by description, so the hashtables are filled in name order; column 0 is taken as the
    ''' ID and column 1 as the name.
    ''' </summary>
    Dim _qryClimateScenario As String = "Select * from tblRunClimateScenario ORDER BY tblRunClimateScenario.ClimateScenarioDescr, tblRunClimateScenario.RunClimateScenarioID"
    ''' <summary>
    ''' On an empty table MAX yields one row holding null rather than no rows.
    ''' </summary>
    Dim _qryMaxClimateScenarioID As String = "SELECT Max(tblRunClimateScenario.RunClimateScenarioID) AS MaxCSID FROM tblRunClimateScenario"
    Dim _qryClimateEffects As String = "SELECT * from tblClimateEffects"
    Dim _cs As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="

    Dim tblClimate As String = "tblClimate"
    Dim tblRunClimateScenario As String = "tblRunClimateScenario"
    Dim tblClimateEffects As String = "tblClimateEffects"

    ''' <summary>
    ''' Name-to-ID and ID-to-name lookups. They stay Nothing until getTblClimateScenario runs, and a
    ''' missing key returns Nothing, which becomes 0 when assigned to the Integer locals below.
    ''' </summary>
    Dim _htClimateScenarioIDs As Hashtable
    Dim _htClimateScenarioNames As Hashtable
    Dim row As DataRow
    Dim _selectQry As String

    ''' <summary>
    ''' Holds the ID last chosen by getTblClimate; starts at -1.
    ''' </summary>
    Dim _climateScenarioID As Integer = -1

    ''' <summary>
    ''' Returns the DataSet object itself, so tables handed out from it stay the same ones the
    ''' commit methods write.
    ''' </summary>
    Property ds() As DataSet
        Get
            Try
                Return _ds
            Catch ex As Exception
                Trace.WriteLine("Error in Property ds of Climate Retriever! ")
                Throw ex
            End Try
        End Get
        Set(ByVal value As DataSet)

        End Set
    End Property

    ''' <summary>
    ''' An empty or nonexistent path keeps the options-based database.
    ''' </summary>
    Public Sub New(Optional ByVal path As String = "")
        Try
            If IO.File.Exists(path) Then _db = path
            _cn = New OleDbConnection(_cs & _db)
            ' The tables are created empty by name up front, so later Clear, Rows and Fill calls
            ' by name find them before any load.
            _ds.Tables.Add(tblRunClimateScenario)
            _ds.Tables.Add(tblClimate)
            _ds.Tables.Add(tblClimateEffects)
        Catch ex As Exception
            Trace.WriteLine("Error encountered when creating Climate Retriever object! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The connection is only created here; Fill opens and closes it itself.
    ''' </summary>
    Public Sub getTblClimateScenario()
        Try
            _cn = New OleDbConnection(_cs & _db)
            _cm = New OleDbCommand(_qryClimateScenario, _cn)
            _da = New OleDbDataAdapter(_cm)
            ' Clearing first keeps Fill from appending a second copy of rows already loaded.
            _ds.Tables("tblRunClimateScenario").Clear()
            _da.Fill(_ds, "tblRunClimateScenario")
        Catch ex As Exception
            Trace.WriteLine("Error in getTblClimateScenario Sub in the Climate Retriever!")
            Throw ex
        End Try

        Try
            _htClimateScenarioIDs = New Hashtable
            _htClimateScenarioNames = New Hashtable
            ' Hashtable.Add throws on a repeated key, so a duplicate scenario description or ID
            ' stops the load with an exception after the table itself has been filled.
            For Each r As DataRow In _ds.Tables("tblRunClimateScenario").Rows
                _htClimateScenarioIDs.Add(r(1), r(0))
                _htClimateScenarioNames.Add(r(0), r(1))
            Next
        Catch ex As Exception
            Trace.WriteLine("Error in getTblClimateScenario Sub when retrieving climate assumption related information!")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' OleDb binds the ? placeholder by position, so the parameter name is only a label.
    ''' </summary>
    Public Sub getTblClimateEffects(ByVal ScenarioID As String)
        'gets the tblClimateEffects table from the project database.
        Try
            ' This overwrites the field, so the filtered text is kept for later use.
            _qryClimateEffects = "SELECT * from tblClimateEffects WHERE RunClimateScenarioID = ?"
            _cn = New OleDbConnection(_cs & _db)
            _cm = New OleDbCommand(_qryClimateEffects, _cn)
            _cm.Parameters.AddWithValue("@RunClimateScenarioID", ScenarioID)
            _da = New OleDbDataAdapter(_cm)
            _ds.Tables(tblClimateEffects).Clear()
            _da.Fill(_ds, tblClimateEffects)
        Catch ex As Exception
            Trace.WriteLine("Error in getTblClimateEffects Sub of the Climate retriever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The default text is a marker meaning load every row; any other value is treated as a
    ''' scenario name.
    ''' </summary>
    Public Sub getTblClimate(Optional ByVal climateScenarioName As String = "Get the entire table...")
        Try
            If climateScenarioName = "Get the entire table..." Then
                _qryClimate = "SELECT * From tblClimate"
            Else
                ' An unknown name gives Nothing, which becomes 0 here, so the query then loads the
                ' rows stored under ID 0.
                _climateScenarioID = _htClimateScenarioIDs(climateScenarioName)
                If _climateScenarioID.GetTypeCode = TypeCode.DBNull Or _climateScenarioID < 0 Then
                    Exit Sub
                End If
                _qryClimate = "SELECT * FROM tblClimate WHERE (((tblClimate.RunClimateScenarioID)=" & _climateScenarioID.ToString & "))"
            End If
        Catch ex As Exception
            Trace.WriteLine("Error in getTblClimate Sub of the climate retriever! ")
            Throw ex
        End Try

        Try
            _cn = New OleDbConnection(_cs & _db)
            _cm = New OleDbCommand(_qryClimate, _cn)
            _da = New OleDbDataAdapter(_cm)
            _ds.Tables(tblClimate).Clear()
            _da.Fill(_ds, tblClimate)
        Catch ex As Exception
            Trace.WriteLine("Error in getTblClimate Sub of the climate retriever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Reuses the connection from the last load and the query from the last getTblClimate call;
    ''' with no prior call, the field's initial query is used.
    ''' </summary>
    Public Sub commitTblClimate()
        Try
            _cm = New OleDbCommand(_qryClimate, _cn)
            _da = New OleDbDataAdapter(_cm)
            ' The builder attaches itself to the adapter and generates INSERT, UPDATE and DELETE
            ' from the SELECT; updates and deletes need the table to have a primary key or unique
            ' column.
            _cb = New OleDbCommandBuilder(_da)
        Catch ex As Exception
            Trace.WriteLine("Error in commitTblClimate Sub of the climate retriever! ")
            Throw ex
        End Try

        Try
            ' Update sends only rows whose RowState is Added, Modified or Deleted, then accepts
            ' those changes.
            _da.Update(_ds, tblClimate)
        Catch ex As Exception
            Trace.WriteLine("Error in commitTblClimate Sub when updating climate information in the project database!")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Same pattern as commitTblClimate but with a fresh connection; it saves added or deleted
    ''' scenario rows.
    ''' </summary>
    Public Sub commitTblClimateScenario()
        Try
            _cn = New OleDbConnection(_cs & _db)
            _cm = New OleDbCommand(_qryClimateScenario, _cn)
            _da = New OleDbDataAdapter(_cm)
            _cb = New OleDbCommandBuilder(_da)
        Catch ex As Exception
            Trace.WriteLine("Error in commitTblClimateScenario Sub of the climate retriever! ")
            Throw ex
        End Try

        Try
            _da.Update(_ds, tblRunClimateScenario)
        Catch ex As Exception
            Trace.WriteLine("Error in commitTblClimateScenario Sub of the climate retriever when updating climate assumption information in the project database! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' The local query shadows the field, so the adapter's commands are built from the unfiltered
    ''' table regardless of the last getTblClimateEffects filter.
    ''' </summary>
    Public Sub commitTblClimateEffects()
        'Commits any changes to the table to the Project database.
        Dim _qryClimateEffects As String = "SELECT * FROM tblClimateEffects"
        Try
            _cn = New OleDbConnection(_cs & _db)
            _cm = New OleDbCommand(_qryClimateEffects, _cn)
            _da = New OleDbDataAdapter(_cm)
            _cb = New OleDbCommandBuilder(_da)
        Catch ex As Exception
            Trace.WriteLine("Error in commitTblClimateEffects Sub of the climate retriever! ")
            Throw ex
        End Try

        Try
            _da.Update(_ds, "tblClimateEffects")
        Catch ex As Exception
            Trace.WriteLine("Error in commitTblClimateEffects Sub of the climate retriever when updating climate related sensitivity parameters in the project database! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' With an empty list, every loaded climate row and the scenario's own row are deleted;
    ''' otherwise only the listed rows go. Both tables are then saved and the lookups are rebuilt
    ''' from the database. Example: list {0, 2} with five loaded rows marks rows 0 and 2 deleted and
    ''' keeps the scenario.
    ''' </summary>
    Public Sub deleteClimateData(ByVal ClimateScenarioName As String, ByVal dgRawList As IEnumerable)

        Try
            Dim id As Integer = _htClimateScenarioIDs(ClimateScenarioName)
            Dim enum_row As IEnumerator = dgRawList.GetEnumerator()

            ' An unknown name became 0 above, so this returns without deleting anything.
            If id = 0 Then Exit Sub

            ' MoveNext only tests whether the list is empty; Reset rewinds so the loop starts at
            ' the first item.
            If enum_row.MoveNext Then
                Try
                    enum_row.Reset()
                    While enum_row.MoveNext
                        ' Each item is a row index into the loaded climate table. Rows filled from
                        ' the database are only marked Deleted and stay in the collection, so
                        ' later indexes still point at the same rows.
                        _ds.Tables(tblClimate).Rows(CInt(enum_row.Current)).Delete()
                    End While
                Catch ex As Exception
                    Trace.WriteLine("Error in deleteClimateData Sub of the climate retriever when updating the enumerator! ")
                    Throw ex
                End Try
            Else
                ' Removes whatever tblClimate currently holds, which covers a single scenario only
                ' when getTblClimate was last called with its name.
                For Each r As DataRow In _ds.Tables(tblClimate).Rows

                    r.Delete()
                Next

                ' Marks the scenario row deleted in the DataSet; it reaches the database with the
                ' scenario update below.
                Call deleteClimateScenarioData(ClimateScenarioName)

            End If

            '------Save any changes to the table in the project database------'
            _cm = New OleDbCommand(_qryClimate, _cn)
            _da = New OleDbDataAdapter(_cm)
            _cb = New OleDbCommandBuilder(_da)
            Try
                _da.Update(_ds, tblClimate)
            Catch ex As Exception
                Trace.WriteLine("Error in deleteClimateData Sub of the climate retriever when updating tblClimate! ")
                Throw ex
            End Try

            _cm = New OleDbCommand(_qryClimateScenario, _cn)
            _da = New OleDbDataAdapter(_cm)
            _cb = New OleDbCommandBuilder(_da)
            Try
                _da.Update(_ds, tblRunClimateScenario)
            Catch ex As Exception
                Trace.WriteLine("Error in deleteClimateData Sub of the climate retriever when updating tblRunClimateScenario! ")
                Throw ex
            End Try

            ' Reloading rebuilds both hashtables, so the deleted name no longer resolves.
            _htClimateScenarioIDs.Clear()
            _htClimateScenarioNames.Clear()
            getTblClimateScenario()
            _cn.Close()

        Catch ex As Exception
            Trace.WriteLine("Error in deleteClimateData Sub of the climate retriever! ")
            Throw ex
        End Try

    End Sub
    ''' <summary>
    ''' Marks only the first row whose ID matches, and saves nothing. An unknown name gives ID 0 and
    ''' deletes a row with ID 0 if one exists.
    ''' </summary>
    Public Sub deleteClimateScenarioData(ByVal ClimateScenarioName As String)
        '------------Delete components from tblRunClimateScenario------------'
        Try

            Dim id As Integer = _htClimateScenarioIDs(ClimateScenarioName)

            For Each ClimScen As DataRow In _ds.Tables(tblRunClimateScenario).Rows
                If CInt(ClimScen(0)) = id Then
                    ClimScen.Delete()
                    Exit For
                End If
            Next

        Catch ex As Exception
            Trace.WriteLine("Error in deleteClimateScenarioData Sub of the climate retriever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds a scenario with the next ID, then duplicates every row currently loaded in tblClimate
    ''' under that ID. The rows copied are those of the last getTblClimate call, not rows looked up
    ''' by selectedScenarioName.
    ''' </summary>
    Public Sub copyClimateScenario(ByVal selectedScenarioName, ByVal newScenarioName)
        Try
            Dim OriginalID As Integer = _htClimateScenarioIDs(selectedScenarioName)
            ' Example: a stored maximum of 4 gives new ID 5; an empty table makes the function
            ' return 1, giving 2 here.
            Dim maxID As Integer = maxClimateScenarioID() + 1
            ' Column 0 is the ID and column 1 the name, the same order the lookups are filled
            ' from.
            Dim newRecord() As Object = {maxID, newScenarioName, 1}
            Dim upperBound As Integer = 0

            With _ds.Tables(tblRunClimateScenario)
                .Rows.Add(newRecord)
            End With
            _htClimateScenarioIDs.Add(newScenarioName, maxID)
            _htClimateScenarioNames.Add(maxID, newScenarioName)
            ' The scenario row is saved before its climate rows are written.
            commitTblClimateScenario()

            ' The count is taken before the loop adds rows, so only the original rows are copied:
            ' with 3 loaded rows, indexes 0 to 2 are copied and the table ends with 6.
            upperBound = _ds.Tables(tblClimate).Rows.Count()

            For i As Integer = 0 To upperBound - 1
                ' ItemArray returns a new array, so changing its first item leaves the source row
                ' unchanged.
                newRecord = _ds.Tables(tblClimate).Rows(i).ItemArray
                newRecord(0) = maxID

                _ds.Tables(tblClimate).Rows.Add(newRecord)

            Next

            commitTblClimate()
        Catch ex As Exception
            Trace.WriteLine("Error in copyClimateScenario Sub of the climate retriever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the largest saved scenario ID. On an empty table MAX is null and 1 is returned, as
    ''' is a stored maximum of 0.
    ''' </summary>
    Public Function maxClimateScenarioID() As Integer
        Dim val As Integer

        Try
            ' _cn must be closed on entry, because Open on an already open connection throws.
            _cn.Open()
            _cm = New OleDbCommand(_qryMaxClimateScenarioID, _cn)
            ' CloseConnection makes closing the reader also close the connection.
            _dr = _cm.ExecuteReader(CommandBehavior.CloseConnection)

            While _dr.Read
                Try
                    val = _dr.GetInt32(0) 'if max is null exception will be caught
                    Exit While
                Catch ex As Exception
                    val = 0
                    Exit While
                End Try
            End While

            'cleanup objects
            Try
                _dr.Close() 'in case it hasn't been closed
            Catch ex As Exception
                Trace.WriteLine("Error closing data reader in maxClimateScenarioID Function of the climate retriever! ")
            End Try

            Try
                _cn.Close()
            Catch ex As Exception
                Trace.WriteLine("Error closing DB connection in maxClimateScenarioID Function of the climate retriever! ")
            End Try

            'return value (if zero set to 1)
            If val = 0 Then val = 1

            Return val

        Catch ex As Exception
            Trace.WriteLine("Error in maxClimateScenarioID Function of the climate retriever! ")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns Nothing for a name not in the lookup, because a Hashtable yields Nothing for a
    ''' missing key rather than throwing.
    ''' </summary>
    Public Function getSelClimateScenarioID(ByVal climateScenarioName As String)
        Try
            Return _htClimateScenarioIDs(climateScenarioName)
        Catch ex As Exception
            Trace.WriteLine("Error in getSelClimateScenarioID Function of the climate retriever! ")
            Throw ex
        End Try
    End Function

    Public Function getSelClimateScenarioName(ByVal climateScenarioID As Integer)
        Try
            Return _htClimateScenarioNames(climateScenarioID)
        Catch ex As Exception
            Trace.WriteLine("Error in getSelClimateScenarioName Function of the climate retriever! ")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Works like copyClimateScenario except that the lookups are updated before the row is added;
    ''' the climate rows copied are again those currently loaded in tblClimate.
    ''' </summary>
    Public Function addClimateScenario(ByVal newScenarioName As String)
        Try
            'get the max ID value + 1
            Dim scenarioID As Integer = maxClimateScenarioID() + 1

            'add the key to the hashtable based on the return value

            _htClimateScenarioIDs.Add(newScenarioName, scenarioID)
            _htClimateScenarioNames.Add(scenarioID, newScenarioName)

            'add the scenario to the tblRunClimateScenario
            Dim newRecord() As Object = {scenarioID, newScenarioName, 1}
            Dim upperBound As Integer = 0


            With _ds.Tables(tblRunClimateScenario)
                .Rows.Add(newRecord)
            End With

            commitTblClimateScenario()

            'add its records to the tblClimate table
            upperBound = _ds.Tables(tblClimate).Rows.Count()

            For i As Integer = 0 To upperBound - 1
                newRecord = _ds.Tables(tblClimate).Rows(i).ItemArray
                newRecord(0) = scenarioID

                _ds.Tables(tblClimate).Rows.Add(newRecord)

            Next

            commitTblClimate()
        Catch ex As Exception
            Trace.WriteLine("Error in the addClimateScenario Function of the climate retriever! ")
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Copies the first effects row of the named scenario to the highest stored scenario ID without
    ''' adding one, so the new scenario must already be saved. It throws if the named scenario has
    ''' no effects row, since curRows(0) then does not exist.
    ''' </summary>
    Public Sub copyClimateEffects(ByVal name As String)
        Try
            Dim ID As Integer = _htClimateScenarioIDs(name)

            getTblClimateEffects(ID)

            ' Filters again in memory by the same ID the load already used.
            Dim selectQry As String = "RunClimateScenarioID = " & ID

            Dim curRows() As DataRow = _ds.Tables("tblClimateEffects").Select(selectQry)

            Dim r() As Object = curRows(0).ItemArray

            ' For example, after copyClimateScenario has created ID 5, this returns 5 and the
            ' copied row is stored under 5.
            Dim num As Integer = maxClimateScenarioID()
            r(0) = num
            _ds.Tables("tblClimateEffects").Rows.Add(r)
            commitTblClimateEffects()

        Catch ex As Exception
            Trace.WriteLine("Error in the copyClimateEffects Sub of the climate retriever! ")
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Creates a scenario from caller-supplied data: each row of dt provides the four columns that
    ''' follow the scenario ID.
    ''' </summary>
    Public Sub addNewClimateScenario(ByVal nScenarioName As String, ByVal dt As DataTable)
        Try
            ' Loads every climate row and the scenario lookups first, so the hashtables exist and
            ' the insert adapter is built from the all-rows query.
            getTblClimate()
            getTblClimateScenario()

            Dim maxID As Integer = maxClimateScenarioID() + 1
            Dim newRecord() As Object = {maxID, nScenarioName, 1}

            '-----Add the scenario name and climate assumptions to the tblRunClimateScenario and tblClimate tables-----'
            With _ds.Tables(tblRunClimateScenario)
                .Rows.Add(newRecord)
            End With
            _htClimateScenarioIDs.Add(nScenarioName, maxID)
            _htClimateScenarioNames.Add(maxID, nScenarioName)

            commitTblClimateScenario()

            ' row is the class field, reused here as the loop variable.
            For Each row In dt.Rows
                newRecord = New Object() {maxID, row(0), row(1), row(2), row(3)}
                _ds.Tables(tblClimate).Rows.Add(newRecord)
            Next

            commitTblClimate()


        Catch ex As Exception
            Trace.WriteLine("Error in the addNewClimateScenario Sub of the climate retriever! ")
            Throw ex
        End Try
    End Sub

End Class
