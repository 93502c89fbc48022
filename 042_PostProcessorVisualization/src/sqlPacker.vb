' Builds SQL clause text and unit label strings from rule records. Each selected list box item is
' mapped through a Hashtable to one or more query IDs, and dbConnector returns one DataTable per
' item. SQLGenerator turns each DataTable into a clause fragment, and the fragments are stripped
' of their keyword, joined under a single keyword and checked for duplicates. Unit strings always
' put the x-axis unit(s) first. Failures in several steps show a message box and yield Nothing,
' which callers such as unitFinder check for.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Windows.Forms


Public Class sqlPacker
	Private Function eachDTtoSingleArryOfWhere(ByVal itemsDT As DataTable) As ArrayList
	End Function
	Private Function eachDTtoSingleArryOfGroupBy(ByVal itemDT As DataTable()) As ArrayList
	End Function
	Private Function eachDTtoSingleArryOfHaving(ByVal itemDT As DataTable()) As ArrayList
	End Function
	Private Function eachDTtoSingleArryOfOrderBy(ByVal itemDT As DataTable()) As ArrayList
	End Function
	''' <summary>
	''' Starts from "Where " and appends each fragment that passes notAlreadyInString against the
	''' text built so far, adding no separator of its own, then hands the result to removeLastDelim
	''' with "OR".
	''' </summary>
	Private Function arryOfWhereToSingleWhere(ByVal arrySQLWhere As ArrayList) As String
		Dim tempSQL As New SQLGenerator(visualrulesdbpath)
		Dim retSQL As String = "Where "
		Dim curSQL As String
		For Each curSQL In arrySQLWhere
			If (tempSQL.notAlreadyInString(curSQL, retSQL) = True) Then
				retSQL &= curSQL
			End If
		Next curSQL
		retSQL = tempSQL.removeLastDelim(retSQL, "OR")
		Return retSQL
	End Function
	Private Function arryOfSelectsToSingleGroupBy(ByVal arrySQLSelects As ArrayList) As String
	End Function
	Private Function arryOfSelectsToSingleHaving(ByVal arrySQLSelects As ArrayList) As String
	End Function
	Private Function arryOfSelectsToSingleOrderBy(ByVal arrySQLSelects As ArrayList) As String
	End Function
	''' <summary>
	''' Only "Where" and "Having" produce fragments; any other clauseString leaves curWhr empty for
	''' every table, so the result is "". For example, "Where a=1" becomes " a=1" and is appended as
	''' " a=1 OR ", and the keyword is put back once at the end.
	''' </summary>
	Private Function allDTsToSingleBoolClause(ByVal itemDT As DataTable(), ByVal clauseString As String) As String
		Dim arrySqlWhr As ArrayList
		arrySqlWhr = New ArrayList
		Dim curDT As DataTable
		Dim tempSQL As New SQLGenerator(visualrulesdbpath)
		Dim retSQL As String = ""
		Dim curWhr As String = ""
		For Each curDT In itemDT
			Select Case clauseString
				Case "Where"
					curWhr = tempSQL.createSQLWhere(curDT)
				Case "Having"
					curWhr = tempSQL.createSQLHaving(curDT)
			End Select
			If (curWhr <> "") Then
				' The generated text must contain clauseString with exactly this casing, because
				' IndexOf would return -1 and Remove would throw.
				curWhr = curWhr.Remove(curWhr.IndexOf(clauseString), clauseString.Length)
				If (tempSQL.notAlreadyInString(retSQL, curWhr) = True Or tempSQL.notAlreadyInString(curWhr, retSQL) = True) Then
					retSQL &= curWhr & " OR "
				End If
			End If
		Next curDT
		If (retSQL <> "") Then
			retSQL = clauseString & tempSQL.removeLastDelim(retSQL, "OR")
		End If
		Return retSQL
	End Function
	''' <summary>
	''' Works like allDTsToSingleBoolClause for "Group By" and "Order By", but joins fragments with
	''' ", " and puts the keyword back followed by a space.
	''' </summary>
	Private Function allDTsToSingleCommaDelimClause(ByVal itemDT As DataTable(), ByVal clauseString As String) As String
		Dim arrySqlTemp As ArrayList
		arrySqlTemp = New ArrayList
		Dim curDT As DataTable
		Dim tempSQL As New SQLGenerator(visualrulesdbpath)
		Dim retSQL As String = ""
		Dim curSQL As String = ""
		For Each curDT In itemDT
			Select Case clauseString
				Case "Group By"
					curSQL = tempSQL.createSQLGroupBy(curDT)
				Case "Order By"
					curSQL = tempSQL.createSQLOrderBy(curDT)
			End Select
			If (curSQL <> "") Then
				curSQL = curSQL.Remove(curSQL.IndexOf(clauseString), clauseString.Length)
				If (tempSQL.notAlreadyInString(retSQL, curSQL) = True Or tempSQL.notAlreadyInString(curSQL, retSQL) = True) Then
					retSQL &= curSQL & ", "
				End If
				' Gives ifNotInStrAttachIt a copy of the text with its last comma removed, and
				' appends whatever that call returns.
				retSQL &= tempSQL.ifNotInStrAttachIt(retSQL.Remove(retSQL.LastIndexOf(","), 1), curSQL, ",")
			End If
		Next curDT
		If (retSQL <> "") Then
			retSQL = clauseString & " " & tempSQL.removeLastDelim(retSQL, ", ")
		End If
		Return retSQL
	End Function
	''' <summary>
	''' Trims spaces from the item, looks it up in sqlHash, and adds the result to the same qryID
	''' list it was given, then returns that list. A missing key makes ToString fail on Nothing.
	''' </summary>
	Private Function addItemsQryIDToMyQryID(ByVal item As String, ByVal qryID As ArrayList, ByVal sqlHash As Hashtable) As ArrayList
		Dim curQryList() As String
		Dim curQryStr As String
		item.Trim()
		item = item.TrimStart(" "c)
		item = item.TrimEnd(" "c)
		' A value such as "12,15" adds "12" and "15" as separate IDs without trimming them. A
		' value with no comma, or with a comma only at index 0, is added whole.
		If (sqlHash(item).ToString.IndexOf(",") > 0) Then
			curQryList = sqlHash(item).ToString.Split(","c)
			For Each curQryStr In curQryList
				qryID.Add(curQryStr)
			Next
		Else
			qryID.Add(sqlHash(item))
		End If
		Return qryID
	End Function
	''' <summary>
	''' Looks up the "xAxisTitle" entry of sqlHash and fetches its DataTable through connectToDB,
	''' with "qryID" as the third argument.
	''' </summary>
	Private Function getXAxisVar(ByVal sqlHash As Hashtable, ByVal rulesTableName As String) As DataTable
		Dim qryIDItem As String = "xAxisTitle"
		Dim myDataBase As New dbConnector(visualrulesdbpath)
		Dim singleQryID As New ArrayList
		Dim tempDT As New DataTable
		singleQryID.Add(sqlHash(qryIDItem))
		tempDT = myDataBase.connectToDB(singleQryID, rulesTableName, "qryID")
		Return tempDT
	End Function
	''' <summary>
	''' Returns one DataTable per list box item, in list order. If any exception occurs, including
	''' an item that is not a String, a message box is shown and Nothing is returned because retArry
	''' is never assigned.
	''' </summary>
	Private Function getDTforSelectedItems(ByVal arrySizeOfDT As Integer, ByVal lstBox As ListBox, ByVal rulesTableName As String, ByVal sqlHash As Hashtable) As DataTable()
		Dim singleQryID As New ArrayList
		' arrySizeOfDT is an upper bound, so the array has arrySizeOfDT + 1 slots. unitFinder
		' passes Count - 1 to get exactly one slot per item.
		Dim dtArry(arrySizeOfDT) As DataTable
		Dim i As Integer
		Dim retArry() As DataTable
		Dim item As String
		Dim myDataBase As New dbConnector(visualrulesdbpath)
		Try
			i = 0
			For Each item In lstBox.Items
				'fresh start for each item; variables need to be zeroed out
				singleQryID.Clear()
				' An item such as "A + B" is treated as a sum, and the IDs of all its summands are
				' fetched together into one DataTable.
				If (item.IndexOf("+") > 0) Then
					singleQryID = getAllSummandsQryID(item, sqlHash)
					dtArry(i) = myDataBase.connectToDB(singleQryID, rulesTableName, "qryID")
				Else
					singleQryID = addItemsQryIDToMyQryID(item, singleQryID, sqlHash)
					dtArry(i) = myDataBase.connectToDB(singleQryID, rulesTableName, "qryID")
					singleQryID.Clear()
				End If
				i += 1
			Next
			retArry = dtArry
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "From frmPage1::getQueries()")
		End Try

		Return retArry
	End Function
	''' <summary>
	''' Keeps prompting for an alias until it is at most 40 characters long, offering "Total" as the
	''' default. Aliases that are short enough pass unchanged.
	''' </summary>
	Private Function getColNames(ByVal listOfItems As ArrayList) As ArrayList
		Dim curAlias As String
		Dim retArry As New ArrayList
		For Each curAlias In listOfItems
			While (curAlias.Length > 40)
				curAlias = InputBox(curAlias.ToString & vbCrLf & "is too big of an alias name; Please rename it with a meaning full less than 40 character word", "Too long of an alias name for SQL-Select clause", "Total")
			End While
			retArry.Add(curAlias)
		Next
		Return retArry
	End Function
	''' <summary>
	''' Splits on "+" and gathers the IDs of every summand. Surrounding spaces are trimmed in
	''' addItemsQryIDToMyQryID. On an exception, it shows a message box and returns Nothing.
	''' </summary>
	Private Function getAllSummandsQryID(ByVal str As String, ByVal sqlHash As Hashtable) As ArrayList
		Dim totalsOfItem() As String
		Dim listDelimeter() As Char = New Char() {"+"c}
		Dim curItem As String
		Dim retArray As ArrayList
		Dim arrayOfQueryIDs As ArrayList
		Try
			totalsOfItem = New String(str.Split("+"c).Length) {}
			arrayOfQueryIDs = New ArrayList
			totalsOfItem = str.Split(listDelimeter)
			For Each curItem In totalsOfItem
				arrayOfQueryIDs = addItemsQryIDToMyQryID(curItem, arrayOfQueryIDs, sqlHash)
			Next
			retArray = arrayOfQueryIDs
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "From frmPage1::getAllSummands(string)")
		End Try
		Return retArray
	End Function
	''' <summary>
	''' Produces one select fragment per DataTable, in the same order as the input. A table with
	''' zero rows takes the "," branch.
	''' </summary>
	Private Function eachDTtoSingleArryOfSelects(ByVal itemDT As DataTable()) As ArrayList
		Dim dtPerItem As New DataTable
		Dim arrySQLSelects As New ArrayList
		Dim tempSQL As New SQLGenerator(visualrulesdbpath)
		For Each dtPerItem In itemDT
			If (dtPerItem.Rows.Count > 1) Then
				'for notes such as periodential; note: sum all problems (*) for a patient - list all problems
				arrySQLSelects.Add(tempSQL.createSQLSelect(dtPerItem, "+"))
			Else
				'for notes such as surgical history (many would equal to one) - list each surgical history data record in the db
				arrySQLSelects.Add(tempSQL.createSQLSelect(dtPerItem, ","))
			End If
		Next
		Return arrySQLSelects
	End Function
	''' <summary>
	''' colNames must have at least as many entries as arrySQLSelects, since entry i gives the alias
	''' for fragment i.
	''' </summary>
	Private Function arryOfSelectsToSingleSelect(ByVal arrySQLSelects As ArrayList, ByVal colNames As ArrayList) As String
		Dim curSQL As String
		Dim i As Integer
		Dim tempSQL As New SQLGenerator(visualrulesdbpath)
		Dim retSQL As String = ""
		Dim selectAlias As String
		For i = 0 To (arrySQLSelects.Count - 1)
			selectAlias = " As [" & colNames(i).ToString.Trim & "]"
			retSQL &= tempSQL.ifNotInStrAttachIt(retSQL, arrySQLSelects(i).ToString, "")
			retSQL = retSQL.Trim & selectAlias & ", "
			If (retSQL <> "") Then
				' Removes the first "Select" so that only the single "Select " added after the
				' loop remains. If the attached text were "Select a+b" with alias "Total", this
				' leaves " a+b As [Total], ".
				retSQL = retSQL.Remove(retSQL.IndexOf("Select"), "select".Length)
			End If
		Next
		retSQL = "Select " & tempSQL.removeLastDelim(retSQL, ",").Trim
		Return retSQL
	End Function
	''' <summary>
	''' May prompt the user for aliases through getColNames. On an exception, it shows a message box
	''' and the function returns Nothing.
	''' </summary>
	Private Function createSQLSelectFromDT(ByVal arrayOfDTforSelectedItems As DataTable(), ByVal listOfItems As ArrayList) As String
		Try
			Dim myDataBase As New dbConnector(visualrulesdbpath)
			Dim masterString As String = ""
			Dim dtArry As DataTable()
			dtArry = arrayOfDTforSelectedItems
			Dim colNames As New ArrayList
			colNames = getColNames(listOfItems)
			Dim arrySQLSelects As New ArrayList
			arrySQLSelects = eachDTtoSingleArryOfSelects(dtArry)
			masterString &= arryOfSelectsToSingleSelect(arrySQLSelects, colNames)
			Return masterString
		Catch Ex As Exception
			MsgBox(Ex.Message, MsgBoxStyle.Critical, "frmPoolsGUI::createSQLSelectFromDT(dt())")
		End Try

	End Function
	''' <summary>
	''' Builds a one-column select from the x-axis DataTable. xAxisTitle is used as the alias as
	''' given, without the length prompt of getColNames.
	''' </summary>
	Private Function createSQLSelectForXAxisValue(ByVal xAxisTitle As String, ByVal rulesTableName As String, ByVal sqlHash As Hashtable) As String
		Try
			Dim masterString As String = ""
			Dim dtArry(0) As DataTable
			dtArry(0) = getXAxisVar(sqlHash, rulesTableName)
			Dim listOfItems As New ArrayList
			listOfItems.Add(xAxisTitle)
			Dim arrySQLSelects As New ArrayList
			arrySQLSelects = eachDTtoSingleArryOfSelects(dtArry)
			masterString &= arryOfSelectsToSingleSelect(arrySQLSelects, listOfItems)
			Return masterString
		Catch Ex As Exception
			MsgBox(Ex.Message, MsgBoxStyle.Critical, "frmPoolsGUI::createSQLSelectForXAxisValue(string)")
		End Try
	End Function
	''' <summary>
	''' Any clauseString other than the five handled leaves curClause unassigned, so Nothing is
	''' returned.
	''' </summary>
	Private Function getSQLClause(ByVal clauseString As String, ByVal dt As DataTable) As String
		Dim tempSQL As New SQLGenerator(visualrulesdbpath)
		Dim curClause As String
		Select Case clauseString
			Case "From"
				curClause = tempSQL.createSQLFrom(dt)
			Case "Where"
				curClause = tempSQL.createSQLWhere(dt)
			Case "Having"
				curClause = tempSQL.createSQLHaving(dt)
			Case "Group By"
				curClause = tempSQL.createSQLGroupBy(dt)
			Case "Order By"
				curClause = tempSQL.createSQLOrderBy(dt)
		End Select
		Return curClause
	End Function
	''' <summary>
	''' Generic version of the comma-delimited merge, with the delimiter passed in as delim.
	''' </summary>
	Private Function allDTsToSingleClause(ByVal clauseString As String, ByVal itemDT As DataTable(), ByVal delim As String) As String
		Dim arrySqlWhr As ArrayList
		arrySqlWhr = New ArrayList
		Dim curDT As DataTable
		Dim tempSQL As New SQLGenerator(visualrulesdbpath)
		Dim retSql As String = ""
		Dim curSQL As String = ""
		For Each curDT In itemDT
			curSQL = getSQLClause(clauseString, curDT)
			' For "From", the clause of the first DataTable is returned immediately, and the rest
			' are ignored. An empty array falls through and returns "".
			If (clauseString = "From") Then
				Return curSQL
			End If
			If (curSQL <> "") Then
				curSQL = curSQL.Remove(curSQL.IndexOf(clauseString), clauseString.Length)
				If (tempSQL.notAlreadyInString(retSql, curSQL) = True Or tempSQL.notAlreadyInString(curSQL, retSql) = True) Then
					retSql &= curSQL & delim
				End If
				retSql &= tempSQL.ifNotInStrAttachIt(retSql.Remove(retSql.LastIndexOf(delim), 1), curSQL, delim)
			End If
		Next curDT
		If (retSql <> "") Then
			retSql = clauseString & " " & tempSQL.removeLastDelim(retSql, delim)
		End If
		Return retSql
	End Function
	''' <summary>
	''' The result has dt.Length + 1 slots. Slot 0 holds the x-axis table and slots 1 to n hold the
	''' copyRows result for each input, so 2 inputs give 3 tables.
	''' </summary>
	Private Function addXAxisInfoToDT(ByVal dt As DataTable(), ByVal rulesTableName As String, ByVal sqlHash As Hashtable) As DataTable()
		Dim retArray(dt.Length) As DataTable
		retArray.SetValue(getXAxisVar(sqlHash, rulesTableName), 0)
		Dim makeDtobj As New dtMaker
		Dim i As Integer
		For i = 1 To dt.Length
			retArray.SetValue(makeDtobj.copyRows(dt(i - 1)), i)
		Next i
		Return retArray
	End Function
	''' <summary>
	''' Rows with qryName "xAxisTitle" are moved to the front. For example, rows mg, xAxisTitle
	''' days, ml give "mg, ", then "days, mg, ", then "days, mg, ml, ", and finally "days, mg, ml".
	''' With no rows, temp is never assigned and Nothing is returned.
	''' </summary>
	Private Function fromDTUnitToSingleString(ByVal dt As DataTable, ByVal delim As String) As String
		Dim retString As String = ""
		Dim i As Integer
		Dim temp As String
		For i = 0 To (dt.Rows.Count - 1)
			If (dt.Rows(i)("qryName").ToString = "xAxisTitle") Then
				temp = dt.Rows(i)("unit").ToString & ", " & temp
			Else
				temp &= dt.Rows(i)("unit").ToString & delim
			End If

		Next
		If (temp <> "") Then
			temp = temp.Remove(temp.LastIndexOf(delim), delim.Length).Trim
		End If
		Return temp
	End Function
	''' <summary>
	''' Because addXAxisInfoToDT runs first, outside the Try, the x-axis units lead the result, such
	''' as "days, mg, ml", and errors in that step reach the caller. A caught exception returns
	''' Nothing.
	''' </summary>
	Private Function getUnits(ByVal dtList As DataTable(), ByVal sqlHash As Hashtable, ByVal rulesTableName As String) As String
		Dim curDT As New DataTable
		Dim retStr As String
		Dim curStr As String = ""
		Dim delim As String = ", "
		dtList = addXAxisInfoToDT(dtList, rulesTableName, sqlHash)
		Try
			For Each curDT In dtList
				curStr &= fromDTUnitToSingleString(curDT, delim) & delim
			Next curDT
			If (curStr <> "") Then
				curStr = curStr.Remove(curStr.LastIndexOf(delim), delim.Length).Trim
			End If
			retStr = curStr
		Catch ex As Exception
			MsgBox(ex.Message, MsgBoxStyle.Critical, "Error: frmPoolsGUI::getUnits(datatable())")
		End Try

		Return retStr
	End Function
	''' <summary>
	''' Returns True when every comma-separated piece from index 1 onward matches piece 1 after
	''' trimming. Piece 0 is not compared. For example, "days, mg, ml" gives False.
	''' </summary>
	Public Shared Function validateQuery(ByVal str As String) As Boolean
		Dim arrayOfItems As Array
		Dim first As String = ""
		Dim i As Integer
		Dim listDelimeter() As Char = New Char() {","c}

		' Drops a comma that is second to last, such as the one in a trailing ", ", so the split
		' does not produce a final piece that is empty or a lone space.
		If (str.LastIndexOf(",") >= 0 AndAlso str.LastIndexOf(",") = str.Length - 2) Then
			str = str.Remove(str.LastIndexOf(","), ",".Length)
		End If

		arrayOfItems = str.Split(listDelimeter)
		' A single piece, with no commas at all, always counts as valid.
		If (arrayOfItems.Length > 1) Then
			first = arrayOfItems.GetValue(1).ToString
			For i = 1 To arrayOfItems.Length - 1
				If (first.Trim <> arrayOfItems.GetValue(i).ToString.Trim) Then
					Return False
				End If
			Next
		End If
		Return True

	End Function
	''' <summary>
	''' An empty list box gives an upper bound of -1, which creates a zero-length array, so only the
	''' x-axis units are returned.
	''' </summary>
	Public Shared Function unitFinder(ByVal lstbox As ListBox, ByVal rulesTableName As String, ByVal sqlHash As Hashtable) As String
		Dim dtArrayOfSelected() As DataTable
		Dim myObj As New sqlPacker
		dtArrayOfSelected = myObj.getDTforSelectedItems(lstbox.Items.Count - 1, lstbox, rulesTableName, sqlHash)
		If (dtArrayOfSelected Is Nothing) Then
			Return Nothing
		End If
		Return myObj.getUnits(dtArrayOfSelected, sqlHash, rulesTableName)
	End Function
End Class
