Imports StringUtilities
Imports Welvevik.VB.Comments

''' <summary>
''' Turns the analyst's picks into QueryObjects, checks them against the rules for one version,
''' keeps the feedback ListBox and listOfQueryObjects in step, and builds the combined
''' SqlObject. The shared submit and deleteItemsFromLst are the entry points, and each one
''' creates its own instance.
''' </summary>
Public Class SelectionManager
    Private _sqlCreater As SQLCreater

    Public Sub New()
        _sqlCreater = New SQLCreater()
    End Sub

    Private Function GetRulesTableForVersion(ByVal VersionID As Integer, ByVal ruleTable As DataTable) As DataTable
        ' Returns the rules for a specific Version
        Dim dtMkr As New dtMaker

        GetRulesTableForVersion = dtMkr.selectRows(ruleTable, "VersionID", VersionID, False)

    End Function

    Public Enum enumFeedBackBoxType
        checkedListBox
        listBox
        textBox
        lable
        unKnown
    End Enum

    ''' <summary>
    ''' Filters the rules to the version first and then to the given qryIDs. A version with no
    ''' rules throws even when qryIDs is empty. An empty qryIDs returns a DataTable with no rows
    ''' or columns, so callers must not index its rows.
    ''' </summary>
    Private Function GetSQLRulesForSelectedItems(ByVal qryIDs As ArrayList, ByVal versionID As Integer, ByVal rulesTable As DataTable) As Data.DataTable

        Dim dtMkr As New dtMaker
        Dim sqlRulesTableForVersion As DataTable
        Dim qryTableForSelectedItems As DataTable

        ' Filter on Rules for current versionID
        sqlRulesTableForVersion = dtMkr.selectRows(rulesTable, "versionID", versionID, False)

        ' Check if Rules for versionID filtered on
        If sqlRulesTableForVersion Is Nothing OrElse sqlRulesTableForVersion.Rows.Count <= 0 Then

            Throw New Exception(String.Format(GetStringResource("CouldNotFileRulesForVersion"), versionID.ToString + ControlChars.NewLine + "check the database" + ControlChars.NewLine))

        End If

        If qryIDs.Count > 0 Then
            ' Select Rows made up of selected Queries from feedBackBox
            qryTableForSelectedItems = New DataTable

            qryTableForSelectedItems = dtMkr.selectRows(sqlRulesTableForVersion, "qryID", qryIDs)

            ' Check if Rules for versionID filtered on
            If qryTableForSelectedItems Is Nothing OrElse qryTableForSelectedItems.Rows.Count <= 0 Then

                ' This throws only when none of the ids matched. If only some match, that
                ' partial set is returned without error.
                Throw New Exception(String.Format(GetStringResource("couldNotFindRulesNotifyDevelopers"), ControlChars.NewLine))

            End If

            ' Working with qryIDs
            Return qryTableForSelectedItems

        End If

        Return New DataTable

    End Function

    ''' <summary>
    ''' Gives one id per selection, in selection order, with duplicates kept. A Nothing element
    ''' throws.
    ''' </summary>
    Private Function GetQueryIDs(ByVal selectedQueries() As SelectableQueryObject) As ArrayList
        Dim qryIDList As New ArrayList

        For i As Integer = 0 To selectedQueries.Length - 1
            qryIDList.Add(selectedQueries(i).QueryID)
        Next

        Return qryIDList

    End Function

    ''' <summary>
    ''' The name must match exactly one rule row in ruleTable, and zero or several matches
    ''' throw. The result is a one-element list so it fits the same QueryObject constructor as
    ''' the multi-id overload.
    ''' </summary>
    Private Function GetQueryIDs(ByVal qryName As String, ByVal ruleTable As DataTable) As ArrayList
        Dim dtMkr As New dtMaker
        Dim rulesForSelectedQuery As DataTable

        rulesForSelectedQuery = dtMkr.selectRows(ruleTable, "qryName", qryName, False)

        ' Do some quick error checking
        If rulesForSelectedQuery.Rows.Count > 1 Then
            Throw New Exception(String.Format(GetStringResource("qryNameNotUnique"), qryName))
        ElseIf rulesForSelectedQuery.Rows.Count < 1 Then
            Throw New Exception(String.Format(GetStringResource("qryNameNotFound"), qryName))
        End If
        Dim qryIDList As New ArrayList
        qryIDList.Add(CInt(rulesForSelectedQuery.Rows(0).Item("qryID")))

        Return qryIDList

    End Function

    Private Function GetQueryNames(ByVal selectedQueryNames As ArrayList, ByVal ruleTable As DataTable) As ArrayList
        Dim qryNameList As New ArrayList
        Dim s As String
        Dim aDialogResult As DialogResult

        For Each s In selectedQueryNames
            ' Prompts until the trimmed name is at most 32 characters. InputBox returns an
            ' empty string on Cancel, which also ends the loop.
            Do While s.Trim.Length > 32
                aDialogResult = Nothing
                s = InputBox("Alias name: " + s + " is too long; Please select an up to 32 character name", "Name Too Long", "Total")
            Loop
            qryNameList.Add(s)
        Next

        Return qryNameList

    End Function

    ''' <summary>
    ''' The first row's unit is the reference, compared trimmed and case-insensitively, so "kg "
    ''' matches "KG" but "kg" against "g" returns "". All-blank units also give "", which the
    ''' caller reports as a unit conflict. The table must hold at least one row.
    ''' </summary>
    Private Function GetQueryUnit(ByVal rulesTableForSelectedItems As DataTable) As String
        Dim qryUnit As String = rulesTableForSelectedItems.Rows(0).Item("Unit").ToString

        ' Now simply check to insure that all the queries have the same units
        For currentRow As Integer = 0 To (rulesTableForSelectedItems.Rows.Count - 1)
            If rulesTableForSelectedItems.Rows(currentRow).Item("Unit").ToString.ToUpper.Trim <> qryUnit.ToUpper.Trim Then
                Return ""
            End If
        Next

        Return qryUnit
    End Function

    ''' <summary>
    ''' Exactly one rule with qryID -649 must exist for this version. Zero or several matches
    ''' throw.
    ''' </summary>
    Private Function GetXAxisTitle(ByVal sqlRulesTable As DataTable, ByVal version As Integer) As String
        ' Get the unit of QRY -649 for the appropriate version to get the units of the xaxis; thats all i need here... luck me...
        Dim sqlRules() As DataRow = sqlRulesTable.Select("qryID = " + CStr(-649) + " AND VersionID = " + version.ToString())
        If (sqlRules.Length < 1) Then Throw New Exception(GetStringResource("xAxisQRYnotFound"))
        If (sqlRules.Length > 1) Then Throw New Exception(GetStringResource("xAxisQryNotUnique"))

        Return sqlRules(0).Item("Unit").ToString.Trim
    End Function

    ''' <summary>
    ''' Builds the Selection SqlObject for the version's single qryID -649 rule. Missing or
    ''' duplicate rows throw before any table is built.
    ''' </summary>
    Private Function GetXAxisSQL(ByVal sqlRulesTable As DataTable, ByVal version As Integer) As SqlObject
        ' Get the unit of QRY -649 for the appropriate version to get the units of the xaxis; thats all i need here... luck me...
        Dim sqlRules() As DataRow = sqlRulesTable.Select("qryID = " + CStr(-649) + " AND VersionID = " + version.ToString())

        ' Check errors...
        Dim dtRow As New DataTable
        If (sqlRules.Length < 1) Then Throw New Exception(GetStringResource("xAxisQRYnotFound"))
        If (sqlRules.Length > 1) Then Throw New Exception(GetStringResource("xAxisQryNotUnique"))

        ' Fill out dtRow:
        Dim rowData(sqlRules(0).ItemArray.Length() - 1) As Object
        ' The row values are copied into a new one-column-per-column table because a DataRow
        ' that belongs to sqlRulesTable cannot be added to another table. Rows.Add(Object())
        ' assigns by position, so the column order must match the ItemArray order.
        Dim colData(sqlRulesTable.Columns.Count - 1) As DataColumn
        Dim sqlCrtr As SQLCreater

        ' Fill table
        For i As Integer = 0 To sqlRules(0).ItemArray.Length() - 1
            rowData.SetValue(sqlRules(0).Item(i), i)
        Next
        ' Fill columns
        For i As Integer = 0 To sqlRulesTable.Columns.Count - 1
            dtRow.Columns.Add(New DataColumn(sqlRulesTable.Columns(i).ColumnName, sqlRulesTable.Columns(i).DataType))
        Next

        ' Add data to dt mwahahahaha...
        dtRow.Rows.Add(rowData)

        sqlCrtr = New SQLCreater

        ' The SqlObject is named after the rule's qryName.
        Return sqlCrtr.createSQLString(dtRow, QueryOperationTypes.Selection, dtRow.Rows(0).Item("qryName").ToString)

    End Function

    <VBXmlComment("Returns a list of Query Object names that have already been created")> _
    Private Function CreateListOfQueryObjectNames(ByVal listOfQueryObjects As ArrayList) As ArrayList
        Dim listOfQueryObjectNames As New ArrayList
        Dim queryObject As QueryObject

        For Each queryObject In listOfQueryObjects
            listOfQueryObjectNames.Add(queryObject.GetQryName)
        Next

        Return listOfQueryObjectNames
    End Function

    ''' <summary>
    ''' A rule only counts when its row has a non-empty sqlSelect and sqlFrom. A missing or
    ''' duplicate row throws instead of returning False.
    ''' </summary>
    Private Function RuleExists(ByVal qb As QueryObject) As Boolean
        Dim rulesForSelectedQuery As DataTable
        Dim dtMkr As New dtMaker

        For i As Integer = 0 To qb.GetQryIDs.Count - 1
            rulesForSelectedQuery = dtMkr.selectRows(qb.GetQryRuleTable, "qryID", qb.GetQryIDs(i), False)


            ' Do some quick error checking
            If rulesForSelectedQuery.Rows.Count > 1 Then
                Throw New Exception(String.Format(GetStringResource("QryNotUnique"), qb.GetQryName))
            ElseIf rulesForSelectedQuery.Rows.Count < 1 Then
                Throw New Exception(String.Format(GetStringResource("QryRowNotFound"), qb.GetQryName))
            End If


            If Not rulesForSelectedQuery.Rows(0).Item("sqlSelect") Is Nothing Then
                ' A null database value comes back as DBNull, not Nothing, and its ToString is
                ' "", so a null column ends here as False.
                If rulesForSelectedQuery.Rows(0).Item("sqlSelect").ToString = "" Then Return False

                If Not rulesForSelectedQuery.Rows(0).Item("sqlFrom") Is Nothing Then
                    If rulesForSelectedQuery.Rows(0).Item("sqlFrom").ToString = "" Then Return False
                Else
                    ' something is wrong
                    Return False
                End If
            Else
                Return False
            End If
        Next

        Return True
    End Function

    ''' <summary>
    ''' Returns Nothing when nothing is selected, and submit passes that on to
    ''' AddFeedBackBoxsQueryObjectsToMyListOfQueryObjects, which accepts it. Only Addition and
    ''' Selection build objects; other types pass the checks and return an empty list.
    ''' </summary>
    Private Function CreateQueryObject(ByVal sqlRulesTable As DataTable, ByVal listOfUnacceptableNames As ArrayList, ByVal versionNumber As Integer, ByVal listOfSelectedQueries As SelectableQueryObject(), ByVal queryType As QueryOperationTypes) As ArrayList
        If (listOfSelectedQueries Is Nothing OrElse listOfSelectedQueries.Length <= 0) Then Return Nothing

        ' Some error checking
        If queryType = QueryOperationTypes.Selection AndAlso (listOfSelectedQueries Is Nothing OrElse listOfSelectedQueries.Length <= 0) Then
            Throw New Exception(GetStringResource("NoQrySelected_BVE"))
        End If
        ' Every non-Selection operation needs at least two picks.
        If queryType <> QueryOperationTypes.Selection AndAlso (listOfSelectedQueries Is Nothing OrElse listOfSelectedQueries.Length < 2) Then
            Throw New Exception(GetStringResource("BinaryOperatorsRequireTwoItemsSelected"))
        End If

        ' First get Selected QueryIDs from feedbackbox : one qry selected and one or no math operator
        ' If there is a math operator selected, you treat the qid list as a lopp over where you select a bunch of qry
        Dim qids As ArrayList
        qids = GetQueryIDs(listOfSelectedQueries)

        ' Next get the Rules for the selected QueryIDs
        Dim rulesTableForSelectedItems As DataTable
        ' Both the unit check and the x-axis lookups must succeed before any object is
        ' created, so a conflict leaves listOfUnacceptableNames untouched.
        rulesTableForSelectedItems = GetSQLRulesForSelectedItems(qids, versionNumber, sqlRulesTable)

        ' Next (check if this was built into) test whether or not the queries can be added, substracted,
        ' multiplied or divided, if the don't have the same unit, WHAT DO WE DO?!?!?!
        Dim qryUnit As String = GetQueryUnit(rulesTableForSelectedItems)
        If (qryUnit.Trim() = "") Then
            Throw New Exception(GetStringResource("qryUnitConflict"))
        End If

        ' The query object will be filled with the list of
        Dim listOfQueryObjects As New ArrayList

        ' Next, we need to get the units from queryID = -649 since it is units it should be the same for all rules in the table
        Dim xAxisTitle As String = GetXAxisTitle(sqlRulesTable, versionNumber)
        ' Throws here for a version without exactly one x-axis rule.
        Dim sqlObjectXAxis As SqlObject = GetXAxisSQL(sqlRulesTable, versionNumber)

        ' Now, based on math operation selected, create a query object for the panel.
        If queryType = QueryOperationTypes.Addition Then

            Dim sumString As String = ""
            For Each selQryObj As SelectableQueryObject In listOfSelectedQueries
                If Not selQryObj Is Nothing AndAlso selQryObj.ToString.Trim <> "" Then
                    ' Each non-blank pick is followed by " + ", so picks A, B, C give "A + B +
                    ' C + " before trimming.
                    sumString = sumString + selQryObj.ToString + " + "
                End If
            Next
            ' The guard matters because LastIndexOf returns -1 on an empty string and
            ' Remove(-1) throws. After the last "+" is removed and the result is trimmed, "A +
            ' B + " becomes "A + B".
            If Not sumString Is Nothing AndAlso sumString <> "" Then
                sumString = sumString.Remove(sumString.LastIndexOf("+"), "+".Length()).Trim()
            End If

            ' Create query object named WHATEVER as the name it returns: or sumString
            Dim queryObject As QueryObject = New QueryObject(GetQueryIDs(listOfSelectedQueries), rulesTableForSelectedItems, sumString, versionNumber, xAxisTitle, queryType, listOfUnacceptableNames)

            ' Test if the rule has any rules. if so add it to list: else, dont
            If (RuleExists(queryObject)) Then
                ' The name is recorded at once, so later objects in this call see it as taken.
                listOfQueryObjects.Add(queryObject)
                listOfUnacceptableNames.Add(queryObject.GetQryName)
            Else
                ' Objects without usable rules are reported and dropped, with no exception, so
                ' the returned list can be shorter than the selection.
                MsgBox(String.Format(GetStringResource("NoRulesForCreatingSelectedQuery"), queryObject.GetQryName))
            End If

        ElseIf queryType = QueryOperationTypes.Selection Then

            ' Here qid selection per in list. if only one, works too.
            For Each selectedQuery As SelectableQueryObject In listOfSelectedQueries

                ' Each pick becomes its own object, found by KeyQueryName within the rules
                ' already filtered to this version and selection. The display name comes from
                ' ToString.
                Dim queryObject As QueryObject = New QueryObject(GetQueryIDs(selectedQuery.KeyQueryName, rulesTableForSelectedItems), rulesTableForSelectedItems, selectedQuery.ToString, versionNumber, xAxisTitle, queryType, listOfUnacceptableNames)

                ' Test if the rule has any rules. if so add it to list: else, dont
                If (RuleExists(queryObject)) Then
                    listOfQueryObjects.Add(queryObject)
                    listOfUnacceptableNames.Add(queryObject.GetQryName)
                Else
                    MsgBox(String.Format(GetStringResource("NoRulesForCreatingSelectedQuery"), queryObject.GetQryName))
                End If

            Next
        End If

        Return listOfQueryObjects
    End Function

    Private Function alreadyAddedToLST(ByVal stringToBeCompared As String, ByVal lst As ListBox) As Boolean
        For Each str As String In lst.Items
            ' Compares trimmed and case-insensitively. Every item must be a String, or the
            ' loop variable cast throws.
            If stringToBeCompared.ToUpper.Trim = str.ToUpper.Trim Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' The selection is copied out because SelectedItems changes as Items are removed. An empty
    ''' selection gives a zero-length array.
    ''' </summary>
    Private Function getAllSelectedItems(ByVal lst As ListBox) As QueryObject()
        ' Get all the Selected queries selected in the feedback box
        Dim arrayOfSelectedQueryObjects(lst.SelectedItems.Count - 1) As QueryObject

        ' Need to log all the current selected items, so i can remove them from the box
        For i As Integer = 0 To lst.SelectedItems.Count - 1
            arrayOfSelectedQueryObjects.SetValue(lst.SelectedItems(i), i)
        Next

        Return arrayOfSelectedQueryObjects
    End Function

    Private Function removeSelectedLSTItems(ByVal lst As ListBox) As QueryObject()
        ' save the selected items so i can remove them
        Dim qo As QueryObject

        ' Get all the Selected queries selected in the feedback box
        Dim arrayOfSelectedQueryObjects() As QueryObject = getAllSelectedItems(lst)

        ' Remove the items that were selected
        If lst.SelectedItems.Count > 0 Then
            For Each qo In arrayOfSelectedQueryObjects
                lst.Items.Remove(qo)
            Next
        End If

        Return arrayOfSelectedQueryObjects
    End Function

    Private Sub removeSelectedLSTItems(ByVal lst As ListBox, ByVal itemsToBeRemoved() As String)
        For Each qo_txt As String In itemsToBeRemoved
            lst.Items.Remove(qo_txt)
        Next

    End Sub

    ''' <summary>
    ''' With {"a","b"} and prefix "p" this returns "p a + p b  ", with its trailing spaces left
    ''' in. A single summand shows a message and returns "". An empty array returns "" silently.
    ''' </summary>
    Private Function createSumString(ByVal arrayOfSummands() As String, ByVal prefix As String) As String
        Dim tempStringHolder As String = ""
        Dim s As String = ""

        If arrayOfSummands.Length >= 2 Then
            For Each s In arrayOfSummands
                ' for each s add them to the sum string
                tempStringHolder = tempStringHolder + prefix + " " + s + " + "
            Next

            ' Remove the ending +:
            If tempStringHolder.IndexOf("+") > 0 Then
                tempStringHolder = tempStringHolder.Remove(tempStringHolder.LastIndexOf("+"), "+".Length())
            End If
        ElseIf arrayOfSummands.Length < 2 And arrayOfSummands.Length > 0 Then
            MsgBox(GetStringResource("ItTakesTwoItemsToAdd"), MsgBoxStyle.Critical, GetStringResource("ItTakesTwoItemsToAddTitle"))
        End If

        Return tempStringHolder
    End Function

    ''' <summary>
    ''' Reads the x-axis unit from the first object's rule table, so an empty list throws. On a
    ''' missing or duplicate x-axis rule, every object still gets a blank x title and its unit
    ''' as y title before the exception.
    ''' </summary>
    Private Sub SetUpXYAxisTitle(ByVal listOfQueryObjects As ArrayList)
        ' Get the units of QRY -649 (Total Repressors(might be total Ribosomes))
        Dim qryRow() As DataRow = CType(listOfQueryObjects(0), QueryObject).GetQryRuleTable.Select("qryID = " + CStr(-649))
        Dim xAxisTitle As String = ""

        ' Set the xaxis and yaxis titles
        If qryRow.Length < 1 Then
            For Each queryObject As QueryObject In listOfQueryObjects
                queryObject.SetXAxisTitle(xAxisTitle)
                queryObject.SetYAxisTitle(queryObject.GetQryUnit)
            Next
            Throw New Exception(GetStringResource("xAxisQRYnotFound"))
        ElseIf qryRow.Length > 1 Then
            For Each queryObject As QueryObject In listOfQueryObjects
                queryObject.SetXAxisTitle(xAxisTitle)
                queryObject.SetYAxisTitle(queryObject.GetQryUnit)
            Next
            Throw New Exception(GetStringResource("xAxisQryNotUnique"))
        End If
        xAxisTitle = qryRow(0).Item("Unit").ToString()

        For Each queryObject As QueryObject In listOfQueryObjects
            ' the YAxis Title for the current queryobject is Qry.GetQryUnit, but set Here
            ' so i can retrieve it before crearting the plot in DataVisual.GetStaticGraph..(..)
            queryObject.SetXAxisTitle(xAxisTitle)
            queryObject.SetYAxisTitle(queryObject.GetQryUnit)
        Next

    End Sub

    ''' <summary>
    ''' A box item counts as present only when its GetQryIDs is the same instance (Is) as that
    ''' of an object already in the list. A different list with equal contents does not match.
    ''' </summary>
    Private Function AddFeedBackBoxsQueryObjectsToMyListOfQueryObjects(ByVal feedBackBox As ListBox, ByVal myListOfQueryObjects As ArrayList) As ArrayList
        ' Collection of query Objects that are in feedbackbox but are not in myListOfQueryObjects
        Dim QueryObjectsToBeAddedToListOfQueryObjects As New ArrayList
        Dim isAlreadyAdded As Boolean

        ' The idea here is to add QueryObjects found in the feedbackbox and add them to myListOfQueryObjects
        ' if they are not already in it. QO existing in MLOQO must be identical tupples
        For index As Integer = 0 To feedBackBox.Items.Count - 1

            ' reset the is already added to false
            isAlreadyAdded = False

            If Not myListOfQueryObjects Is Nothing AndAlso myListOfQueryObjects.Count() > 0 Then
                ' for each return the ones that should be added
                For Each queryObject As QueryObject In myListOfQueryObjects
                    If CType(feedBackBox.Items(index), QueryObject).GetQryIDs Is queryObject.GetQryIDs Then
                        ' feedBackBox.Items(index) is already added
                        isAlreadyAdded = True
                    End If
                Next

                If Not isAlreadyAdded Then
                    QueryObjectsToBeAddedToListOfQueryObjects.Add(feedBackBox.Items(index))
                End If
            Else
                QueryObjectsToBeAddedToListOfQueryObjects.Add(feedBackBox.Items(index))
                ' With a Nothing or empty list, every box item is taken and a fresh list is
                ' created to hold them.
                myListOfQueryObjects = New ArrayList
            End If
        Next

        ' The bugs in submit_btn event was not required or not working here, is that if a nermerical expression where all the queries were
        ' selected and added  then if something calls the event in cascade, the item is added in feedbacbox twice: FOR NO REASON: but an items
        ' gets added twice. Not sure that this work around is a good idea. bur for now i just want this thing to display the right number of 
        ' lines. allow for only query to be added onece: ie, if already exist, do not add. exist means all the dataitems in qrytable are equal
        If QueryObjectsToBeAddedToListOfQueryObjects.Count > 0 AndAlso Not QueryObjectsToBeAddedToListOfQueryObjects Is Nothing Then
            ' Now lets add them to myListOfQueryObjects
            For Each queryObject As QueryObject In QueryObjectsToBeAddedToListOfQueryObjects
                myListOfQueryObjects.Add(queryObject)
            Next

            ' The newly created objects come first, followed by the box items, and this order
            ' carries into the SQL and the redisplayed box.
            Return myListOfQueryObjects
        ElseIf Not myListOfQueryObjects Is Nothing AndAlso myListOfQueryObjects.Count() > 0 Then
            Return myListOfQueryObjects
        Else
            Return New ArrayList
        End If
    End Function

    Private Sub UpdateQueriesDisplayedInFeedBackBox(ByRef lstFeedBackBox As ListBox, ByVal listOfQueryObjects As ArrayList)
        ' Add the new queryobject to the list of querys in feedback box
        For Each queryObject As QueryObject In listOfQueryObjects
            ' Appends without clearing, so submit clears the box first.
            lstFeedBackBox.Items.Add(queryObject)
        Next

    End Sub

    ''' <summary>
    ''' The order matters. Names are taken, new objects are built, and the box contents are
    ''' merged in before the box is cleared. Only then are the SQL built, the list redisplayed,
    ''' the result combined with the x-axis SQL, and the instructions shown. Any failure reaches
    ''' the caller as a plain Exception that carries only the message.
    ''' </summary>
    Public Shared Sub submit(ByVal sqlRulesTable As DataTable, ByVal selectedItems() As SelectableQueryObject, ByVal versionNumber As Integer, ByVal queryType As QueryOperationTypes, ByRef lstFeedBackBox As ListBox, ByRef sql As SqlObject, ByRef listOfQueryObjects As ArrayList)
        Try
            ' Get a hold on the calling class
            Dim selMgr As SelectionManager = New SelectionManager

            ' Get all the names of all the query objects in the current query objects list
            Dim listOfUnacceptableNames As ArrayList = selMgr.CreateListOfQueryObjectNames(listOfQueryObjects)

            ' Get All the QueryObjects created from the selected items
            ' return if they have a rule or not
            listOfQueryObjects = selMgr.CreateQueryObject(sqlRulesTable, listOfUnacceptableNames, versionNumber, selectedItems, queryType)

            ' add contents of the FeedBackBox to the list of query  
            listOfQueryObjects = selMgr.AddFeedBackBoxsQueryObjectsToMyListOfQueryObjects(lstFeedBackBox, listOfQueryObjects)

            ' Create a new SQLObject
            sql = New SqlObject

            ' The box is cleared only after the merge, because the merge reads the box;
            ' clearing earlier would drop queries already shown.
            lstFeedBackBox.Items.Clear()

            ' Create an SQL object that i return
            ' This SQL statement adds all the sqlStrings into the main sqlstring, combines it
            ' basically against all the SQLstrings
            Dim _sqlCreater As SQLCreater = New SQLCreater
            ' If this returns Nothing, the box stays empty and the x-axis combining is
            ' skipped.
            sql = _sqlCreater.createSQLString(listOfQueryObjects)

            If Not sql Is Nothing Then
                ' Display all the QueryObjects to be displayed in the listbox.
                selMgr.UpdateQueriesDisplayedInFeedBackBox(lstFeedBackBox, listOfQueryObjects)
                ' combine the query objects SQL Statement to the xAxis SQL Statement
                sql = SQLCombiner.Combine(selMgr.GetXAxisSQL(sqlRulesTable, versionNumber), sql)

                Dim instructionalMessage As String = ""

                For Each queryObject As QueryObject In listOfQueryObjects
                    If Not queryObject.GetInstructionalMessage Is Nothing AndAlso queryObject.GetInstructionalMessage.Trim <> "" Then
                        instructionalMessage = instructionalMessage + String.Format(GetStringResource("QueryInstruction"), queryObject.GetQryName, ControlChars.NewLine + queryObject.GetInstructionalMessage + ControlChars.NewLine + ControlChars.NewLine)
                    End If
                Next
                If Not instructionalMessage Is Nothing AndAlso instructionalMessage.ToString.Trim <> "" Then
                    MsgBox(instructionalMessage, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, GetStringResource("QueryInstructionTitle"))
                End If
            End If

        Catch e As Exception
            ' Something wrong happend: just throw the execption so the calling class may handle it as it sees fit
            Throw New Exception(e.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Removes the selected objects from the box and list, then calls submit with no selection
    ''' so the remaining box items rebuild the list and the SQL. The empty selection makes
    ''' CreateQueryObject return Nothing, so Addition has no effect. Errors are shown in a
    ''' message box and not rethrown.
    ''' </summary>
    Public Shared Sub deleteItemsFromLst(ByVal sqlRulesTable As DataTable, ByVal versionnumber As Integer, ByRef lstFeedBackBox As ListBox, ByRef sql As SqlObject, ByRef listOfQueryObjects As ArrayList)
        Dim selMgr As SelectionManager = New SelectionManager
        Dim arryOfSelectedQueryObjects() As QueryObject
        Try

            ' a)> Remove the Query Object from the list of Query Objects:
            arryOfSelectedQueryObjects = selMgr.removeSelectedLSTItems(lstFeedBackBox)

            For Each qo As QueryObject In arryOfSelectedQueryObjects
                listOfQueryObjects.Remove(qo)
            Next

            ' b)> Add them to the list of query objects
            ' c)> Recreate the SQL Statement Objects
            submit(sqlRulesTable, New SelectableQueryObject() {}, versionnumber, QueryOperationTypes.Addition, lstFeedBackBox, sql, listOfQueryObjects)

        Catch e As Exception
            MsgBox(e.Message, MsgBoxStyle.Critical, "Error from selectionManager::deleteItemsFromLst(...)")
        End Try

    End Sub

End Class
