Imports Welvevik.VB.Comments

''' <summary>
''' Column positions in the image tables are fixed by the code below: sets are (ID, Name) and
''' set values are (SetID, position, ValueID), so the destination layouts must keep that order.
''' </summary>
Public Class classifiers
#Region "_pre, _post Consts, they are used to refer to tbl_pre, tbl_post (or other filters) in Post DB"

    '************************************************************************************************
    'POST Version
    'This region defines constants used to refer to the pre processor DB tables, table names in Pre DB Format
    '*************************************************************************************************


    Private Const _PRE_CLASSIFIERS As String = "tblClassifiers"
    Private Const _PRE_SUBCLASSIFIERS As String = "tblClassifierValues"
    Private Const _PRE_CLASSIFIERSETS As String = "tblClassifierSets"
    Private Const _PRE_CLASSIFIERSETINDICATORS As String = "tblClassifierSetValues"

    Private Const _POST_CLASSIFIERS As String = "tblUserDefdClasses"
    Private Const _POST_SUBCLASSIFIERS As String = "tblUserDefdSubclasses"
    Private Const _POST_CLASSIFIERSETS As String = "tblUserDefdClassSets"
    Private Const _POST_CLASSIFIERSETINDICATORS As String = "tblUserDefdClassSetValues"


#End Region

    ''' <summary>
    ''' Holds the row count of the source classifier table; it decides how many consecutive
    ''' record fields are read as value IDs.
    ''' </summary>
    Private _TotalNumberOfClassifiers As Integer

    Private _pre_tblClassifiers As New DataTable
    Private _pre_tblClassifierValues As New DataTable
    Private _pre_tblClassifierSets As New DataTable
    Private _pre_tblClassifierSetValues As New DataTable

    Private _imageOf_post_tblClassifiers As New DataTable
    Private _imageOf_post_tblClassifierValues As New DataTable
    Private _imageOf_post_tblClassifierSets As New DataTable
    Private _imageOf_post_tblClassifierSetValues As New DataTable

    Private _post_ClassColNames As New ArrayList
    Private _post_ClassValColNames As New ArrayList
    Private _post_ClassSetColNames As New ArrayList
    Private _post_ClassSetValColNames As New ArrayList

    Private _postDB As DestDB
    Private _preDB As PreProcessorDB

    Private _newClassifiersFound As Boolean


    Public ReadOnly Property GetNumberOfClassifiers() As Integer
        Get
            GetNumberOfClassifiers = _TotalNumberOfClassifiers
        End Get
    End Property

    Public ReadOnly Property GetPostClassSetsTable() As DataTable
        Get
            GetPostClassSetsTable = _imageOf_post_tblClassifierSets
        End Get
    End Property


    Public ReadOnly Property GetPostClassSetValuesTable() As DataTable
        Get
            GetPostClassSetValuesTable = _imageOf_post_tblClassifierSetValues
        End Get
    End Property
    Private Sub PopulatePREDBClassifierTables()
        Dim preClassifierTables As New DataSet
        Dim listOfTables As New ArrayList

        listOfTables.Add(_PRE_CLASSIFIERS)
        listOfTables.Add(_PRE_SUBCLASSIFIERS)
        listOfTables.Add(_PRE_CLASSIFIERSETS)
        listOfTables.Add(_PRE_CLASSIFIERSETINDICATORS)
        preClassifierTables = _preDB.GetSpecifiedTables(listOfTables)

        _pre_tblClassifiers = preClassifierTables.Tables(_PRE_CLASSIFIERS)
        _pre_tblClassifierValues = preClassifierTables.Tables(_PRE_SUBCLASSIFIERS)
        _pre_tblClassifierSets = preClassifierTables.Tables(_PRE_CLASSIFIERSETS)
        _pre_tblClassifierSetValues = preClassifierTables.Tables(_PRE_CLASSIFIERSETINDICATORS)
    End Sub
    Private Sub PopulatePostDBClassifierTables()
        Dim post_ClassifierSchemas As New DataSet
        post_ClassifierSchemas = _postDB.GetSchemaOfAllTablesInPostDBTemplate


        _imageOf_post_tblClassifiers = post_ClassifierSchemas.Tables(_POST_CLASSIFIERS)
        ' The "imageOf" prefix separates these in-memory copies from the destination tables;
        ' the insert routines name their destination tables literally, so the prefix never
        ' reaches their SQL.
        _imageOf_post_tblClassifiers.TableName = "imageOf" & _imageOf_post_tblClassifiers.TableName

        _imageOf_post_tblClassifierValues = post_ClassifierSchemas.Tables(_POST_SUBCLASSIFIERS)
        _imageOf_post_tblClassifierValues.TableName = "imageOf" & _imageOf_post_tblClassifierValues.TableName

        _imageOf_post_tblClassifierSets = post_ClassifierSchemas.Tables(_POST_CLASSIFIERSETS)
        _imageOf_post_tblClassifierSets.TableName = "imageOf" & _imageOf_post_tblClassifierSets.TableName

        _imageOf_post_tblClassifierSetValues = post_ClassifierSchemas.Tables(_POST_CLASSIFIERSETINDICATORS)
        _imageOf_post_tblClassifierSetValues.TableName = "imageOf" & _imageOf_post_tblClassifierSetValues.TableName

    End Sub
    Private Sub PopulateListOfColNames()
        Dim colnames As New ArrayList
        Dim colCtr As Integer

        For colCtr = 0 To _imageOf_post_tblClassifiers.Columns.Count - 1
            colnames.Add(colCtr)
        Next
    End Sub

    Public Sub New(ByVal inputDBObject As PreProcessorDB, ByVal postDBObject As DestDB)
        'this constructpr initlaizes everything to start reading classifers out of the pre- and post DB.

        _preDB = inputDBObject
        ' Every record is parsed with this count, so the source classifier table must not
        ' change while this object is in use.
        _TotalNumberOfClassifiers = _preDB.GetSpecifiedTable(_PRE_CLASSIFIERS).Rows.Count
        _postDB = postDBObject
        _newClassifiersFound = False
        ' The connections above must be assigned first, because both populate routines read
        ' through them.
        PopulatePREDBClassifierTables()

        PopulatePostDBClassifierTables()
        PopulateListOfColNames()

    End Sub
    <VBXmlComment("provide PostDB with the new classifierSet (this involves updating the tables involved in defining a classifier set;For June2003 Version, this includes: tblUserDefdClasses, tblUserDefdSubClasses, tblUserDefdClassSets, tblUserDefdClassSetValues"), _
     VBXC_Param("classifierSet", "A string represeinting a classifierSet"), _
     VBXC_Param("delim", "This is the Char that separates Classifier values in Param1; Eg, in string 'Value1,Value2' comma (',') is the delim whereas , in string 'value1, value2' comma and a space (', ') is the delim")> _
    Private Function WriteNewClassifierSetToPostDB(ByVal classifierSet As String, ByVal delim As String, ByVal classifierSetID As Integer) As Integer
        Dim tempView As DataView
        Dim tempRow() As Object

        tempView = New DataView(_imageOf_post_tblClassifierSets)
        tempView.Sort = "UserDefdClassSetID"

        ReDim tempRow(_imageOf_post_tblClassifierSets.Columns.Count - 1)
        ' Only the ID and name are filled; every other column of the new row stays empty.
        tempRow(0) = classifierSetID
        tempRow(1) = classifierSet
        _imageOf_post_tblClassifierSets.Rows.Add(tempRow)

    End Function
    Private Sub WriteNewClassifierSetValuesToPostDB(ByVal classifierSetID As Integer, ByVal listOfClassifierValueIDs As ArrayList)
        'this assumes the tblUserDefdSubClasses are already updated

        Dim tempRow() As Object
        Dim c As Integer
        Dim value As Integer


        ReDim tempRow(_imageOf_post_tblClassifierSetValues.Columns.Count - 1)

        ' One row per classifier; the position is 1-based and matches the ClassifierID used
        ' when the set name was built.
        For c = 0 To listOfClassifierValueIDs.Count - 1
            tempRow.SetValue(classifierSetID, 0)
            tempRow.SetValue(c + 1, 1)
            value = CInt(listOfClassifierValueIDs(c))
            ' A value ID of -99 is stored as 1.
            If value = -99 Then
                value = 1
            End If
            tempRow.SetValue(value, 2)
            ' Rows.Add copies the array's values into a new row, so reusing tempRow across
            ' iterations does not alter rows already added.
            _imageOf_post_tblClassifierSetValues.Rows.Add(tempRow)
        Next

    End Sub
    <VBXmlComment("insert a new row to tblUserDefdSubClasses: classifierID, classifierValueID, Name;"), _
     VBXC_Param("classifierValueID", "This is the ID of the classifier (not subclassifier)"), _
     VBXC_Param("subClassifierValueID", "ID of the subclassifier (it identifies a subclassifier)"), _
     VBXC_Param("name", "Name of the subclassifier whose ID is given in Param2")> _
    Private Function WriteNewClassifierValueIDToPostDB(ByVal classifierValueID As Integer, ByVal subClassifierValueID As String, ByVal name As String) As Integer

        Dim tempRow() As Object

        ReDim tempRow(_imageOf_post_tblClassifierValues.Columns.Count - 1)
        tempRow(0) = classifierValueID
        tempRow(1) = subClassifierValueID
        tempRow(2) = name
        _imageOf_post_tblClassifierValues.Rows.Add(tempRow)
    End Function


    Private Function updatePreClassifierAndGetNewSetID(ByVal classifierSet As String) As Integer

        Dim tempRow() As Object

        ' A new ID is the current maximum plus one; if the largest ClassifierSetID is 41, the
        ' new set gets 42. MAX over no rows gives DBNull, so the first set of an empty table gets 1.
        Dim maxIDValue As Object = _pre_tblClassifierSets.Compute("MAX(ClassifierSetID)", "")
        Dim newIDValue As Integer = If(IsDBNull(maxIDValue), 0, CInt(maxIDValue)) + 1

        ReDim tempRow(_pre_tblClassifierSets.Columns.Count - 1)
        tempRow.SetValue(newIDValue, 0)
        ' Kept with single quotes, as the input DB's names are, so GetClassifierSetID finds it.
        tempRow.SetValue(classifierSet.Replace("''", "'"), 1)
        ' The set is added to the source image too, so later records with the same combination
        ' in this run find it and reuse the ID instead of creating another.
        _pre_tblClassifierSets.Rows.Add(tempRow)


        Return newIDValue
    End Function

    Private Sub UpdateDBTable(ByVal tableToBeUpdated As DataTable, ByVal connection As OleDb.OleDbConnection)
        Dim rowCtr, colCtr As Integer
        Dim insertSQL, insertCols, insertVals As String
        Dim dbUpdateCommand As OleDb.OleDbCommand

        dbUpdateCommand = New OleDb.OleDbCommand(insertSQL, _postDB.getConnection)

        insertSQL = "INSERT INTO "
        For rowCtr = 0 To tableToBeUpdated.Rows.Count - 1
            insertCols = ""
            insertVals = ""
            For colCtr = 0 To tableToBeUpdated.Columns.Count - 1
                insertCols = insertCols & tableToBeUpdated.Columns(colCtr).ColumnName.ToString & ", "
                If TypeOf tableToBeUpdated.Rows(rowCtr).Item(colCtr) Is String Then
                    ' Doubling single quotes keeps a value from ending the SQL string literal
                    ' early.
                    insertVals = insertVals & "'" & tableToBeUpdated.Rows(rowCtr).Item(colCtr).ToString.Replace("'", "''") & "', "
                Else
                    ' Values that are neither String nor Integer add no text to the VALUES
                    ' list.
                    If TypeOf tableToBeUpdated.Rows(rowCtr).Item(colCtr) Is Integer Then
                        insertVals = insertVals & tableToBeUpdated.Rows(rowCtr).Item(colCtr).ToString & ", "
                    End If
                End If
            Next
            ' Both lists end in ", " from the loop; the Remove calls drop that trailing
            ' separator, turning "Name, ID, " into "Name, ID".
            insertSQL = "INSERT INTO " & tableToBeUpdated.TableName & "(" & insertCols.Remove(insertCols.LastIndexOf(","), 2) & ") VALUES (" & insertVals.Remove(insertVals.LastIndexOf(", "), 2) & ")"
            dbUpdateCommand = New OleDb.OleDbCommand(insertSQL, _postDB.getConnection)
            dbUpdateCommand.ExecuteNonQuery()
        Next

    End Sub

    Private Sub UpdateTBLClassifiersets(ByVal cn As System.Data.OleDb.OleDbConnection)
        Dim rowCtr As Integer
        Dim insertSQL, insertVals As String
        Dim dbUpdateCommand As OleDb.OleDbCommand

        'tblUserDefdClassSets(UserDefdClassSetID, Name)
        For rowCtr = 0 To _imageOf_post_tblClassifierSets.Rows.Count - 1
            insertSQL = "INSERT INTO tblUserDefdClassSets(UserDefdClassSetID, Name) VALUES("

            insertVals = CInt(_imageOf_post_tblClassifierSets.Rows(rowCtr).Item(0)) & ", "
            ' The name is inserted without further escaping because its quotes were already
            ' doubled when the set name was built; escaping here again would double them
            ' twice.
            insertVals = insertVals & "'" & _imageOf_post_tblClassifierSets.Rows(rowCtr).Item(1).ToString & "')"

            insertSQL = insertSQL & insertVals
            dbUpdateCommand = New OleDb.OleDbCommand(insertSQL, cn)
            dbUpdateCommand.ExecuteNonQuery()

        Next
    End Sub


    Private Sub UpdateTBLClassifierSetValues(ByVal cn As System.Data.OleDb.OleDbConnection)
        Dim rowCtr As Integer
        Dim insertSQL, insertVals As String
        Dim dbUpdateCommand As OleDb.OleDbCommand

        ' tblUserDefdClassSetValues (UserDefdClassSetID, UserDefdClassID, UserDefdSubclassID)
        For rowCtr = 0 To _imageOf_post_tblClassifierSetValues.Rows.Count - 1
            insertSQL = "INSERT INTO tblUserDefdClassSetValues(UserDefdClassSetID, UserDefdClassID, UserDefdSubclassID) VALUES("

            insertVals = CInt(_imageOf_post_tblClassifierSetValues.Rows(rowCtr).Item(0)) & ", "
            insertVals = insertVals & CInt(_imageOf_post_tblClassifierSetValues.Rows(rowCtr).Item(1)) & ", "
            ' All three columns are written as integers.
            insertVals = insertVals & CInt(_imageOf_post_tblClassifierSetValues.Rows(rowCtr).Item(2)) & ")"

            insertSQL = insertSQL & insertVals
            dbUpdateCommand = New OleDb.OleDbCommand(insertSQL, cn)
            dbUpdateCommand.ExecuteNonQuery()

        Next
    End Sub

    Public Sub commitClassifiersToPostDB()

        ' Without new sets nothing is opened or written.
        If _newClassifiersFound = True Then
            _postDB.ConnectDB(_postDB.ConnectionString)
            Try
                ' Sets go in before the set-value rows, which refer to them by UserDefdClassSetID.
                UpdateTBLClassifiersets(_postDB.getConnection)
                UpdateTBLClassifierSetValues(_postDB.getConnection)
            Finally
                _postDB.DisConnectDB()
            End Try

            ' The images are emptied after writing so the next commit inserts only sets found
            ' since then; the source image keeps them so IDs keep increasing.
            _imageOf_post_tblClassifierSets.Clear()
            _imageOf_post_tblClassifierSetValues.Clear()

            _newClassifiersFound = False
        End If

    End Sub


    <VBXC_Param("listOfClassifierValueIDs", "Set of valueIDs that represent a unique classifier set"), _
     VBXmlComment("Get the string of the classifier Set represented by the classifierValueIDs stored in Param1")> _
    Private Function TurnClassifierValueIDsToClassifierSets(ByVal listOfClassifierValueIDs As ArrayList) As String
        Dim i As Integer
        Dim classifierSet As String = ""
        Dim tempSet As String
        Dim SQL As String
        Dim dr() As DataRow

        ' Position i in the list stands for ClassifierID i + 1, so the IDs must be in
        ' classifier order. For IDs {3, 7}, the lookups are ClassifierID 1 with value 3 and
        ' ClassifierID 2 with value 7; with names "Red" and "Large" the set becomes
        ' "Red,Large".
        For i = 0 To listOfClassifierValueIDs.Count - 1

            'For every item in listOfClassifierValueIDs, lookup to see whether the name of the ClassifierValue is in sourceDB
            SQL = "ClassifierID = " & i + 1 & " And ClassifierValueID = " & listOfClassifierValueIDs(i).ToString
            dr = _pre_tblClassifierValues.Select(SQL)

            'there are two different types of exceptions potentially fielded depending on whether a value is missing in the SOURCEDB or if there are multiple records returned;
            'the classifier/sub-classifier (value) must be unique
            If dr.Length > 1 Then
                ' A classifier and value pair must match at most one source row.
                Throw New System.Exception(StringUtilities.GetStringResource("PostLoaderError15"))
            End If

            'if the value is not found in SOURCEDB, place a query mark
            'another way of doing this is to flag an exception; I choose the query way.
            If dr.Length <= 0 Then
                ' A missing value still produces a set, named with "?" in that position.
                WriteNewClassifierValueIDToPostDB(i + 1, listOfClassifierValueIDs(i).ToString, "?")
                tempSet = "?"
            Else
                tempSet = CType(dr.GetValue(0), DataRow)("Name").ToString
            End If

            'need to add a caveat here; If value is enclosed by comma - it doesn't work that way in SQL strings
            'so we need to replace all ' with '' before recording the string in POSTDB
            If tempSet.Contains("'") Then
                classifierSet = classifierSet & tempSet.Replace("'", "''") & ","
            Else
                classifierSet = classifierSet & tempSet & ","
            End If
        Next

        ' Drops the trailing comma. The list must not be empty: with no comma LastIndexOf
        ' returns -1 and Remove(-1, 1) throws.
        classifierSet = classifierSet.Remove(classifierSet.LastIndexOf(","), 1)

        TurnClassifierValueIDsToClassifierSets = classifierSet
    End Function
    <VBXC_Param("FirstIndexOfClassifierField", "The index of the first field in the record that contains classifierValueID... since the IDs are all in consecutive fields, knowing the first field will help in parsing the rest of the classifierValueIDs as well"), _
     VBXmlComment("Parse a record for fields that contain classifier related records and return an arraylist containing all the classifierValueIDs read from this record"), _
     VBXC_Param("offSet", "Optional; set it only if you know what you're doing..."), _
     VBXC_Param("record", "An array containing data a range of which contains classifierValueIDs")> _
    Private Function GetListOfClassifierValueIDs(ByVal record() As Object, ByVal firstIndexOfClassifierField As Integer, Optional ByVal offSet As Integer = 0) As ArrayList
        Dim indx As Integer
        Dim listOfClassifierValueIDs As New ArrayList
        ' firstIndexOfClassifierField identifies the index of the first Column in dataRecord that contains classifierValueIDs; _TotalNumberOfClassifiers identifies the number of classifier Columns in dataRecord that represent classifierValueIDs;
        '     Therfore adding the above two, minus one gives the last index of the dataRecord that has a classifierValueIDs

        For indx = firstIndexOfClassifierField + offSet To (_TotalNumberOfClassifiers + firstIndexOfClassifierField + offSet) - 1
            listOfClassifierValueIDs.Add(record(indx))
        Next
        'For the time being, this function only returns a set of classifierValueIDs being read from dataRecord
        Return listOfClassifierValueIDs

    End Function


    <VBXC_Param("listofclassifiervalueids", "listOfValueIDs that form a classifierSet. Note: Order of valueIDs are important (to see what this means understand exactly how the valueIDs and setIDs are related!!"), _
     VBXmlComment("Get the classifierSetID that corresponds to the given list of classifierValueIDs. Note: Order of valueIDs are important (to see what this means understand exactly how the valueIDs and setIDs are related!!")> _
    Public Function GetClassifierSetID(ByVal dataRecord() As Object, ByVal firstIndexOfClassifierField As Integer, Optional ByVal offSet As Integer = 0) As Integer
        Dim classifierSet As String
        Dim classifierSetID As Integer
        Static numOfClassifiers As Integer
        Dim classifierArrayList As ArrayList
        Dim foundRows() As DataRow
        Dim SQLstatement As String
        'TurnClassifierValuesIntoClassifierSets() firstindexOfClassifierField would be the first index PER DB Post Version

        'populate classifierArrayList
        classifierArrayList = GetListOfClassifierValueIDs(dataRecord, firstIndexOfClassifierField, offSet)

        'turn the collection of valueIDs stored in ClassifierArrayList into a classifierSet
        classifierSet = TurnClassifierValueIDsToClassifierSets(classifierArrayList)

        'Using this new classifierSet, determine whether it has been previously defined; Query pre_tblClassifierSets to look for it.
        SQLstatement = "Name = '" & classifierSet & "'"
        ' Sets are matched by their full name, so two records share an ID only when every
        ' classifier resolves to the same names in the same order.
        foundRows = _pre_tblClassifierSets.Select(SQLstatement)

        If foundRows.Length <= 0 Then
            'if it's not defined earlier, add it to user_DefdClassifierSet and Update Pre to reflect this change so that historical matches will use it
            classifierSetID = updatePreClassifierAndGetNewSetID(classifierSet)

            'define new classifier value for POSTDB and update POSTDB
            WriteNewClassifierSetToPostDB(classifierSet, ",", classifierSetID)
            ' The record's value IDs are stored as read, alongside the set row added just
            ' above.
            WriteNewClassifierSetValuesToPostDB(classifierSetID, classifierArrayList)
            ' Marks that the next commit has rows to insert.
            _newClassifiersFound = True

        Else
            ' if it's already defined, returnt the classifierSetID
            If foundRows.Length > 1 Then
                ' A name matching more than one set means the source table is inconsistent, so
                ' no ID is picked.
                Throw New System.Exception(String.Format(StringUtilities.GetStringResource("PostLoaderError16"), classifierSet))
            Else
                classifierSetID = CInt(CType(foundRows.GetValue(0), DataRow)("ClassifierSetID"))
            End If
        End If

        numOfClassifiers = numOfClassifiers + 1

        Return classifierSetID

    End Function


End Class
