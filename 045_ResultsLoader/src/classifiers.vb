' Turns each data record's run of classifier value IDs into a classifier-set ID, creating new sets
' when a combination has not been seen. The constructor loads four classifier tables from the
' preprocessor database and schema copies of four post-database tables. GetClassifierSetID reads
' the value IDs, builds a comma-joined name from value names in the pre value table, and looks it
' up among the pre sets. A miss assigns the next ID, adds it to the pre sets table and queues set
' and set-value rows in the post copies. commitClassifiersToPostDB later inserts those queued rows
' and empties the queues.
Option Strict On
Option Explicit On

Imports System
Imports System.Data
Imports System.Data.Odbc

Public Class classifiers

    'this class is capable of manipulating classifier tables from the preProcessDB and the post_QAW_DB.
    'currently the class checks for class sets in the pre_DB, if they are not already defined, new class 
    'records are written to the post_DB. Note Sets are made up of classifiers...

    ' Private member variables
    Private Const _PRE_CLASSIFIERS As String = "tblClassifiers"
    Private Const _PRE_SUBCLASSIFIERS As String = "tblClassifierValues"
    Private Const _PRE_CLASSIFIERSETS As String = "tblClassifierSets"
    Private Const _PRE_CLASSIFIERSETINDICATORS As String = "tblClassifierSetValues"

    ''' <summary>
    ''' Post-database table names used to pick tables out of the template schema; the insert SQL
    ''' below names the set and set-value tables directly rather than through these constants.
    ''' </summary>
    Private Const _POST_CLASSIFIERS As String = "tblUserDefdClasses"
    Private Const _POST_SUBCLASSIFIERS As String = "tblUserDefdSubclasses"
    Private Const _POST_CLASSIFIERSETS As String = "tblUserDefdClassSets"
    Private Const _POST_CLASSIFIERSETINDICATORS As String = "tblUserDefdClassSetValues"

    ''' <summary>
    ''' Row count of the pre classifiers table; it fixes how many consecutive record fields form one
    ''' combination, and position i in that run is matched against ClassifierID i+1.
    ''' </summary>
    Private _TotalNumberOfClassifiers As Integer
    Private _pre_tblClassifiers As New DataTable
    Private _pre_tblClassifierValues As New DataTable
    Private _pre_tblClassifierSets As New DataTable
    Private _pre_tblClassifierSetValues As New DataTable
    ''' <summary>
    ''' Placeholders until PopulatePostDBClassifierTables replaces them with template tables; the
    ''' set and set-value images then serve as queues of rows awaiting commitClassifiersToPostDB.
    ''' </summary>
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
    ''' <summary>
    ''' Raised when GetClassifierSetID creates a set and lowered after a successful commit, so
    ''' commitClassifiersToPostDB skips the database when nothing is queued.
    ''' </summary>
    Private _newClassifiersFound As Boolean

    Public ReadOnly Property GetNumberOfClassifiers() As Integer
        'This is a read-only property
        'It allows calling classes to get the number of classifier tables in the pre_db.
        Get
            Return _TotalNumberOfClassifiers
        End Get
    End Property

    ''' <summary>
    ''' Returns the live table, so a caller sees rows queued since the last commit and sees it
    ''' emptied when the commit clears it.
    ''' </summary>
    Public ReadOnly Property GetPostClassSetsTable() As DataTable
        'This is a read-only property
        'It allows calling classes to get the image of the post_classifierSets DataTable
        Get
            Return _imageOf_post_tblClassifierSets
        End Get
    End Property

    Public ReadOnly Property GetPostClassSetValuesTable() As DataTable
        'This is a read-only property
        'It allows calling classes to get the image of the post_classifierSeValuestTable
        Get
            Return _imageOf_post_tblClassifierSetValues
        End Get
    End Property


    Private Sub PopulatePREDBClassifierTables()
        ' Private member function
        Dim A_PRE_DataSet As New DataSet
        Dim PRE_ListOfDesiredTables As New ArrayList
        PRE_ListOfDesiredTables.Add(_PRE_CLASSIFIERS)
        PRE_ListOfDesiredTables.Add(_PRE_SUBCLASSIFIERS)
        PRE_ListOfDesiredTables.Add(_PRE_CLASSIFIERSETS)
        PRE_ListOfDesiredTables.Add(_PRE_CLASSIFIERSETINDICATORS)

        ' All four tables come back in one DataSet; each is then picked out by the same name that
        ' was requested, so GetSpecifiedTables must keep those names.
        A_PRE_DataSet = _preDB.GetSpecifiedTables(PRE_ListOfDesiredTables)
        _pre_tblClassifiers = A_PRE_DataSet.Tables(_PRE_CLASSIFIERS)
        _pre_tblClassifierValues = A_PRE_DataSet.Tables(_PRE_SUBCLASSIFIERS)
        _pre_tblClassifierSets = A_PRE_DataSet.Tables(_PRE_CLASSIFIERSETS)
        _pre_tblClassifierSetValues = A_PRE_DataSet.Tables(_PRE_CLASSIFIERSETINDICATORS)

    End Sub

    Private Sub PopulatePostDBClassifierTables()
        ' Private member function
        'assumes that the post database was populated with a template structure
        Dim A_POST_DataSet As New DataSet

        A_POST_DataSet = _postDB.GetSchemaOfAllTablesInPostDBTemplate

        _imageOf_post_tblClassifiers = A_POST_DataSet.Tables(_POST_CLASSIFIERS)
        ' The prefix changes only the in-memory TableName; insert statements name the post tables
        ' in their own SQL text.
        _imageOf_post_tblClassifiers.TableName = "imageOf" & _imageOf_post_tblClassifiers.TableName
        _imageOf_post_tblClassifierValues = A_POST_DataSet.Tables(_POST_SUBCLASSIFIERS)
        _imageOf_post_tblClassifierValues.TableName = "imageOf" & _imageOf_post_tblClassifierValues.TableName
        _imageOf_post_tblClassifierSets = A_POST_DataSet.Tables(_POST_CLASSIFIERSETS)
        _imageOf_post_tblClassifierSets.TableName = "imageOf" & _imageOf_post_tblClassifierSets.TableName
        _imageOf_post_tblClassifierSetValues = A_POST_DataSet.Tables(_POST_CLASSIFIERSETINDICATORS)
        _imageOf_post_tblClassifierSetValues.TableName = "imageOf" & _imageOf_post_tblClassifierSetValues.TableName

    End Sub

    Private Sub PopulateListOfColNames()
        Dim colList As New ArrayList

        For index As Integer = 0 To _imageOf_post_tblClassifiers.Columns.Count - 1
            colList.Add(index)
        Next

    End Sub

    Public Sub New(ByVal inputDBObject As PreProcessorDB, ByVal postDBObject As DestDB)
        _preDB = inputDBObject
        ' Counted with its own query; for example 3 classifier rows mean each record contributes 3
        ' value IDs and every new set gets 3 set-value rows.
        _TotalNumberOfClassifiers = _preDB.GetSpecifiedTable(_PRE_CLASSIFIERS).Rows.Count
        _postDB = postDBObject
        _newClassifiersFound = False

        ' GetClassifierSetID reads the pre tables and writes into the post images, so both loads
        ' have to finish here before any record is processed.
        PopulatePREDBClassifierTables()
        PopulatePostDBClassifierTables()
        PopulateListOfColNames()

    End Sub

    Private Function WriteNewClassifierSetToPostDB(ByVal classifierSet As String, ByVal delim As String, ByVal classifierSetID As Integer) As Integer
        ' Private member function
        Dim A_DataView As New DataView(_imageOf_post_tblClassifierSets)
        A_DataView.Sort = "UserDefdClassSetID"

        ' Only columns 0 and 1 are filled (set ID, then set name), so the template table's column
        ' order must match; remaining columns are left empty.
        Dim s(_imageOf_post_tblClassifierSets.Columns.Count - 1) As Object
        s(0) = classifierSetID
        s(1) = classifierSet
        _imageOf_post_tblClassifierSets.Rows.Add(s)

    End Function

    Private Sub WriteNewClassifierSetValuesToPostDB(ByVal classifierSetID As Integer, ByVal listOfClassifierValueIDs As ArrayList)
        'Private member function
        Dim s(_imageOf_post_tblClassifierSetValues.Columns.Count - 1) As Object
        Dim classifierValueID As Integer
        ' Rows.Add copies the array's values into a new row, so one buffer is reused for every
        ' classifier.
        For Me_int As Integer = 0 To listOfClassifierValueIDs.Count - 1
            s.SetValue(classifierSetID, 0)
            ' Column 1 is the one-based classifier position; example: set 7 with IDs {2, -99, 5}
            ' queues (7, 1, 2), (7, 2, 1) and (7, 3, 5).
            s.SetValue(Me_int + 1, 1)

            classifierValueID = CType(listOfClassifierValueIDs(Me_int), Integer)  'classifierValueID = row just for improved readability
            ' Only the queued post row gets 1; the name lookup in
            ' TurnClassifierValueIDsToClassifierSets already ran with the original -99.
            If classifierValueID = -99 Then classifierValueID = 1

            s.SetValue(classifierValueID, 2)
            _imageOf_post_tblClassifierSetValues.Rows.Add(s)

        Next

    End Sub

    Private Function WriteNewClassifierValueIDToPostDB(ByVal classifierValueID As Integer, ByVal subClassifierValueID As String, ByVal name As String) As Integer
        'Private member function
        ' this type of table hasnt been fully implemented yet. Absent from xml schema
        Dim r(_imageOf_post_tblClassifierValues.Columns.Count - 1) As Object
        ' The first argument arrives as the zero-based position from
        ' TurnClassifierValueIDsToClassifierSets, not the one-based ClassifierID used in its
        ' Select filter.
        r(0) = classifierValueID
        r(1) = subClassifierValueID
        r(2) = name
        _imageOf_post_tblClassifierValues.Rows.Add(r)
    End Function


    Private Function updatePreClassifierAndGetNewSetID(ByVal classifierSet As String) As Integer
        'Private member function
        Dim maxClassifierSetID As Object = _pre_tblClassifierSets.Compute("MAX(ClassifierSetID)", "")
        Dim newClassifierSetID As Integer = If(IsDBNull(maxClassifierSetID), 0, CType(maxClassifierSetID, Integer)) + 1
        Dim s(_pre_tblClassifierSets.Columns.Count - 1) As Object
        s.SetValue(newClassifierSetID, 0)      ' Just for clairity of code, the 0th col in tblClassifierSets
        s.SetValue(classifierSet, 1)    ' Just for clairity of code, the 1th col in tblClassifierSets
        ' Adding the row here lets later records with the same name find this ID in
        ' GetClassifierSetID instead of creating a duplicate set.
        _pre_tblClassifierSets.Rows.Add(s)

        Return newClassifierSetID
    End Function

    Private Sub UpdateDBTable(ByVal tableToBeUpdated As DataTable, ByVal connection As OdbcConnection)
        Dim cmd As OdbcCommand
        Dim col As Integer
        Dim columns As String
        Dim values As String
        Dim row As Integer
        Dim setText As String

        cmd = New OdbcCommand(setText, _postDB.getConnection)
        setText = "INSERT INTO "

        For row = 0 To tableToBeUpdated.Rows.Count - 1
            columns = ""
            values = ""
            cmd = New OdbcCommand("", _postDB.getConnection)
            For col = 0 To tableToBeUpdated.Columns.Count - 1
                columns = columns & tableToBeUpdated.Columns(col).ColumnName.ToString & ", "
                'checking that the object being passed has has the String data type.
                If TypeOf tableToBeUpdated.Rows(row)(col) Is String Then
                    values = values + "?, "
                    cmd.Parameters.AddWithValue("@p" & col.ToString, tableToBeUpdated.Rows(row)(col).ToString)
                    'if the value is an integer...
                ElseIf TypeOf tableToBeUpdated.Rows(row)(col) Is Integer Then
                    values = values + tableToBeUpdated.Rows(row)(col).ToString + ", "
                End If
            Next

            setText = "INSERT INTO " & tableToBeUpdated.TableName & "(" _
            & columns.Remove(columns.LastIndexOf(","), 2) & ") VALUES (" _
            & values.Remove(values.LastIndexOf(", "), 2) & ")"

            cmd.CommandText = setText
            cmd.ExecuteNonQuery()
        Next
    End Sub
    Private Sub UpdateTBLClassifiersets(ByVal cn As OdbcConnection)

        Dim cmd As OdbcCommand
        Dim sqlStatement As String
        Dim Me_row As Integer

        'THE NAME IS PASSED AS A PARAMETER SO THAT SPECIAL CHARACTERS NEED NO ESCAPING
        For Me_row = 0 To _imageOf_post_tblClassifierSets.Rows.Count - 1
            ' ODBC binds ? markers by position, so the parameters must be added in column order;
            ' the @ names are not used for matching.
            sqlStatement = "INSERT INTO tblUserDefdClassSets(UserDefdClassSetID, Name) VALUES(?, ?)"

            cmd = New OdbcCommand(sqlStatement, cn)
            'tblUsesDefdClassSetID INT;
            cmd.Parameters.AddWithValue("@UserDefdClassSetID", CType(_imageOf_post_tblClassifierSets.Rows(Me_row)(0), Integer))
            'tblUsesDefdClassSetValueID VARCHAR(MAX);
            cmd.Parameters.AddWithValue("@Name", _imageOf_post_tblClassifierSets.Rows(Me_row)(1).ToString)
            cmd.ExecuteNonQuery()
        Next

    End Sub


    Private Sub UpdateTBLClassifierSetValues(ByVal cn As OdbcConnection)

        Dim cmd As OdbcCommand
        Dim sqlStatement As String
        Dim Me_row As Integer

        For Me_row = 0 To _imageOf_post_tblClassifierSetValues.Rows.Count - 1
            sqlStatement = "INSERT INTO tblUserDefdClassSetValues(UserDefdClassSetID, UserDefdClassID, UserDefdSubclassID) VALUES("

            'tblClassifierSetID INT;
            sqlStatement = sqlStatement + CType(_imageOf_post_tblClassifierSetValues.Rows(Me_row)(0), Integer).ToString + ", "
            'tlbClassifierID INT;
            sqlStatement = sqlStatement + CType(_imageOf_post_tblClassifierSetValues.Rows(Me_row)(1), Integer).ToString + ", "
            'tblClassifierValueID INT);
            sqlStatement = sqlStatement + CType(_imageOf_post_tblClassifierSetValues.Rows(Me_row)(2), Integer).ToString + ")"

            ' The text holds only values passed through CType to Integer, so each is a plain
            ' number; a DBNull cell makes CType throw before this runs.
            cmd = New OdbcCommand(sqlStatement, cn)
            cmd.ExecuteNonQuery()
        Next

    End Sub
    Public Sub commitClassifiersToPostDB()
        ' Public memeber function
        If _newClassifiersFound = True Then

            ' ConnectDB(String) reapplies the stored string if the connection holds another, then
            ' opens it; open errors are only written to the console.
            _postDB.ConnectDB(_postDB.ConnectionString)

            Try
                ' Set rows go in before the set-value rows that carry their IDs; Finally closes
                ' the connection even when an insert throws.
                UpdateTBLClassifiersets(_postDB.getConnection)
                UpdateTBLClassifierSetValues(_postDB.getConnection)
            Finally
                _postDB.DisConnectDB()
            End Try

            'clear the classifier tables after they are commited to DB...
            _imageOf_post_tblClassifierSets.Clear()
            _imageOf_post_tblClassifierSetValues.Clear()
            _newClassifiersFound = False

        End If
    End Sub

    ''' <summary>
    ''' Maps position i of the list to ClassifierID i+1 and looks up that value's Name; a missing
    ''' value yields "?" and queues a value row. Example: IDs {2, 4} whose names are A and B produce
    ''' "A,B".
    ''' </summary>
    Private Function TurnClassifierValueIDsToClassifierSets(ByVal listOfClassifierValueIDs As ArrayList) As String
        ' GIVEN A LIST OF CLASSIFIER VALUE IDS, LOOKUP THE CLASSIFIERVALName
        ' Fill in unknown values with a question mark

        Dim sqlQuery As String
        Dim rowsRH As DataRow()
        Dim classifierName As String
        Dim classifierValueString As String
        Dim itemNumber As Integer

        For itemNumber = 0 To listOfClassifierValueIDs.Count - 1

            sqlQuery = "ClassifierID = " + (itemNumber + 1).ToString + " And ClassifierValueID = " + listOfClassifierValueIDs(itemNumber).ToString
            rowsRH = _pre_tblClassifierValues.Select(sqlQuery)


            If rowsRH.Length <= 1 Then
                If rowsRH.Length <= 0 Then
                    WriteNewClassifierValueIDToPostDB(itemNumber, listOfClassifierValueIDs(itemNumber).ToString, "?")
                    classifierName = "?"
                Else
                    classifierName = CType(rowsRH.GetValue(0), DataRow)("Name").ToString
                End If
            End If
            ' classifierValueString starts as Nothing, which VB concatenation treats as empty, so
            ' the first name needs no special case.
            classifierValueString = classifierValueString & classifierName & ","

        Next

        ' Strips the trailing comma; an empty ID list leaves no comma, and Remove(-1, 1) then
        ' throws.
        classifierValueString = classifierValueString.Remove(classifierValueString.LastIndexOf(","), 1)
        Return classifierValueString
    End Function

    Private Function GetListOfClassifierValueIDs(ByVal record() As Object, ByVal firstIndexOfClassifierField As Integer, Optional ByVal offset As Integer = 0) As ArrayList

        Dim returnVal As New ArrayList
        ' Reads _TotalNumberOfClassifiers fields starting at firstIndex plus offset; e.g. first 4,
        ' offset 1 and 3 classifiers read indexes 5 to 7, so the record must reach that far.
        For Me_int As Integer = firstIndexOfClassifierField + offset To _TotalNumberOfClassifiers + firstIndexOfClassifierField + offset - 1
            returnVal.Add(record(Me_int))
        Next
        Return returnVal

    End Function

    Public Function GetClassifierSetID(ByVal dataRecord() As Object, ByVal firstIndexOfClassifierField As Integer, Optional ByVal offSet As Integer = 0) As Integer
        ' Public memeber function
        Static numberOfCalls As Integer
        Dim returnValue As Integer
        'creates classsifier label from datarows
        Dim listOfClassifierValueIDs As ArrayList = GetListOfClassifierValueIDs(dataRecord, firstIndexOfClassifierField, offSet)

        Dim s_ClassifierSet As String = TurnClassifierValueIDsToClassifierSets(listOfClassifierValueIDs)
        ' Single quotes are doubled for the DataTable filter syntax, so a name a'b becomes Name =
        ' 'a''b'.
        Dim sqlQuery As String = "Name = '" + s_ClassifierSet.Replace("'", "''") + "'"
        Dim rowsRH As DataRow() = _pre_tblClassifierSets.Select(sqlQuery)

        ' Zero matches create and queue a new set; one match returns its stored ID; several
        ' matches fall through and return 0.
        If rowsRH.Length <= 0 Then
            'ClassifierSet does not exist
            'The code should insert a new cLassifierSet into the pre_DB which updates the seed
            returnValue = updatePreClassifierAndGetNewSetID(s_ClassifierSet)
            WriteNewClassifierSetToPostDB(s_ClassifierSet, ",", returnValue)
            WriteNewClassifierSetValuesToPostDB(returnValue, listOfClassifierValueIDs)
            _newClassifiersFound = True
        ElseIf rowsRH.Length <= 1 Then
            returnValue = CType(CType(rowsRH.GetValue(0), DataRow)("ClassifierSetID"), Integer)
        End If

        numberOfCalls = numberOfCalls + 1
        Return returnValue
    End Function
End Class
