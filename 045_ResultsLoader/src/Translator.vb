Option Explicit On 

Imports System.Collections

Public Class Translator
    Implements IDisposable

    Private _fileRules As Rules
    Private _destDB As DestDB
    Private _rrList As Hashtable
    Private _rrcList As Hashtable

    Private _parentTable As DestTable
    Private _childTable As DestTable

    Private _writesToMultTables As Boolean

    Private _hasRepeatingColumns As Boolean
    Private _firstRepArrItem As Integer
    Private _colsPerRepeat As Integer
    Private _numReps As Integer
    Private _repKeyValuesSQL As String
    Private _numKeyFieldsPerRepeat As Integer
    Private _repKeyDataImplied As Boolean
    Private _repKeyFieldIDs As Integer()
    Private _repKeyValues As Hashtable

    Private _numParentPrimKeyFields As Integer
    Private _foreignKeyFieldIDs As Integer()

    Private _disposed As Boolean

    ''' <summary>
    ''' When db is Nothing, fileRules is ignored as well. setDestinationDB must then be called
    ''' before setTextFileRules, which resolves tables through the DB.
    ''' </summary>
    Public Sub New(ByRef db As DestDB, ByRef fileRules As Rules)
        ' open database to which we will write data.
        If db Is Nothing = False Then
            setDestinationDB(db)
            Debug.WriteLine("Set connection to destination DB")

            ' if a rules file was passed as a constructor argument, set it
            ' otherwise must be set later using setTextFileRules method
            If fileRules Is Nothing = False Then
                setTextFileRules(fileRules)
            End If
        End If

    End Sub

    ' Implement IDisposable.
    ' Do not make this method virtual.
    ' A derived class should not be able to override this method.
    Public Overloads Sub Dispose() _
        Implements IDisposable.Dispose

        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) below.
        Dispose(True)

        ' Take yourself off the Finalization queue 
        ' to prevent finalization code for this object
        ' from executing a second time.
        GC.SuppressFinalize(Me)
    End Sub

    ' Dispose(ByVal disposing As Boolean) executes in two distinct scenarios.
    ' If disposing equals true, the method has been called directly
    ' or indirectly by a user's code. Managed and unmanaged resources
    ' can be disposed.
    ' If disposing equals false, the method has been called by the 
    ' runtime from inside the finalizer and you should not reference 
    ' other objects. Only unmanaged resources can be disposed.
    Public Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

        If _disposed = False Then

            ' Only the rules object is disposed here. The destination DB is not disposed, so it
            ' stays with the caller.
            If disposing Then
                ' Release the managed resources you added in
                ' this derived class here.
                If _fileRules IsNot Nothing Then
                    _fileRules.Dispose()
                End If

                _rrList = Nothing
                _rrcList = Nothing

                _parentTable = Nothing
                _childTable = Nothing

                _repKeyValues = Nothing
                _foreignKeyFieldIDs = Nothing

                Debug.WriteLine("Translator Disposed")
            End If

            ' Release the native unmanaged resources you added in
            ' this derived class here.
        End If

        ' This is set outside the If, so a second call does nothing.
        _disposed = True
    End Sub

    Public Sub setDestinationDB(ByRef db As DestDB)
        _destDB = db
    End Sub

    Public Sub setTextFileRules(ByRef fileRules As Rules)
        Try

            _fileRules = fileRules

            Debug.WriteLine("Set text file Rules")

            'call for standard rules output
            _parentTable = _destDB.GetDestTable(CStr(_fileRules("ParentTableName")))
            _writesToMultTables = CBool(_fileRules("WritesToMultTables"))

            _rrList = _fileRules.RuleRecHashtable()

            If _writesToMultTables = True Then
                _childTable = _destDB.GetDestTable(CStr(_fileRules("ChildTableName")))
                _rrcList = _fileRules.ChildTableRuleRecHashtable()
                ' ForeignKeyFieldIDs needs at least NumParentPrimKeyFields entries, and entry j
                ' receives parent field j.
                _foreignKeyFieldIDs = CType(_fileRules("ForeignKeyFieldIDs"), Integer())
                _numParentPrimKeyFields = CInt(_fileRules("NumParentPrimKeyFields"))

                If _numParentPrimKeyFields < 1 Then
                End If

            Else
                _childTable = Nothing
                _rrcList = Nothing
            End If

            _hasRepeatingColumns = CBool(_fileRules("HasRepeatingColumns"))

            If _hasRepeatingColumns = True Then

                _firstRepArrItem = CInt(_fileRules("FirstRepeatedArrayItem"))
                _numReps = CInt(_fileRules("NumReps"))
                _colsPerRepeat = CInt(_fileRules("ColumnsPerRepeat"))
                _repKeyValuesSQL = CStr(_fileRules("RepKeyValuesSQL"))
                'When repeating columns were turned into a single table you lost the value for RepKeyDataImplied
                _repKeyDataImplied = CBool(_fileRules("RepKeyDataImplied"))

                ' In VB a Nothing string compares equal to String.Empty, so a missing SQL skips
                ' this step. The repeat loops index _repKeyFieldIDs whenever RepKeyDataImplied is
                ' true.
                If _repKeyValuesSQL <> String.Empty Then
                    _repKeyFieldIDs = CType(_fileRules("RepKeyFieldIDs"), Integer())
                End If

                ' With a repeat count of 0 and a key SQL, the count becomes the number of rows the
                ' query returns. With no SQL it stays 0, and the repeat loops run to the end of
                ' the row. A nonzero count loads the keys only for implied repeat key data.
                If _repKeyValuesSQL IsNot Nothing Then
                    If _repKeyValuesSQL <> "" AndAlso (_numReps = 0 OrElse _repKeyDataImplied) Then
                        ' The second argument is the number of key fields in each returned
                        ' row.
                        _repKeyValues = _destDB.GetRepKeyValueHashtable(_repKeyValuesSQL, _repKeyFieldIDs.Length)
                        If _numReps = 0 Then
                            _numReps = _repKeyValues.Count
                        End If

                    End If
                End If

            Else

                _foreignKeyFieldIDs = Nothing
                _repKeyFieldIDs = Nothing

            End If

        Catch ex As Exception
            ' The failure is printed and then rethrown. Fields assigned before the failing step
            ' keep their new values, and the rest keep what they had.
            Console.WriteLine("Error caught in Translator.vb, setTextFileRules Method: " & ControlChars.CrLf & ex.Message)
            Throw
        End Try
    End Sub

    Public Function Translate(ByRef DataArray As Object()) As Boolean

        ' This check runs outside the Try, so a Nothing array raises to the caller instead of
        ' being printed. An array of fewer than two columns writes nothing and returns False.
        If DataArray.Length < 2 Then Return False

        Try

            ' WritesToMultTables is tested first. A file that writes to a child table always takes
            ' the repeat path, whatever HasRepeatingColumns says.
            If _writesToMultTables = True Then
                Return RepeatsToChildTable(DataArray)

            ElseIf _hasRepeatingColumns = True Then
                Return RepeatsToSameTable(DataArray)
            Else
                Return SimpleRowMapping(DataArray)
            End If

        Catch ex As Exception
            ' After the message is printed, the function ends without a Return, so it yields
            ' False.
            Console.WriteLine("Error caught in Translator.vb, Translate Method: " & ControlChars.CrLf & ex.Message)
        End Try

    End Function

    Private Function SimpleRowMapping(ByRef DataArray As Object()) As Boolean
        Dim datRec As DataRecord
        Dim c As Integer
        Dim rr As RuleRecord

        ' open a new destination record
        datRec = CType(_parentTable.NewRecord(), DataRecord)

        ' map data values into destination record
        For c = 0 To DataArray.Length - 1
            ' Columns with no rule are skipped. The value comes from the rule's ArrayElementID,
            ' not from c. A later rule with the same DestinationFieldID overwrites an earlier one.
            If _rrList.Item(c) Is Nothing = False Then

                rr = CType(_rrList.Item(c), RuleRecord)

                datRec.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")))

            End If

        Next c

        ' commit the data record
        datRec.Commit()

        Return True
    End Function

    Private Function RepeatsToSameTable(ByRef DataArray As Object()) As Boolean
        Dim datRec As DataRecord
        Dim i, j, c As Integer
        Dim RepeatOffset As Integer
        Dim rr As RuleRecord
        Dim endRepArr As Integer
        Dim delta As Integer

        ' if no value is specified for the number of repeats, assume that
        ' all columns are repeats of the same column group.
        ' thus set the endRepArr index to the final column in the array
        If _numReps = 0 Then
            ' With no repeat count, every column from the first repeat to the end is repeat data.
            ' The trailing block below is skipped because endRepArr equals the array length.
            endRepArr = DataArray.Length
        Else
            ' For example, the first repeat at 3, two columns per repeat and four repeats give 11.
            ' Groups then start at 3, 5, 7 and 9, and four records are written.
            endRepArr = (_firstRepArrItem + (_colsPerRepeat * _numReps))
        End If

        For delta = _firstRepArrItem To endRepArr - 1 Step _colsPerRepeat

            ' open a new destination record
            datRec = CType(_parentTable.NewRecord, DataRecord)

            ' grab unique/common non-repeating fields, which precede the repeats
            For i = 0 To _firstRepArrItem - 1
                ' map data values into destination record
                rr = CType(_rrList.Item(i), RuleRecord)
                If rr Is Nothing = False Then
                    datRec.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")))
                End If
            Next i

            ' grab the repeated foreign key field values, which are implied by
            ' the number of repeats encountered when the text file is parsed
            If _repKeyDataImplied = True Then

                For j = 0 To _repKeyFieldIDs.Length - 1
                    'Get the data in an array location for the key fields in a repeating key sequence
                    datRec.Item(_repKeyFieldIDs(j)) = CType(_repKeyValues.Item((delta - _firstRepArrItem) \ _colsPerRepeat), DataRecord).Item(j)
                Next j
            End If

            For c = 0 To _colsPerRepeat - 1
                ' map data values into destination record            
                rr = CType(_rrList.Item(_firstRepArrItem + c), RuleRecord)

                If rr Is Nothing = False Then
                    ' Determine how far to offset to find the destination element in the array
                    RepeatOffset = delta - _firstRepArrItem

                    datRec.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")) + RepeatOffset)

                End If
            Next c

            ' **** also need to add the common, non-replicating fields that follow the
            ' initial set of repeating values ***********
            If endRepArr < DataArray.Length Then
                ' endRepArr is now the index location of the column following the last repeated item
                ' the array is expected to contain all of the items from enRepArr onward that do
                ' not contain a repeating value
                RepeatOffset = _colsPerRepeat * (_numReps - 1) 'Finds the last repeated value
                ' VB evaluates the For limit of the delta loop once, when the loop starts.
                ' Reassigning endRepArr here does not change how many records are written.
                endRepArr = _firstRepArrItem + _colsPerRepeat
                For i = endRepArr To DataArray.Length - RepeatOffset - 1
                    ' map data values into destination record            
                    rr = CType(_rrList.Item(i), RuleRecord)
                    If rr Is Nothing = False Then
                        datRec.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")) + RepeatOffset)
                    End If
                Next i
            End If
            ' commit the data record
            datRec.Commit()
        Next delta
        Return True

    End Function

    Private Function RepeatsToChildTable(ByRef DataArray As Object()) As Boolean
        Dim datRec, datRecC As DataRecord
        Dim i, j, c As Integer
        Dim RepeatOffset As Integer
        Dim rr As RuleRecord
        Dim endRepArr As Integer

        ' if no value is specified for the number of repeats, assume that
        ' all columns are repeats of the same column group.
        ' thus set the endRepArr index to the final column in the array
        If _numReps = 0 Then
            endRepArr = DataArray.Length
        Else
            endRepArr = (_firstRepArrItem + (_colsPerRepeat * _numReps))
        End If

        ' Create and fill the parent table record
        datRecC = CType(_parentTable.NewRecord, DataRecord)

        ' grab unique/common non-repeating fields, which precede the repeats
        For i = 0 To _firstRepArrItem - 1
            ' map data values into destination record
            rr = CType(_rrList.Item(i), RuleRecord)
            If rr Is Nothing = False Then
                datRecC.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")))
            End If
        Next i

        ' The parent record already holds the leading columns at this point. Each child copies its
        ' key values from it, so this order must stay.
        For i = _firstRepArrItem To endRepArr - 1 Step _colsPerRepeat

            ' open a new destination record in the child table
            datRec = CType(_childTable.NewRecord, DataRecord)


            ' add the foreign key values for the parent object
            For j = 0 To _numParentPrimKeyFields - 1
                ' The parent record's first fields, by position, are copied as the child's foreign
                ' key. So the parent primary key must sit in those leading positions and be filled
                ' from the columns before the first repeat. With two key fields and
                ' ForeignKeyFieldIDs {5, 6}, child field 5 gets parent field 0 and child field 6
                ' gets parent field 1.
                datRec.Item(_foreignKeyFieldIDs(j)) = datRecC.Item(j)
            Next j

            ' grab the repeated foreign key field values, which are implied by
            ' the number of repeats encountered when the text file is parsed
            If _repKeyDataImplied = True Then
                For j = 0 To _repKeyFieldIDs.Length - 1
                    ' This turns the column index into a repeat number, which is the key into the
                    ' repeat key table. With FirstRepeatedArrayItem 3 and two columns per repeat,
                    ' columns 3, 5 and 7 give 0, 1 and 2.
                    Dim k2 As Integer = ((i - _firstRepArrItem) \ _colsPerRepeat)
                    datRec.Item(_repKeyFieldIDs(j)) = CType(_repKeyValues.Item(k2), DataRecord).Item(j)
                Next j
            End If

            ' Child group rules come from the child rule list and are keyed by the first group's
            ' column positions.
            For c = 0 To _colsPerRepeat - 1
                ' map data values into destination record            
                rr = CType(_rrcList.Item(_firstRepArrItem + c), RuleRecord)
                If rr Is Nothing = False Then
                    ' Determine how far to offset to find the destination element in the array
                    RepeatOffset = i - _firstRepArrItem
                    datRec.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")) + RepeatOffset)
                End If

            Next c

            ' commit the data record
            datRec.Commit()

        Next i

        ' **** also need to add the common, non-replicating fields that follow the
        ' initial set of repeating values ***********
        If endRepArr < DataArray.Length Then
            ' endRepArr is now the index location of the column following the last repeated item
            ' the array is expected to contain all of the items from enRepArr onward that do
            ' not contain a repeating value
            RepeatOffset = _colsPerRepeat * (_numReps - 1)
            ' Trailing columns reach the parent record only after every child is committed, so
            ' they cannot supply the key values the children copy. The parent is committed last.
            c = _firstRepArrItem + _colsPerRepeat
            For i = c To DataArray.Length - RepeatOffset - 1
                ' map data values into destination record            
                rr = CType(_rrList.Item(i), RuleRecord)
                If rr Is Nothing = False Then
                    datRecC.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")) + RepeatOffset)
                End If
            Next i
        End If
        ' commit the data record
        datRecC.Commit()
        Return True

    End Function

    Public Function Translate(ByRef DataArray As Object(), ByVal firstIndexOfClassifierValueID As Integer, ByVal classifier As classifiers) As Boolean

        If DataArray.Length < 2 Then Return False

        Try

            If _writesToMultTables = True Then
                Return RepeatsToChildTable(DataArray, firstIndexOfClassifierValueID, classifier)

            ElseIf _hasRepeatingColumns = True Then
                Return RepeatsToSameTable(DataArray, firstIndexOfClassifierValueID, classifier)
            Else
                Return SimpleRowMapping(DataArray, firstIndexOfClassifierValueID, classifier)
            End If

        Catch ex As Exception
            Console.WriteLine("Error caught in Translator.vb, Translate Method: " & ControlChars.CrLf & ex.Message)
        End Try

    End Function


    Private Function SimpleRowMapping(ByRef DataArray As Object(), ByVal firstIndexOfClassifierValueID As Integer, ByVal classifierObject As classifiers) As Boolean
        Dim datRec As DataRecord
        Dim c As Integer
        Dim rr As RuleRecord
        Dim foundToDos As New ArrayList

        ' open a new destination record
        datRec = CType(_parentTable.NewRecord(), DataRecord)

        ' map data values into destination record
        For c = 0 To DataArray.Length - 1

            ' Have we come to the first classifier element? If so then insert the Classifier set id which is needed during creation of the record
            If c = firstIndexOfClassifierValueID Then
                ' The set id goes into the field named UserDefdClassSetID. The counter then jumps
                ' by GetNumberOfClassifiers, so those columns are not mapped through rules. In the
                ' same pass, the rule lookup below handles the column just past them. With the
                ' classifier at 4 and three classifiers, columns 4 to 6 are skipped and column 7
                ' is mapped.
                datRec.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, c, 0)
                ' skip the c counter past any classifier columns. (In other words, this loop, which is iterating on a column by column basis,
                ' skips over any classifier columns since they have already been examined by the call to GetClassifierSetID
                c = c + classifierObject.GetNumberOfClassifiers
            End If

            If _rrList.Item(c) Is Nothing = False Then
                rr = CType(_rrList.Item(c), RuleRecord)
                datRec.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")))
            End If

        Next c

        ' commit the data record
        datRec.Commit()
        Return True
    End Function

    Private Function RepeatsToSameTable(ByRef DataArray As Object(), ByVal firstIndexOfClassifierValueID As Integer, ByVal classifierObject As classifiers) As Boolean
        Dim datRec As DataRecord
        Dim i, j, c As Integer
        Dim RepeatOffset As Integer
        Dim rr As RuleRecord
        Dim endRepArr As Integer
        Dim delta As Integer

        ' if no value is specified for the number of repeats, assume that
        ' all columns are repeats of the same column group.
        ' thus set the endRepArr index to the final column in the array
        If _numReps = 0 Then
            endRepArr = DataArray.Length
        Else
            endRepArr = (_firstRepArrItem + (_colsPerRepeat * _numReps))
        End If

        For delta = _firstRepArrItem To endRepArr - 1 Step _colsPerRepeat

            ' open a new destination record
            datRec = CType(_parentTable.NewRecord, DataRecord)

            ' Have we come to the first classifier element? If so then insert the Classifier set id which is needed during creation of the record
            If delta = firstIndexOfClassifierValueID Then
                ' Advancing delta also moves the loop counter. The key lookup, RepeatOffset and
                ' every later group start all use the advanced value.
                datRec.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, delta, 0)
                ' skip the c counter past any classifier columns. (In other words, this loop, which is iterating on a column by column basis,
                ' skips over any classifier columns since they have already been examined by the call to GetClassifierSetID
                delta = delta + classifierObject.GetNumberOfClassifiers
            End If

            ' grab unique/common non-repeating fields, which precede the repeats
            For i = 0 To _firstRepArrItem - 1
                ' map data values into destination record
                rr = CType(_rrList.Item(i), RuleRecord)
                If rr Is Nothing = False Then
                    datRec.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")))
                End If
            Next i

            ' grab the repeated foreign key field values, which are implied by
            ' the number of repeats encountered when the text file is parsed
            If _repKeyDataImplied = True Then
                For j = 0 To _repKeyFieldIDs.Length - 1
                    'Get the data in an array location for the key fields in a repeating key sequence
                    datRec.Item(_repKeyFieldIDs(j)) = CType(_repKeyValues.Item((delta - _firstRepArrItem) \ _colsPerRepeat), DataRecord).Item(j)
                Next j
            End If

            For c = 0 To _colsPerRepeat - 1
                ' map data values into destination record            
                rr = CType(_rrList.Item(_firstRepArrItem + c), RuleRecord)

                If rr Is Nothing = False Then
                    ' Determine how far to offset to find the destination element in the array
                    RepeatOffset = delta - _firstRepArrItem

                    datRec.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")) + RepeatOffset)

                End If
            Next c

            ' **** also need to add the common, non-replicating fields that follow the
            ' initial set of repeating values ***********
            If endRepArr < DataArray.Length Then
                ' endRepArr is now the index location of the column following the last repeated item
                ' the array is expected to contain all of the items from enRepArr onward that do
                ' not contain a repeating value
                RepeatOffset = _colsPerRepeat * (_numReps - 1) 'Finds the last repeated value
                endRepArr = _firstRepArrItem + _colsPerRepeat
                ' The classifier test adds RepeatOffset because firstIndexOfClassifierValueID is a
                ' position in the full array. Here i counts positions as if only one repeat group
                ' existed.
                For i = endRepArr To DataArray.Length - RepeatOffset - 1
                    ' Have we come to the first classifier element? If so then insert the Classifier set id which is needed during creation of the record
                    If i + RepeatOffset = firstIndexOfClassifierValueID Then
                        ' When you are talking about data that varies by columns other than repeating columns then you need to pass an index location to the GetClassifierSetID method
                        ' that is outside of the loop limits for c, since we're not in a repeating column scenario.
                        datRec.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, i, RepeatOffset)
                        ' skip the c counter past any classifier columns. (In other words, this loop, which is iterating on a column by column basis,
                        ' skips over any classifier columns since they have already been examined by the call to GetClassifierSetID
                        i = i + classifierObject.GetNumberOfClassifiers
                    End If

                    ' map data values into destination record            
                    rr = CType(_rrList.Item(i), RuleRecord)
                    If rr Is Nothing = False Then
                        datRec.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")) + RepeatOffset)
                    End If

                Next i
            End If
            ' commit the data record
            datRec.Commit()
        Next delta
        Return True

    End Function

    Private Function RepeatsToChildTable(ByRef DataArray As Object(), ByVal firstIndexOfClassifierValueID As Integer, ByVal classifierObject As classifiers) As Boolean
        Dim datRec, datRecC As DataRecord
        Dim i, j, c As Integer
        Dim RepeatOffset As Integer
        Dim rr As RuleRecord
        Dim endRepArr As Integer

        ' if no value is specified for the number of repeats, assume that
        ' all columns are repeats of the same column group.
        ' thus set the endRepArr index to the final column in the array
        If _numReps = 0 Then
            endRepArr = DataArray.Length
        Else
            endRepArr = (_firstRepArrItem + (_colsPerRepeat * _numReps))
        End If

        ' Create and fill the parent table record
        datRecC = CType(_parentTable.NewRecord, DataRecord)

        ' grab unique/common non-repeating fields, which precede the repeats
        For i = 0 To _firstRepArrItem - 1

            ' Have we come to the first classifier element? If so then insert the Classifier set id which is needed during creation of the record
            If i = firstIndexOfClassifierValueID Then
                ' A classifier among the leading columns sets the parent's set id before any child
                ' copies key values from the parent.
                datRecC.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, i, 0)
                ' skip the c counter past any classifier columns. (In other words, this loop, which is iterating on a column by column basis,
                ' skips over any classifier columns since they have already been examined by the call to GetClassifierSetID
                i = i + classifierObject.GetNumberOfClassifiers
            End If

            ' map data values into destination record
            rr = CType(_rrList.Item(i), RuleRecord)
            If rr Is Nothing = False Then
                datRecC.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")))
            End If
        Next i

        For i = _firstRepArrItem To endRepArr - 1 Step _colsPerRepeat

            ' Have we come to the first classifier element? If so then insert the Classifier set id which is needed during creation of the record
            If i = firstIndexOfClassifierValueID Then
                ' When you are talking about data that varies by columns other than repeating columns then you need to pass an index location to the GetClassifierSetID method
                ' that is outside of the loop limits for c, since we're not in a repeating column scenario.
                datRecC.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, i, 0)
                ' skip the c counter past any classifier columns. (In other words, this loop, which is iterating on a column by column basis,
                ' skips over any classifier columns since they have already been examined by the call to GetClassifierSetID
                i = i + classifierObject.GetNumberOfClassifiers
            End If

            ' open a new destination record in the child table
            datRec = CType(_childTable.NewRecord, DataRecord)


            ' add the foreign key values for the parent object
            For j = 0 To _numParentPrimKeyFields - 1
                datRec.Item(_foreignKeyFieldIDs(j)) = datRecC.Item(j)
            Next j

            ' grab the repeated foreign key field values, which are implied by
            ' the number of repeats encountered when the text file is parsed
            If _repKeyDataImplied = True Then
                For j = 0 To _repKeyFieldIDs.Length - 1
                    ' This is the same repeat number as in the version without classifiers, but it
                    ' uses i after any classifier jump above.
                    Dim k2 As Integer = ((i - _firstRepArrItem) \ _colsPerRepeat)
                    datRec.Item(_repKeyFieldIDs(j)) = CType(_repKeyValues.Item(k2), DataRecord).Item(j)
                Next j
            End If

            For c = 0 To _colsPerRepeat - 1
                ' map data values into destination record            
                rr = CType(_rrcList.Item(_firstRepArrItem + c), RuleRecord)
                If rr Is Nothing = False Then
                    ' Determine how far to offset to find the destination element in the array
                    RepeatOffset = i - _firstRepArrItem
                    datRec.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")) + RepeatOffset)
                End If

            Next c

            ' commit the data record
            datRec.Commit()

        Next i

        ' **** also need to add the common, non-replicating fields that follow the
        ' initial set of repeating values ***********
        If endRepArr < DataArray.Length Then
            ' endRepArr is now the index location of the column following the last repeated item
            ' the array is expected to contain all of the items from enRepArr onward that do
            ' not contain a repeating value
            RepeatOffset = _colsPerRepeat * (_numReps - 1)
            c = _firstRepArrItem + _colsPerRepeat
            For i = c To DataArray.Length - RepeatOffset - 1
                ' Have we come to the first classifier element? If so then insert the Classifier set id which is needed during creation of the record
                ' we do this so that duplicate data are not used when looking up a unique set id when seeking a unique classifier combination set id. 
                If i + RepeatOffset = firstIndexOfClassifierValueID Then
                    ' When you are talking about data that varies by columns other than repeating columns then you need to pass an index location to the GetClassifierSetID method
                    ' that is outside of the loop limits for c, since we're not in a repeating column scenario.
                    datRecC.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, i, RepeatOffset)
                    ' skip the c counter past any classifier columns. (In other words, this loop, which is iterating on a column by column basis,
                    ' skips over any classifier columns since they have already been examined by the call to GetClassifierSetID
                    i = i + classifierObject.GetNumberOfClassifiers
                End If

                ' map data values into destination record            
                rr = CType(_rrList.Item(i), RuleRecord)
                If rr Is Nothing = False Then
                    ' This loop reads the value at ArrayElementID plus RepeatOffset, as in the
                    ' version without classifiers.
                    datRecC.Item(CInt(rr("DestinationFieldID"))) = DataArray(CInt(rr("ArrayElementID")) + RepeatOffset)
                End If
            Next i
        End If
        ' commit the data record
        datRecC.Commit()
        Return True

    End Function

End Class
