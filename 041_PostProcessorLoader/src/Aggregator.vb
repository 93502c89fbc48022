Option Strict Off
Imports GeneralDataUtilities
Imports System.Data.OleDb
Imports FlatDBInterface
''' <summary>
''' Base for loaders that read a record file into a temp DataTable, write it to the database, sum it
''' into a final table with SQLforAggregation, then empty the temp table.
''' </summary>
Public MustInherit Class Aggregator

    Protected Sub New()

    End Sub

    Public MustOverride Function MappingRules() As Hashtable

    Public MustOverride Function SQLforAggregation() As String


    ''' <summary>
    ''' Adds one record to the dataTable, where record is from cbm3 binary output file
    ''' </summary>
    ''' <param name="dt">The table into which the record will be added </param>
    ''' <param name="rec">The record that will be appended to the table</param>
    ''' <param name="classifierObject">The classifiers where the classifier values
    ''' subject to conversions nd classifier-sets are available. We assume classifiers have been
    ''' copied to this object effort is to mimic what users see when they click the modifyPP command </param>
    ''' <param name="htRecToDTMapping">Hash Table that contains 
    ''' the column number in the 'rec' that matches to a column number in  the datatable 'dt'
    ''' For a classifier it has to be zero
    ''' NB: Instead of specifyingDestinations ForEach Record From 1 to UBound(rec)
    ''' is done ForEach rec field you specify a mapping field in the Table Hash.(Needs Modification)
    ''' Then  the actual field value in the record 'smthX' takes the actual field in the
    ''' intRecToDTMapping that corresponds ForEach X.... other idea could be touse a k,v
    ''' pair where  k= actualRecFld, and v=DestinationField value in Hash... 
    ''' more work to implement the other approach...(2005-04) 
    ''' </param>
    ''' <param name="enforcePKconstraint">When true, a row that breaks a constraint is skipped</param>
    ''' <param name="firstIndexOfClassifierValueID">Parameterize: because all classifiers appear together in file
    ''' but could appear in any discontiguous manner in the database; in reality you have
    ''' mapping...also because up to 4 could be available in a table...
    ''' </param>
    ''' <param name="classifierSetIDIndexInDT">Parameterize: because all classifiers appear together in file
    ''' but could appear in any discontiguous manner in the database.
    ''' </param>
    ''' <returns>Returns the dataTable containing the added record</returns>
    ''' <remarks>PropertyTable => CLSID, LCLSetID, DistTypeID, PTID
    ''' IndicatorTable => DefUserClsSetID, LndClsID,TimeStepID, tID, kf2, kf3, kf4, kf5, kf6
    ''' when enforcePKconstraint is set, a constraint violation is caught and the row is skipped</remarks>
    Protected Function FileRecToTable(ByVal dt As DataTable _
                                                 , ByVal rec() As Object _
                                                 , ByRef classifierObject As classifiers _
                                                 , ByVal htRecToDTMapping As Hashtable _
                                                 , ByVal enforcePKconstraint As Boolean _
                                                            , Optional ByVal firstIndexOfClassifierValueID As Integer = 4 _
                                                            , Optional ByVal classifierSetIDIndexInDT As Integer = 4) As DataTable
        ' Columns not named in the mapping keep the defaults NewRow gives them.
        Dim aRowToAdd As DataRow = dt.NewRow()
        Dim ndx As Integer
        Dim NewNdx As Integer
        For Each ndx In htRecToDTMapping.Keys
            NewNdx = CInt(htRecToDTMapping(ndx))
            ' Matched on the key, not the value: only the key equal to
            ' firstIndexOfClassifierValueID takes the classifier-set path; every other key copies
            ' rec(key) as it is.
            Select Case ndx
                Case firstIndexOfClassifierValueID
                    'check for this condition and work strictly,
                    'here index firstIndexOfClassifierValueID matches into one by one correspondence between classifiers == 4
                    'in the file and 4 in the database
                    'HERE we have a classifierValue(not IDs),
                    'go to the classifierValues in the file and get the possibleClassifierSetID based on this classifier value
                    'the classifierSet by definition should be in the file; if not then the value will be null
                    aRowToAdd.Item(classifierSetIDIndexInDT) = classifierObject.GetClassifierSetID(rec, ndx, 0)

                Case Else
                    ' Nothing and DBNull both go in as DBNull.
                    If (rec(ndx) Is Nothing OrElse Convert.IsDBNull(rec(ndx))) Then
                        aRowToAdd(NewNdx) = Convert.DBNull
                    Else
                        aRowToAdd(NewNdx) = rec(ndx)
                    End If
            End Select

        Next
        'Now add new record to dataTable
        If enforcePKconstraint Then

            ' A ConstraintException drops only this row. Any other exception is shown and the row
            ' is dropped too, so parsing carries on.
            Try
                dt.Rows.Add(aRowToAdd)
            Catch ex As ConstraintException
                Return dt
            Catch ex As Exception
                MsgBox("Ooops, a non-constraintException is thrown??!!" + ControlChars.NewLine + ControlChars.NewLine + ex.Message)
            End Try

        Else
            ' Here a constraint failure throws to the caller.
            dt.Rows.Add(aRowToAdd)
        End If
        Return dt

    End Function

    ''' <summary>
    ''' Parse a file and add the data into the table
    ''' </summary>
    ''' <param name="fullFilePathnName">the cbm3 binary file that will be parsed</param>
    ''' <param name="htMappingRules">the table that maps record columns to table columns</param>
    ''' <param name="dt">table into which the data will be added</param>
    ''' <param name="classifierObj">where classifier will be accessed</param>
    ''' <returns>the table into which new recordsets from the parsedfile have been added</returns>
    ''' <remarks>
    ''' </remarks>
    Protected Function ParseFile(ByVal fullFilePathnName As String _
                                            , ByVal htMappingRules As Hashtable _
                                            , ByVal dt As DataTable _
                                            , ByVal classifierObj As classifiers) As DataTable
        'Open File using recordReader
        'then create FileRecToTable for each record

        Dim rr As New RecordReader(fullFilePathnName)
        Dim rec() As Object
        While Not (rr.IsEOF)
            rec = rr.ReadRecord(0)
            dt = Me.FileRecToTable(dt, rec, classifierObj, htMappingRules, False)
        End While
        Return dt
    End Function

    ''' <summary>
    ''' To write the table (i.e., transfer the data to database)
    ''' </summary>
    ''' <param name="dt">the table which contains the data</param>
    ''' <param name="classifierObj">where classifier will be copied to the database</param>
    ''' <param name="cn">the database which classifier will be copied </param>
    ''' <remarks></remarks>
    Protected Sub Save(ByVal dt As DataTable, ByRef classifierObj As classifiers, ByVal cn As OleDbConnection)

        'accepting a connection assumes that it is open
        classifierObj.commitClassifiersToPostDB()
        If cn.State <> ConnectionState.Open Then cn.Open()
        ' The SELECT only gives the adapter the schema for its generated commands; dt.TableName
        ' must name a database table with matching columns.
        Dim sSQL As String = "Select * From " & dt.TableName
        Dim da As OleDbDataAdapter = New OleDbDataAdapter(sSQL, cn)
        ' Creating the builder attaches it to the adapter to supply the INSERT command; without it
        ' Update fails on the added rows.
        Dim cb As OleDbCommandBuilder = New OleDbCommandBuilder(da)
        ' Only rows in the Added state are inserted, and Update then accepts the changes, so a
        ' second Save of the same table writes nothing.
        da.Update(dt)
    End Sub
    Protected Sub Aggregate(ByVal cn As OleDbConnection)
        ' Appends to the final table and leaves the temp table as is; ClearTempData empties it
        ' afterwards.
        Dim sSQL As String = SQLforAggregation()
        Dim da As New OleDbCommand(sSQL, cn)
        da.ExecuteNonQuery()
    End Sub
    Protected Sub ClearTempData(ByVal tblName As String, ByVal cn As OleDbConnection)
        Try
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If
            ' Removes every row of the named table; errors are shown and then passed on to the
            ' caller.
            Dim sSQLdelete As String = "Delete * From " & tblName
            Dim da As OleDbCommand = New OleDbCommand(sSQLdelete, cn)
            da.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Could not clear temp data in " & tblName & ControlChars.NewLine _
                    & ControlChars.NewLine & ex.Message)
            Throw
        End Try
    End Sub

    Public Function Load(ByVal fileLocation As String _
                            , ByVal cn As OleDbConnection _
                            , ByVal dtDest As DataTable _
                            , ByVal groupByFields() As Integer _
                            , ByVal classifierObj As classifiers _
                            , ByVal autoIncrement As Boolean _
                            , ByVal autoIncIndex As Integer _
                            , ByVal autoIncSeed As Long _
                            ) As DataTable

        ' Order matters: Save fills the temp table, Aggregate reads it, and ClearTempData runs
        ' only after both succeed; after a failure the temp rows stay and are summed again next
        ' time.
        Try

            Dim strProgressTXT As String  'to track the stage at which it is 
            strProgressTXT = "Started reading file @: " & Now.ToLongTimeString
            ' MappingRules resolves to the concrete class, but this ParseFile never appends the
            ' AggregateFluxes growth values.
            dtDest = Me.ParseFile(fileLocation, MappingRules(), dtDest, classifierObj)
            strProgressTXT = strProgressTXT & ControlChars.NewLine _
                            & "Finished reading @: " & Now.ToLongTimeString

            If autoIncrement Then
                dtDest.Columns(autoIncIndex).AutoIncrement = True
                dtDest.Columns(autoIncIndex).AutoIncrementSeed = autoIncSeed
                dtDest.Columns(autoIncIndex).AutoIncrementStep = 1
            End If
            If cn.State <> ConnectionState.Open Then
                cn.Open()
            End If


            Dim progressTxt2 As String
            progressTxt2 = "Started writing parsed-data to tblFluxIndicators @: " & Now.ToLongTimeString
            Me.Save(dtDest, classifierObj, cn)
            progressTxt2 = progressTxt2 & ControlChars.NewLine _
                        & "Finished writing parsed-data to tblFluxIndicators @: " & Now.ToLongTimeString

            Dim progressTxt4 As String
            progressTxt4 = "Started Creating and Running Group By Stored Procedure @: " & Now.ToLongTimeString
            Me.Aggregate(cn)
            progressTxt4 = progressTxt4 & ControlChars.NewLine _
                           & "Finsihed Creating and Running Group By Stored Procedure @: " & Now.ToLongTimeString

            'every thing up this point is good then......
            Me.ClearTempData(dtDest.TableName, cn)

            Return dtDest
        Catch ex As Exception
            MsgBox("Failed transferring fluxInd Data to table due to the following error: " & ControlChars.NewLine & ex.Message)
        Finally
            ' The connection is closed on every exit, even when the caller passed it in open.
            If cn.State <> ConnectionState.Closed Then
                cn.Close()
            End If
        End Try
        ' Reached only after a failure; callers must check for Nothing.
        Return Nothing
    End Function

End Class
