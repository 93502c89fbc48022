Imports Exceptions
Imports GrandpaTester
Imports Welvevik.VB.Comments

''' <summary>
''' The write mode is fixed by the flags loaded in setTextFileRules: parent and child tables,
''' repeating columns in one table, or a plain one-to-one mapping. Translate chooses the path on
''' every call.
''' </summary>
<VBXmlComment(
    "Class that performs the conversion of a single record from a data array of type Object() to database format.", _
    "This class performs its conversion based on a set of 'translation rules' that are stored in a " & _
    "database of rules.  The current design decision places the tables involved in the ArchiveIndex.mdb " & _
    "database.  These tables are tblRecSourceRule and tblRecordRules.  There are other tables involved with storing " & _
    "various rule versions, database data types, text field enclosers, etc., but tblRecSourceRule and tblRecordRules " & _
    "are currently the only tables actually used by the Translator to convert the data." & _
    "<br /><br />Before using the Translate method of this class, both the destination database (DestDB) and translation rules " & _
    "(text file rules) settings must be set, either through the constructors or the respective modifier methods, setDestinationDB " & _
    "and setTextFileRules.  If using the modifier methods, the destination database object must be set before " & _
    "setting the rules object, as setting the rules accesses the DestDB object." _
        )> _
Public Class Translator
    Implements IDisposable

    Private _fileRules As Rules
    Private _destDB As DestDB

    ''' <summary>
    ''' Keys are array positions as Integer. A position with no rule yields Nothing from the
    ''' Hashtable, and that is how unmapped elements are skipped.
    ''' </summary>
    Private _rrList As Hashtable        'for child or parent table: collection of the rule records that
    'map from array elements encountered in a file to a
    'single table.  With the Rules.RuleRecHashtable object passed, the hashtable contains keys (array item ID)
    'and values (DestinationFieldID) of the RuleRecord objects, which get returned as needed.
    Private _rrcList As Hashtable       'collection of RuleRecord objects for child-table fields for this object.
    Private _parentTable As DestTable   'destTable object for the parent table
    Private _childTable As DestTable    'destTable object for the child table (if used)

    Private _writesToMultTables As Boolean  'whether or not this tranlator writes to a parent table and one (1)
    'child table.
    Private _hasRepeatingColumns As Boolean 'whether or not the rules for this translator object indicate that arrays have data
    'fields that repeat horizontally in the array
    Private _firstRepArrItem As Integer     'the first array element whose information repeats.
    ''' <summary>
    ''' This must be at least 1 whenever _hasRepeatingColumns is set, because it is the Step of
    ''' every group loop.
    ''' </summary>
    Private _colsPerRepeat As Integer       'number of array elements information repeats in each period
    Private _numReps As Integer             'how many periods
    Private _repKeyValuesSQL As String      'the SQL statement (set in the Rules object) for the repeating
    'key fields for this translator.
    Private _numKeyFieldsPerRepeat As Integer   'the number of fields repKeyValuesSQL returns

    'The following three values are used when the rule-sets indicate that repeating key fields are NOT stored;
    'therefore, repeating key values must be implied.
    Private _repKeyDataImplied As Boolean   'True if the data source does not report data in the array, but rather
    'assumes it based on knowledge of a horizontal repeating field, and occurs in a set number of repeats.
    Private _repKeyFieldIDs() As Integer    'pointer to the fieldIDs of the repeating key values, to be used in SELECT key_matching method.
    Private _repKeyValues As Hashtable      'if the rule-set indicates this parser writes repeating data in the child table,
    'this will be filled with ordinal position as key and values of the fields contained
    'in _repKeyFieldIDs.  First ordinal position (index) begins at 1, and not 0.

    Private _numParentPrimKeyFields As Integer  'the number of fields that make up the primary key field of the parent table,
    'and are required in the foriegn key tables and child tables.
    Private _foreignKeyFieldIDs() As Integer    'array of the primary-key field value fieldIDs.

    Private _disposed As Boolean


    '/// <summary>
    '/// Provides the ability to dispose of object resources
    '/// </summary>
    '/// <param name="disposing">Bool representing whether we are changing scope.  If false, we do nothing (garbage collector will already get rid of things
    '/// in the next step).  See MSDN Dispose and finalize design pattern on the "GC class" article.</param>
    Public Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The flag makes repeated Dispose calls harmless, so _fileRules is disposed at most
        ' once.
        If (Not _disposed) Then
            If (disposing) Then
                ' The Rules object passed to setTextFileRules is disposed here. A caller that
                ' shares it with other objects must not use it after this translator is
                ' disposed.
                If Not Me._fileRules Is Nothing Then Me._fileRules.Dispose()
                Me._rrList = Nothing
                Me._rrcList = Nothing
                Me._parentTable = Nothing
                Me._childTable = Nothing
                Me._repKeyValues = Nothing
                Me._foreignKeyFieldIDs = Nothing
            End If

            ' Note that this is not thread safe.
        End If
        ' The flag is set on both paths. A call with disposing False therefore also blocks any
        ' later cleanup of _fileRules through Dispose(True).
        _disposed = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' This is the standard pattern: cleanup has already run, so the finalizer is not
        ' needed.
        GC.SuppressFinalize(Me)
    End Sub

    Public Sub New()
    End Sub

    <VBXmlComment("Constructor that sets the destination database and the translation rules of the translator.", _
        "Calling this constructor is equivalent to calling the default constructor, then setting the destination " & _
        "database through the setDestinationDB method, followed by the translation rules through the " & _
        "setTextFileRules method.")> _
    Public Sub New(ByRef db As DestDB, ByRef fileRules As Rules)
        ' When db is Nothing the rules are ignored as well, because setTextFileRules reads the
        ' tables from _destDB. Both must then be set later, database first.
        If Not db Is Nothing Then
            Me.setDestinationDB(db)

            If Not fileRules Is Nothing Then
                Me.setTextFileRules(fileRules)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Replacing the database does not refresh _parentTable or _childTable. They keep pointing
    ''' at the tables of the previous database until setTextFileRules is called again.
    ''' </summary>
    <VBXmlComment("Sets the destination database (DestDB) object.", _
        "Always set the rules *after* calling this method.<br /><br />" & _
        "This is a modifier method rather than a" & _
        " property, so the DestDB object gets set by reference, and doesn't use up RAM.")> _
    Public Sub setDestinationDB(ByRef db As DestDB)
        Me._destDB = db
    End Sub

    <VBXmlComment( _
        "Get or set the Rules object.  This class can behave entirely differently based " & _
        "on the contents of the Rules object passed.", _
        "Always set the rules *after* setting the destination database, either through the constructor, or through " & _
        "calling setDestinationDB.<br /><br />This is a modifier method rather than a " & _
        "property, so the Rules object is set by reference, and doesn't use up RAM.")> _
    Public Sub setTextFileRules(ByRef fileRules As Rules)

        'The Rules and DestDB object passed are the starting points for the Translator.  The two objects work together
        'to control the flow of reading and writing to and from the data source to the DestDB.

        'The DestDG class object mantains the Access connection string, and can be used to
        'create new, blank records in the table indicated in the Rules object, and also contains the Rules object
        'that indicates where each parsed field, represetned by the array elements, fit into the final database
        'destination structure.  Because the Destination database can have a ParentTable and a ChildTable, there
        'are two destTable objects that the DestDB object contains, one for each table.  When the Translator
        'takes each individual array parsed from the RecordReader and maps the information into the tables, it
        'in turn operates on one or more DataRecord objects.  An empty DataRecord object can be retrieved from
        'the table by calling the DestTable.NewRecord function.  Once a new DataRecord object is acquired mantain
        'a reference to it separate from the DestTable object, so that the temporary reference to the
        'DestTable.NewRecord return object becomes null (and be replaced by another object reference).
        '
        'This way, we manage several "code-level" references to the same DataRecord object returned from
        'DestTable.NewRecord().  When these references are released, then the .Net Garbage Collector will take the record if
        'the DataRecord.Commit() method for the object has not yet been called.  See the DataRecord object help
        'for more information.
        '
        'Once the last reference has been taken care of and the DataRecord.Commit() function is called, the records
        'get physically added to the table that was set in the Rules object that was passed when the DestDB database
        'was either instantiated or gotten from the DestDB's collection of DestTable objects.
        '
        'This function starts the process of initializing the necessary information to get the DataRecord objects
        'from the DestTable objects, and gets whatever information from the Rules object that this Translator object
        'needs.

        'REMEMBER that the RuleRecHashtable hashtable contains the RuleRecord values that map the array elements
        'to the fields in the table that are the destination tables of information.
        'After setting the Rules object, and then defining the DestDB parent and child tables, we use the DestTable
        'object contained in the destination DestDB object to get newly created, empty DataRecords that physically
        'get put into the destination table when the DataRecord.Commit() method is called.

        Try
            ' Everything below depends on _destDB already being set, because GetDestTable is
            ' called on it right away. Any failure in this method is rethrown as a
            ' TranslatorException.
            Me._fileRules = fileRules

            'The DestDB object contains the destination (parent and perhaps child) tables, which are represented by
            'a DestTable object for each as well.
            Me._parentTable = Me._destDB.GetDestTable(CType(_fileRules("ParentTableName"), String))

            'whether or not the Rules object passed indicates that the this destination table uses the parent/child
            'relationship set up in the database.  This will determine the behavior of this Translator object.
            Me._writesToMultTables = CType(_fileRules("WritesToMultTables"), Boolean)

            'This is only used to describe the parent table fields, so this list gets set regardless of whether or not
            'the tables will have a parent and child.
            Me._rrList = _fileRules.RuleRecHashtable

            ' The child table, child rules, foreign key IDs and key count are loaded only in
            ' parent/child mode. Otherwise the child table and child rules are cleared.
            If Me._writesToMultTables Then
                'Get the DestTable object that corresponds to the child table specified in the Rules object.
                Me._childTable = Me._destDB.GetDestTable(CType(_fileRules("ChildTableName"), String))

                Me._rrcList = _fileRules.ChildTableRuleRecHashtable

                'Set in the constructor, this class will use these for *any* write to the child table
                Me._foreignKeyFieldIDs = CType(_fileRules("ForeignKeyFieldIDs"), Integer())

                'These values are set and used *only* if we _writesToMultTables.  These are set in the constructor
                'of the Rules object if this Translator will write to the child table by using the FKFieldIDs in the
                'child table, and the Parent table relationship.

                Me._numParentPrimKeyFields = CType(_fileRules("NumParentPrimKeyFields"), Integer)

                'checking primary key field length in the parent table to be sure that at least one [1] is found.
                'If not, then the writing of the table has some problems - either a corrupt primary key column in
                'the parent table, or the table (parent table) is already populated, and because of the foreign
                'key relationship, we should be able to add records to the child table using the rules developed
                'in the construction for the text file; therefore, the primary key fields need to be filled out in
                'the parent table.
                If Me._numParentPrimKeyFields < 1 Then
                    ' A parent key of zero fields would give child records no foreign key
                    ' values at all, so this counts as severe. The global ExceptionState is
                    ' set before the throw.
                    ExceptionState.State = ExceptionState.ExceptionStateValues.SevereExceptionThrown
                    Throw New TranslatorException(String.Format([Global].StringUtilities.GetStringResource("PostLoaderError51"), CType(_fileRules("ParentTableName"), String)))
                End If

            Else
                'No child table.
                Me._childTable = Nothing
                Me._rrcList = Nothing

            End If 'Me._writesToMultTables

            Me._hasRepeatingColumns = CType(_fileRules("HasRepeatingColumns"), Boolean)

            'These variables are set *only* if the Rules object passed indicates that the source data in the array
            'has values that repeat horizontally across the array.  This repeating field can either be under the same
            'table or for a child table if specified in the rules.
            'For the child table's record, set the first repeat to contain the values of the parent table (the first repeat),
            'and for every following repeat, place the array item's information in the next child table record, if the
            'rules indicate that the child table is used repeatedly and the information goes into the child table.

            If Me._hasRepeatingColumns Then

                Me._firstRepArrItem = CType(_fileRules("FirstRepeatedArrayItem"), Integer)
                Me._numReps = CType(_fileRules("NumReps"), Integer)
                Me._colsPerRepeat = CType(_fileRules("ColumnsPerRepeat"), Integer)
                Me._repKeyValuesSQL = CType(_fileRules("RepKeyValuesSQL"), String)
                Me._repKeyDataImplied = CType(_fileRules("RepKeyDataImplied"), Boolean)

                ' RepKeyFieldIDs is read only when a key query is present. The lookup below
                ' and the implied-key writes both rely on it.
                If Me._repKeyValuesSQL <> String.Empty Then
                    Me._repKeyFieldIDs = CType(_fileRules("RepKeyFieldIDs"), Integer())
                End If

                'The rules indicate how many column groups there are; find the unique combinations of classifier values
                'that describe the unique combinations of the grouped columns.
                If Me._numReps = 0 Then

                    ' A _numReps of 0 in the rules means the group count comes from the key
                    ' query. There is one group per entry returned, each with
                    ' _repKeyFieldIDs.Length key fields. With no query the count stays 0, and
                    ' the translate methods fall back to the array length as their limit.
                    If Not Me._repKeyValuesSQL Is Nothing AndAlso Me._repKeyValuesSQL <> "" Then
                        Me._repKeyValues = Me._destDB.GetRepKeyValueHashtable(Me._repKeyValuesSQL, Me._repKeyFieldIDs.Length)
                        Me._numReps = Me._repKeyValues.Count
                    End If 'Not _repKeyValuesSQL Is Nothing

                ElseIf Me._repKeyDataImplied AndAlso Me._repKeyValuesSQL <> String.Empty Then
                    Me._repKeyValues = Me._destDB.GetRepKeyValueHashtable(Me._repKeyValuesSQL, Me._repKeyFieldIDs.Length)
                End If

            Else
                'no repeaters in the rule record set.
                If Not Me._writesToMultTables Then Me._foreignKeyFieldIDs = Nothing
                Me._repKeyFieldIDs = Nothing

            End If ' Me._hasRepeatingColumns

        Catch pex As PostProcessorException
            ' A PostProcessorException is wrapped with its base exception as the inner
            ' exception and leaves ExceptionState unchanged. Any other exception marks the
            ' state severe first.
            Throw New TranslatorException(pex.Message, pex.GetBaseException)
        Catch e As Exception
            ExceptionState.State = ExceptionState.ExceptionStateValues.SevereExceptionThrown
            Throw New TranslatorException(e.Message, e)
        End Try

    End Sub

    ''' <summary>
    ''' An array of fewer than two elements returns False before any record is created.
    ''' </summary>
    <VBXmlComment( _
        "Parse a record using the rules for the data source indicated in the Rules object passed in the setTextFileRules" & _
        " method.")> _
    <VBXC_Param("DataArray", "An array of Object types representing the record passed from the RecordReader object.")> _
    <VBXC_Returns("A Boolean value indicating success of record translation; if the dataarray has 1 or fewer elements, " & _
        "False is returned as no harm is done.  For all other problems, an exception is thrown.")> _
    Public Function Translate(ByRef DataArray() As Object) As Boolean
        'Converts the DataArray (as read in from RecordReader) to a record in the database structure.

        'First, make sure a minimum of 2 elements are present in the DataArray
        If DataArray.Length < 2 Then Return False

        Try
            ' Parent/child mode takes precedence. When both flags are set, repeating columns
            ' are handled by RepeatsToChildTable. Only PostProcessorException is wrapped; any
            ' other exception reaches the caller unchanged.
            If Me._writesToMultTables Then
                Return Me.RepeatsToChildTable(DataArray)

            ElseIf Me._hasRepeatingColumns Then
                Return Me.RepeatsToSameTable(DataArray)

            Else
                Return Me.SimpleRowMapping(DataArray)

            End If

        Catch pex As PostProcessorException
            Throw New TranslatorException(pex.Message, pex.GetBaseException)
        End Try

    End Function

    Private Function SimpleRowMapping(ByRef DataArray() As Object) As Boolean
        'Simply go through the rule records, and populate the new DataRecord object through the RuleRecord values.
        'Don't worry about classifiers or parent/child data relationships.

        'DESCRIPTION: No parent/child relationship in the destination tables for this data, and no repeating
        'data (for horizontal classifiers); therefore this is simply getting data from the DataArray object passed,
        'and by using the values in the appropriate Rules object in the _fileRules object passed, get the data
        'into the new DataRecord object that was passed (really all we are doing here is "mapping" the DataArray,
        'which has data in the order of the file itself (hopefully), into the fields of the destination table
        'that are specified in the Rules object).  Basically, for each position in the array, if the RuleRecord
        'indicates where the data goes in the destination table, populate the newrecord with that data.

        'For each DataArray value passed, check if a destination record exists, and then translate it to the
        'appropriate destination table field as described in the namespace description

        Dim newrecord As DataRecord
        ' This creates exactly one parent-table record per array, and it is committed after
        ' the loop.
        newrecord = CType(Me._parentTable.NewRecord(), DataRecord)

        Dim Ct As Integer
        Dim rr As RuleRecord

        For Ct = 0 To DataArray.Length - 1

            ' The rule is found by position, but its value is read from the rule's
            ' ArrayElementID, which may point to another element of the array.
            If Not Me._rrList.Item(Ct) Is Nothing Then  'there IS a RuleRecord.
                rr = CType(Me._rrList.Item(Ct), RuleRecord)
                newrecord.Item(CType(rr("DestinationFieldID"), Integer)) = DataArray(CType(rr("ArrayElementID"), Integer))
            End If  'Not Me._rrList.Item(Ct) Is Nothing

        Next Ct '0 to DataArray.Length - 1

        'committing changes to the physical table.
        newrecord.Commit()

        'if we got here, everything is cool.
        Return True


    End Function

    ''' <summary>
    ''' This writes one parent-table row per column group and nothing to the child table. It is
    ''' reached only when parent/child mode is off.
    ''' </summary>
    Private Function RepeatsToSameTable(ByRef DataArray() As Object) As Boolean
        'DESCRIPTION: Whether or not the top level of the data is repeated explicitly as a repeating key value,
        'this function should be used if the rules indicate that the data is repeated in multiple records in the same
        'table by repeating fields in the data.  This is a special case of information being inserted into a table
        'previously defined for the purpose of 'denormalizing' data that would normally be normalized to a separate,
        'child table.
        '
        'In this situation, the RecordReader returns an assumed DataArray, that is, for rows in the table, the
        'DataArray returned is filled as if it were going to be put into a similar, simple relationship between a parent
        'table and a child table, like the CreateArraysToParent function, except instead of filling up regular arrays
        'with the data, the classifiers that are the row keys are placed in the appropriate array elements, and the
        'information represented in the inner row of the table is placed instead in the "pseudo-child" part of the
        'dataarray.
        '
        'In the code, we use the _rrList hashtable list and the _rrcList hashtable list the rule record set being translated.
        'We loop over groups of array elements, and set the

        Dim parentRec As DataRecord
        'Make parentRec the destination record in *every* call.
        Dim DataArrayLimit As Integer

        ' Here is a worked limit. With _firstRepArrItem 5, _colsPerRepeat 3 and _numReps 4,
        ' the limit is 5 + 12 = 17. Groups then start at 5, 8, 11 and 14, and elements 17
        ' onward are trailing fields. With _numReps 0 the limit is the array length, so every
        ' element from _firstRepArrItem on is treated as group data and the trailing block
        ' below never runs.
        If Me._numReps = 0 Then
            DataArrayLimit = DataArray.Length
        Else
            DataArrayLimit = Me._firstRepArrItem + (Me._colsPerRepeat * Me._numReps)
        End If


        Dim Ct1 As Integer
        Dim CtArrayItem As Integer
        Dim NonRepeatItem As Integer
        Dim RepeatItem As Integer
        Dim FirstTrailItem As Integer
        Dim rr As RuleRecord

        'for every array element whose information repeats OTHER than those elements which contain the key values,
        'set the value in the rule for this record.
        'Keep in mind that the GetPartitionedArrayWrite hashtable collection returned has, for the parent table,
        'a hashtable containing the indices of DataArray that repeat.  So, for each DataArray item that repeats,
        'write out the RuleRecord.DestinationFieldID with the DataArray element specified in ArrayElementID for
        'that DataArray position.  For any particular value for the repeating element, say 4, in the DataArray,
        'the *same* field in the destination table gets set, but as the offset of the repeating item increments,
        'the destinationFieldID's value gets set as determined by the collection that GetPartitionedArrayWrite returns.
        '
        'This constructs a destination record in the table for the parent record, and repeats the table, as many times
        'as is necessary for any repeating *data* items.  Once we exhaust the array items, the child tables (if any
        'are implied by the RuleRecord object, and by the FKFieldID column) are filled with the values of these
        'horizontally repeating fields.
        '
        'This function will perform the parent table destination records, and then the next function will perform
        'muliple child table records for data that needs to be repeated.
        For CtArrayItem = Me._firstRepArrItem To DataArrayLimit - 1 Step Me._colsPerRepeat

            ' This creates one parent-table row per column group, each committed at the end of
            ' its own pass. Rows from earlier groups are already committed when a later group
            ' fails.
            parentRec = CType(Me._parentTable.NewRecord(), DataRecord)
            'this is the ramp up information - anything not in a repeating field is always at the same ArrayElementID,
            'from the beginning of the array to the first array element.

            'the RuleRecord object's keys are array item values that have information to be parsed to somewhere in a table
            'other than the repeating elements in the *data* block.
            For NonRepeatItem = 0 To Me._firstRepArrItem - 1
                ' The prefix before the first group is copied unchanged into every row, so
                ' each row carries the same leading values.
                rr = CType(Me._rrList(NonRepeatItem), RuleRecord)
                If Not rr Is Nothing Then
                    parentRec.Item(CType(rr("DestinationFieldID"), Integer)) = DataArray(CType(rr("ArrayElementID"), Integer))
                End If
            Next

            'The only way we can differentiate information from the array with same keys is by first looking to see if
            'the repeating data is implied or not.  See comments of RuleRecord object - _repKeyDataImplied variable.
            'Note that with repeking data, should the number of reps be explicitly stated (i.e., the number of repeating
            'elements is known to the file designer, in the RuleSet) this function will do the work even if the number
            'of reps in the Rules object is known for this file, whether the repeating dimensions are implied as keys
            'or explicitly stated.
            If Me._repKeyDataImplied Then

                'Tough string to match here, but a great way to explain to the user exactly what the problem is.
                Throw New Exception([Global].StringUtilities.GetStringResource("PostLoaderError52"))

            End If

            ' Rules exist only for the positions of the first group; later groups reuse them,
            ' shifted by RepeatItem. For a group starting at 11 with _firstRepArrItem 5,
            ' RepeatItem is 6, so the rule for element 6 reads DataArray(12). Implied
            ' repeating keys were rejected just above with a plain Exception, which Translate
            ' passes on without wrapping.
            For NonRepeatItem = 0 To Me._colsPerRepeat - 1

                'Assigning the Rule Record columns to the values in the current non-repeating element.
                'This is the case where the key fields are not themselves repeated in a continuous block of rows, but are
                'stated explicitly as values in the repeating columns.
                rr = CType(Me._rrList(Me._firstRepArrItem + NonRepeatItem), RuleRecord)
                If Not rr Is Nothing Then
                    'RepeatItem means how much to add to the array item specified as ArrayElementID in the RuleRecord object
                    RepeatItem = CtArrayItem - Me._firstRepArrItem
                    parentRec.Item(CType(rr("DestinationFieldID"), Integer)) = _
                        DataArray(CType(rr("ArrayElementID"), Integer) + RepeatItem)
                End If

            Next

            'skip not over Non repeating *values* if DataArray has more elements than these indicate repeating elements.
            'Using *any* of the values covered by the indices of GetPartitionedArrayWrite(arrayLength As Integer), even
            'though we "fill in" the repeating values in ConsumeData for the parent table, the indices are returned
            'in a new hashtable list for the child table, so maybe there is another way to *not* fill in those items.
            If DataArrayLimit < DataArray.Length Then
                'The situation is this:  We are taking information as if it were within one table, and move it accordingly.
                'In this case the arrays are marched across, and because the information should be coming in at the same
                'time (we hope) when it comes to grouping the information, the *last* group of fields are filled in with
                'information from the last parsed element.
                RepeatItem = Me._colsPerRepeat * (Me._numReps - 1)
                ' Trailing fields are described in the rules as if they came right after the
                ' first group; RepeatItem shifts them past the other groups. With the numbers
                ' above and a 20-element array, RepeatItem is 3 * 3 = 9. Ct1 then runs over
                ' rule keys 8 to 10, and the values come from elements 17 to 19. Every row
                ' this method writes gets the same trailing values.
                FirstTrailItem = Me._firstRepArrItem + Me._colsPerRepeat
                For Ct1 = FirstTrailItem To UBound(DataArray) - (RepeatItem)

                    rr = CType(Me._rrList(Ct1), RuleRecord)
                    If Not rr Is Nothing Then
                        parentRec.Item(CType(rr("DestinationFieldID"), Integer)) = _
                            DataArray(CType(rr("ArrayElementID"), Integer) + RepeatItem)
                    End If

                Next
            End If

            parentRec.Commit()

        Next

        Return True

    End Function

    ''' <summary>
    ''' The group of repeating columns that array element ctArrayItem lies in, counted from 0 as
    ''' GetRepKeyValueHashtable numbers its keys: _firstRepArrItem is subtracted and the rest divided
    ''' by _colsPerRepeat, a whole-number division.
    ''' </summary>
    Private Function RepeatGroup(ByVal ctArrayItem As Integer) As Integer
        Return (ctArrayItem - Me._firstRepArrItem) \ Me._colsPerRepeat
    End Function

    ''' <summary>
    ''' This writes exactly one parent row per array plus one child row per column group. Child
    ''' rules come from _rrcList, while prefix and trailing rules come from _rrList.
    ''' </summary>
    Private Function RepeatsToChildTable(ByRef DataArray() As Object) As Boolean
        'DESCRIPTION:  Whether or not the top level of the data is repeated explicitly as a repeating key value,
        'this function should be used if the rules indicate that this data in some cases can be repeated - in
        'a child table.  This is the one-to-many relationship, where information can be repeated in a child
        'table as many times as necessary.  In the case of repeating fields that are stacked horizontally, use the 
        'RepeatsToSameTable function.  An example of a use of this function would be a conversion from a
        'recordset source to a file system that requires this feature.
        '
        'In the code, we use the _rrList hashtable list and the _rrcList hashtable list the rule record set being translated.
        'We loop over groups of array elements, and set the

        'variables to hold the number and location of "repeated rows" as determined by the Rules object
        Dim parentRec As DataRecord
        Dim childRec As DataRecord
        Dim DataArrayLimit As Integer

        ' This uses the same limit rule as RepeatsToSameTable. With _numReps 0 the whole array
        ' past _firstRepArrItem is split into groups.
        If Me._numReps = 0 Then
            DataArrayLimit = DataArray.Length
        Else
            DataArrayLimit = Me._firstRepArrItem + (Me._colsPerRepeat * Me._numReps)
        End If

        'setting the top level of the destination data (the parent table)

        Dim Ct1 As Integer
        Dim CtArrayItem As Integer
        Dim NonRepeatItem As Integer
        Dim RepeatItem As Integer
        Dim PKItemNum As Integer
        Dim rr As RuleRecord


        ' A single parent record serves the whole array. Child records are committed one by
        ' one inside the group loop. The trailing fields are written into the parent after
        ' that, and the parent is committed last.
        parentRec = CType(Me._parentTable.NewRecord(), DataRecord)
        'for every array element whose information repeats OTHER than those elements which contain the key values,
        'set the value in the rule for this record.
        'Keep in mind that the GetPartitionedArrayWrite hashtable collection returned has, for the parent table,
        'a hashtable containing the indices of DataArray that repeat.  So, for each DataArray item that repeats,
        'write out the RuleRecord.DestinationFieldID with the DataArray element specified in ArrayElementID for
        'that DataArray position.  For any particular value for the repeating element, say 4, in the DataArray,
        'the *same* field in the destination table gets set, but as the offset of the repeating item increments,
        'the destinationFieldID's value gets set as determined by the collection that GetPartitionedArrayWrite returns.
        '
        'this is the ramp up information - anything not in a repeating field is always at the same ArrayElementID,
        'from the beginning of the array to the first array element.
        For NonRepeatItem = 0 To Me._firstRepArrItem - 1
            rr = CType(Me._rrList(NonRepeatItem), RuleRecord)
            If Not rr Is Nothing Then
                parentRec.Item(CType(rr("DestinationFieldID"), Integer)) = DataArray(CType(rr("ArrayElementID"), Integer))
            End If
        Next


        'This is where, for at most Me._numKeyFieldsPerRepeat times per DataArray, we write a destination
        'record in the child table.  This repeat is done for the number of reps there are in the array,
        'and there are exactly that many records that get added to the child table.
        'Note that the child table information gets repeated each row.  Since FKFieldIDs are stored in the child
        'table, all we do is map the ParentRec's *primary key* fields to the child tables FKFieldID fields for
        'each child record in the compounded relationships.  This causes nice relationships.
        For CtArrayItem = Me._firstRepArrItem To DataArrayLimit - 1 Step Me._colsPerRepeat

            ' This creates one child record per column group. Its foreign key fields are
            ' copied from the parent record by ordinal: parent fields 0 to
            ' _numParentPrimKeyFields - 1 go into _foreignKeyFieldIDs in the same order. The
            ' parent key must therefore sit in the first ordinals of the parent record. The
            ' prefix loop above must also have filled it, because the parent is not committed
            ' until every child has been.
            childRec = CType(Me._childTable.NewRecord(), DataRecord)

            'by having the parentRec deal with the primary key fields rather than _child rec deal with its parent
            'foreign key fields, we ensure that mapped primary key fields get translated to the foreign key fields
            'of *only* the child tables' foreign key fields.
            For PKItemNum = 0 To Me._numParentPrimKeyFields - 1
                'we know ParentRec (current record in table) fields will always be the primary key fields,
                'since these form the foreign keys, in a general relationalship that is based on a primary key/foreign key
                'relationship.
                childRec(Me._foreignKeyFieldIDs(PKItemNum)) = parentRec(PKItemNum)
            Next

            'determines if we got the repeating headers from the data or we have to "re-splice" from a precompiled
            'hashtable of repeating header values
            If Me._repKeyDataImplied Then

                'if not in the data, then always find the repeating key field values from the list.
                For PKItemNum = 0 To UBound(Me._repKeyFieldIDs)
                    'the row number in the child table is the Index in the Me._repKeyFields hashtable, and the column is
                    'is based on the classifier's key field that gives it a value to the position that it needs to have
                    'in the child table - by adding its ordinal position to the list returned to the number 1 [one],
                    'and multiplying this value by Me._colsPerRepeat.
                    RepeatItem = RepeatGroup(CtArrayItem)
                    childRec(Me._repKeyFieldIDs(PKItemNum)) = CType(Me._repKeyValues(RepeatItem), DataRecord)(PKItemNum)
                Next

            End If

            'what fields in the current row of the repeating data (now no longer contains parent information,
            'as this was eaten up in the ramp-up) are child fields.
            For NonRepeatItem = 0 To Me._colsPerRepeat - 1
                'Assigning the Rule Record columns to the values in the current non-repeating element.

                rr = CType(Me._rrcList(Me._firstRepArrItem + NonRepeatItem), RuleRecord)
                ' Child rules are keyed by the positions of the first group and shifted by
                ' RepeatItem for later groups, the same as the parent rules in
                ' RepeatsToSameTable.
                If Not rr Is Nothing Then
                    'RepeatItem means how much to add to the array item specified as ArrayElementID in the RuleRecord object
                    RepeatItem = CtArrayItem - Me._firstRepArrItem
                    childRec.Item(CType(rr("DestinationFieldID"), Integer)) = _
                        DataArray(CType(rr("ArrayElementID"), Integer) + RepeatItem)
                End If

            Next

            childRec.Commit()

        Next


        'skip not over Non repeating *values* if DataArray has more elements than these indicate repeating elements.
        'Using *any* of the values covered by the indices of GetPartitionedArrayWrite(arrayLength As Integer), even
        'though we "fill in" the repeating values in ConsumeData for the parent table, the indices are returned
        'in a new hashtable list for the child table, so maybe there is another way to *not* fill in those items.
        If DataArrayLimit < DataArray.Length Then
            'The situation is this:  We are taking information as if it were within one table, and move it accordingly.
            'In this case the arrays are marched across, and because the information should be coming in at the same
            'time (we hope) when it comes to grouping the information, the *last* group of fields are filled in with
            'information from the last parsed element.

            RepeatItem = Me._colsPerRepeat * (Me._numReps - 1)
            CtArrayItem = Me._firstRepArrItem + Me._colsPerRepeat
            ' The trailing fields go into the parent record, which is still uncommitted at
            ' this point, after all child records are done.
            For Ct1 = CtArrayItem To UBound(DataArray) - (RepeatItem)

                rr = CType(Me._rrList(Ct1), RuleRecord)
                If Not rr Is Nothing Then
                    parentRec.Item(CType(rr("DestinationFieldID"), Integer)) = _
                        DataArray(CType(rr("ArrayElementID"), Integer) + RepeatItem)
                End If

            Next 'Ct as integer

        End If

        'writes a record to a *parent* table, in this kind of relationship.
        parentRec.Commit()

        'by this point, everything's cool last thinger...
        Return True

    End Function

    ''' <summary>
    ''' This uses the same dispatch and the same length check as the other overload. The
    ''' classifier arguments are passed to every path so that UserDefdClassSetID can be filled.
    ''' </summary>
    <VBXmlComment( _
        "Parse a record using the rules for the data source indicated in the Rules object passed in the setTextFileRules" & _
        " method.")> _
    <VBXC_Param("DataArray", "An array of Object types representing the record passed from the RecordReader object.")> _
    <VBXC_Returns("A Boolean value indicating success of record translation; if the dataarray has 1 or fewer elements, " & _
        "False is returned as no harm is done.  For all other problems, an exception is thrown.")> _
    Public Function Translate(ByRef DataArray() As Object, _
            ByVal firstIndexOfClassifierValueID As Integer, ByVal classifier As classifiers) As Boolean
        'Converts the DataArray (as read in from RecordReader) to a record in the database structure.

        'First, make sure a minimum of 2 elements are present in the DataArray
        If DataArray.Length < 2 Then Return False

        Try
            If Me._writesToMultTables Then
                Return Me.RepeatsToChildTable(DataArray, firstIndexOfClassifierValueID, classifier)

            ElseIf Me._hasRepeatingColumns Then
                Return Me.RepeatsToSameTable(DataArray, firstIndexOfClassifierValueID, classifier)

            Else
                Return Me.SimpleRowMapping(DataArray, firstIndexOfClassifierValueID, classifier)

            End If

        Catch pex As PostProcessorException
            Throw New TranslatorException(pex.Message, pex.GetBaseException)
        End Try

    End Function

    ''' <summary>
    ''' Only the array position equal to firstIndexOfClassifierValueID starts a classifier
    ''' group. No other position triggers a lookup.
    ''' </summary>
    Private Function SimpleRowMapping(ByRef DataArray() As Object, _
            ByVal firstIndexOfClassifierValueID As Integer, ByVal classifierObject As classifiers) As Boolean
        'Simply go through the rule records, and populate the new DataRecord object through the RuleRecord values.
        'Don't worry about classifiers or parent/child data relationships.


        'DESCRIPTION: No parent/child relationship in the destination tables for this data, and no repeating
        'data (for horizontal classifiers); therefore this is simply getting data from the DataArray object passed,
        'and by using the values in the appropriate Rules object in the _fileRules object passed, get the data
        'into the new DataRecord object that was passed (really all we are doing here is "mapping" the DataArray,
        'which has data in the order of the file itself (hopefully), into the fields of the destination table
        'that are specified in the Rules object).  Basically, for each position in the array, if the RuleRecord
        'indicates where the data goes in the destination table, populate the newrecord with that data.
        'Check for the occurence at each array item if the ClassifierSetID needs to get entered.


        Dim UserDefdClassSetIndexes As New ArrayList()
        Dim newrecord As DataRecord

        'For each DataArray value passed, check if a destination record exists, and then translate it to the
        'appropriate destination table field as described in the namespace description

        newrecord = CType(Me._parentTable.NewRecord(), DataRecord)
        Dim Ct As Integer

        For Ct = 0 To DataArray.Length - 1

            'Check if the current array position is the start of a classifier group.  If so, get the
            'UserDefdClassSetID and write it to the table, then jump over the classifiers that follow.
            If Ct = firstIndexOfClassifierValueID Then
                ' GetClassifierSetID stores the set ID, and then the counter jumps ahead by
                ' GetNumberOfClassifiers in the same pass. With the classifier start at 3 and
                ' two classifiers, elements 3 and 4 are never mapped by rules. Element 5 is
                ' mapped in this same pass, and Next then moves on to 6.
                newrecord.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, Ct, 0)
                Ct += classifierObject.GetNumberOfClassifiers
            End If 'Ct = firstIndexOfClassifierValueID

            If Not Me._rrList.Item(Ct) Is Nothing Then  'there IS a RuleRecord.
                Dim rr As RuleRecord = CType(Me._rrList.Item(Ct), RuleRecord)
                newrecord.Item(CType(rr("DestinationFieldID"), Integer)) = DataArray(CType(rr("ArrayElementID"), Integer))
            End If  'Not Me._rrList.Item(Ct) Is Nothing

        Next 'Ct As Integer = 0 To DataArray.Length - 1

        'committing changes to the physical table.
        newrecord.Commit()

        Return True
    End Function

    Private Function RepeatsToSameTable(ByRef DataArray() As Object, _
            ByVal firstIndexOfClassifierValueID As Integer, ByVal classifierObject As classifiers) As Boolean

        'DESCRIPTION: Whether or not the top level of the data is repeated explicitly as a repeating key value,
        'this function should be used if the rules indicate that the data is repeated in multiple records in the same
        'table by repeating fields in the data.  This is a special case of information being inserted into a table
        'previously defined for the purpose of 'denormalizing' data that would normally be normalized to a separate,
        'child table.
        '
        'In this situation, the RecordReader returns an assumed DataArray, that is, for rows in the table, the
        'DataArray returned is filled as if it were going to be put into a similar, simple relationship between a parent
        'table and a child table, like the CreateArraysToParent function, except instead of filling up regular arrays
        'with the data, the classifiers that are the row keys are placed in the appropriate array elements, and the
        'information represented in the inner row of the table is placed instead in the "pseudo-child" part of the
        'dataarray.
        '
        'In the code, we use the _rrList hashtable list and the _rrcList hashtable list the rule record set being translated.
        'We loop over groups of array elements, and set the

        Dim parentRec As DataRecord
        'Make parentRec the destination record in *every* call.
        Dim DataArrayLimit As Integer

        If Me._numReps = 0 Then
            DataArrayLimit = DataArray.Length
        Else
            DataArrayLimit = Me._firstRepArrItem + (Me._colsPerRepeat * Me._numReps)
        End If


        Dim Ct1 As Integer
        Dim CtArrayItem As Integer
        Dim NonRepeatItem As Integer
        Dim RepeatItem As Integer
        Dim FirstTrailItem As Integer
        Dim rr As RuleRecord

        'for every array element whose information repeats OTHER than those elements which contain the key values,
        'set the value in the rule for this record.
        'Keep in mind that the GetPartitionedArrayWrite hashtable collection returned has, for the parent table,
        'a hashtable containing the indices of DataArray that repeat.  So, for each DataArray item that repeats,
        'write out the RuleRecord.DestinationFieldID with the DataArray element specified in ArrayElementID for
        'that DataArray position.  For any particular value for the repeating element, say 4, in the DataArray,
        'the *same* field in the destination table gets set, but as the offset of the repeating item increments,
        'the destinationFieldID's value gets set as determined by the collection that GetPartitionedArrayWrite returns.
        '
        'This constructs a destination record in the table for the parent record, and repeats the table, as many times
        'as is necessary for any repeating *data* items.  Once we exhaust the array items, the child tables (if any
        'are implied by the RuleRecord object, and by the FKFieldID column) are filled with the values of these
        'horizontally repeating fields.
        '
        'This function will perform the parent table destination records, and then the next function will perform
        'muliple child table records for data that needs to be repeated.
        For CtArrayItem = Me._firstRepArrItem To DataArrayLimit - 1 Step Me._colsPerRepeat

            parentRec = CType(Me._parentTable.NewRecord(), DataRecord)

            'this is the ramp up information - anything not in a repeating field is always at the same ArrayElementID,
            'from the beginning of the array to the first array element.
            'the RuleRecord object's keys are array item values that have information to be parsed to somewhere in a table
            'other than the repeating elements in the *data* block.

            'Check if the current array position is the start of a classifier group.  If so, get the
            'UserDefdClassSetID and write it to the table, then jump over the classifiers that follow.
            If CtArrayItem = firstIndexOfClassifierValueID Then
                parentRec.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, CtArrayItem, 0)
                ' Moving the loop counter here shifts this group's start and every later group
                ' start by GetNumberOfClassifiers. RepeatItem below grows by the same amount.
                ' The test can only match when a group start falls exactly on
                ' firstIndexOfClassifierValueID.
                CtArrayItem += classifierObject.GetNumberOfClassifiers
            End If 'Ct = firstIndexOfClassifierValueID


            For NonRepeatItem = 0 To Me._firstRepArrItem - 1

                rr = CType(Me._rrList(NonRepeatItem), RuleRecord)
                If Not rr Is Nothing Then
                    parentRec.Item(CType(rr("DestinationFieldID"), Integer)) = DataArray(CType(rr("ArrayElementID"), Integer))
                End If

            Next

            'The only way we can differentiate information from the array with same keys is by first looking to see if
            'the repeating data is implied or not.  See comments of RuleRecord object - _repKeyDataImplied variable.
            If Me._repKeyDataImplied Then

                'Tough string to match here, but a great way to explain to the user exactly what the problem is.
                Throw New Exception([Global].StringUtilities.GetStringResource("PostLoaderError52"))

            End If


            'what fields in the current row of the repeating data are child fields.
            For NonRepeatItem = 0 To Me._colsPerRepeat - 1

                'Assigning the Rule Record columns to the values in the current non-repeating element.
                'This is the case where the key fields are not themselves repeated in a continuous block of rows, but are
                'stated explicitly as values in the repeating columns.
                rr = CType(Me._rrList(Me._firstRepArrItem + NonRepeatItem), RuleRecord)
                If Not rr Is Nothing Then
                    'RepeatItem means how much to add to the array item specified as ArrayElementID in the RuleRecord object
                    RepeatItem = CtArrayItem - Me._firstRepArrItem
                    parentRec.Item(CType(rr("DestinationFieldID"), Integer)) = _
                        DataArray(CType(rr("ArrayElementID"), Integer) + RepeatItem)
                End If

            Next

            'skip not over Non repeating *values* if DataArray has more elements than these indicate repeating elements.
            'Using *any* of the values covered by the indices of GetPartitionedArrayWrite(arrayLength As Integer), even
            'though we "fill in" the repeating values in ConsumeData for the parent table, the indices are returned
            'in a new hashtable list for the child table, so maybe there is another way to *not* fill in those items.
            If DataArrayLimit < DataArray.Length Then
                'The situation is this:  We are taking information as if it were within one table, and move it accordingly.
                'In this case the arrays are marched across, and because the information should be coming in at the same
                'time (we hope) when it comes to grouping the information, the *last* group of fields are filled in with
                'information from the last parsed element.
                RepeatItem = Me._colsPerRepeat * (Me._numReps - 1)
                FirstTrailItem = Me._firstRepArrItem + Me._colsPerRepeat
                For Ct1 = FirstTrailItem To UBound(DataArray) - (RepeatItem)

                    'Add in the RepeatItem to account for how many we are "repeating" the array.
                    'It is important to remember that when we are writing out in each repetition of values in a
                    'parser that is automatically repeating the *same* values, make sure IF a classifier is read
                    'we aren't adding this same STATIC classifier value to a DIFFERENT column (which can happen since
                    'the _colsPerRepeat value can be less than the size of the array)


                    'Check if the current array position is the start of a classifier group.  If so, get the
                    'UserDefdClassSetID and write it to the table, then jump over the classifiers that follow.
                    If Ct1 + RepeatItem = firstIndexOfClassifierValueID Then
                        ' Ct1 is a rule key, and adding RepeatItem gives the real array
                        ' position, which is what the classifier index is compared with.
                        ' GetClassifierSetID receives the rule key and the offset separately;
                        ' the other calls pass an offset of 0.
                        parentRec.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, Ct1, RepeatItem)
                        Ct1 += classifierObject.GetNumberOfClassifiers
                    End If 'Ct1 = firstIndexOfClassifierValueID


                    rr = CType(Me._rrList(Ct1), RuleRecord)
                    If Not rr Is Nothing Then
                        parentRec.Item(CType(rr("DestinationFieldID"), Integer)) = _
                            DataArray(CType(rr("ArrayElementID"), Integer) + RepeatItem)
                    End If

                Next
            End If

            parentRec.Commit()

        Next

        Return True

    End Function

    Private Function RepeatsToChildTable(ByRef DataArray() As Object, _
            ByVal firstIndexOfClassifierValueID As Integer, ByVal classifierObject As classifiers) As Boolean

        'DESCRIPTION:  Whether or not the top level of the data is repeated explicitly as a repeating key value,
        'this function should be used if the rules indicate that this data in some cases can be repeated - in
        'a child table.  This is the one-to-many relationship, where information can be repeated in a child
        'table as many times as necessary.  In the case of repeating fields that are stacked horizontally, use the 
        'RepeatsToSameTable function.  An example of a use of this function would be a conversion from a
        'recordset source to a file system that requires this feature.
        '
        'In the code, we use the _rrList hashtable list and the _rrcList hashtable list the rule record set being translated.
        'We loop over groups of array elements, and set the

        'variables to hold the number and location of "repeated rows" as determined by the Rules object
        Dim parentRec As DataRecord
        Dim childRec As DataRecord
        Dim DataArrayLimit As Integer

        If Me._numReps = 0 Then
            DataArrayLimit = DataArray.Length
        Else
            DataArrayLimit = Me._firstRepArrItem + (Me._colsPerRepeat * Me._numReps)
        End If

        'setting the top level of the destination data (the parent table)

        Dim Ct1 As Integer
        Dim CtArrayItem As Integer
        Dim NonRepeatItem As Integer
        Dim RepeatItem As Integer
        Dim PKItemNum As Integer
        Dim rr As RuleRecord

        parentRec = CType(Me._parentTable.NewRecord(), DataRecord)
        'for every array element whose information repeats OTHER than those elements which contain the key values,
        'set the value in the rule for this record.
        'Keep in mind that the GetPartitionedArrayWrite hashtable collection returned has, for the parent table,
        'a hashtable containing the indices of DataArray that repeat.  So, for each DataArray item that repeats,
        'write out the RuleRecord.DestinationFieldID with the DataArray element specified in ArrayElementID for
        'that DataArray position.  For any particular value for the repeating element, say 4, in the DataArray,
        'the *same* field in the destination table gets set, but as the offset of the repeating item increments,
        'the destinationFieldID's value gets set as determined by the collection that GetPartitionedArrayWrite returns.
        '
        'this is the ramp up information - anything not in a repeating field is always at the same ArrayElementID,
        'from the beginning of the array to the first array element.

        For NonRepeatItem = 0 To Me._firstRepArrItem - 1

            'Check if the current array position is the start of a classifier group.  If so, get the
            'UserDefdClassSetID and write it to the table, then jump over the classifiers that follow.
            If NonRepeatItem = firstIndexOfClassifierValueID Then
                ' The same skip applies in the prefix. Elements from
                ' firstIndexOfClassifierValueID up to, but not including, that index plus
                ' GetNumberOfClassifiers are passed over. The element right after them is
                ' mapped in the same pass.
                parentRec.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, NonRepeatItem, 0)
                NonRepeatItem += classifierObject.GetNumberOfClassifiers
            End If 'NonRepeatItem = firstIndexOfClassifierValueID

            rr = CType(Me._rrList(NonRepeatItem), RuleRecord)
            If Not rr Is Nothing Then
                parentRec.Item(CType(rr("DestinationFieldID"), Integer)) = DataArray(CType(rr("ArrayElementID"), Integer))
            End If
        Next

        'This is where, for at most Me._numKeyFieldsPerRepeat times per DataArray, we write a destination
        'record in the child table.  This repeat is done for the number of reps there are in the array,
        'and there are exactly that many records that get added to the child table.
        'Note that the child table information gets repeated each row.  Since FKFieldIDs are stored in the child
        'table, all we do is map the ParentRec's *primary key* fields to the child tables FKFieldID fields for
        'each child record in the compounded relationships.  This causes nice relationships.
        For CtArrayItem = Me._firstRepArrItem To DataArrayLimit - 1 Step Me._colsPerRepeat

            'Check if the current array position is the start of a classifier group.  If so, get the
            'UserDefdClassSetID and write it to the table, then jump over the classifiers that follow.
            If CtArrayItem = firstIndexOfClassifierValueID Then
                ' The classifier set ID goes into the single open parent record, not into the
                ' child record. Advancing CtArrayItem shifts the start of this group and of
                ' all later groups by GetNumberOfClassifiers.
                parentRec.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, CtArrayItem, 0)
                CtArrayItem += classifierObject.GetNumberOfClassifiers
            End If 'Ct = firstIndexOfClassifierValueID

            childRec = CType(Me._childTable.NewRecord(), DataRecord)

            'by having the parentRec deal with the primary key fields rather than _child rec deal with its parent
            'foreign key fields, we ensure that mapped primary key fields get translated to the foreign key fields
            'of *only* the child tables' foreign key fields.
            For PKItemNum = 0 To Me._numParentPrimKeyFields - 1
                'we know ParentRec (current record in table) fields will always be the primary key fields,
                'since these form the foreign keys, in a general relationalship that is based on a primary key/foreign key
                'relationship.
                childRec(Me._foreignKeyFieldIDs(PKItemNum)) = parentRec(PKItemNum)
            Next

            ' Implied keys are looked up in _repKeyValues instead of being read from the
            ' array. The lookup key is an integer quotient, because \ truncates. With
            ' _firstRepArrItem 5 and _colsPerRepeat 3, groups starting at 5, 8 and 11 give
            ' (5-5)\3 = 0, (8-5)\3 = 1 and (11-5)\3 = 2. With _colsPerRepeat 1, groups at 5, 6
            ' and 7 also give 0, 1 and 2. A classifier skip above that moved CtArrayItem moves the
            ' quotient too. Each stored value is cast to DataRecord and read by position, so
            ' its fields must come in the same order as _repKeyFieldIDs.
            If Me._repKeyDataImplied Then

                'if not in the data, then always find the repeating key field values from the list.
                For PKItemNum = 0 To UBound(Me._repKeyFieldIDs)
                    'the row number in the child table is the Index in the Me._repKeyFields hashtable, and the column is
                    'is based on the classifier's key field that gives it a value to the position that it needs to have
                    'in the child table - by adding its ordinal position to the list returned to the number 1 [one],
                    'and multiplying this value by Me._colsPerRepeat.
                    RepeatItem = RepeatGroup(CtArrayItem)
                    childRec(Me._repKeyFieldIDs(PKItemNum)) = CType(Me._repKeyValues(RepeatItem), DataRecord)(PKItemNum)
                Next

            End If


            'Assigning the Rule Record columns to the values in the current non-repeating element.
            'what fields in the current row of the repeating data (now no longer contains parent information,
            'as this was eaten up in the ramp-up) are child fields.
            For NonRepeatItem = 0 To Me._colsPerRepeat - 1

                ' Child rules are keyed by the first group's positions. CtArrayItem may
                ' already include a classifier skip, which then shows up in RepeatItem.
                rr = CType(Me._rrcList(Me._firstRepArrItem + NonRepeatItem), RuleRecord)
                If Not rr Is Nothing Then
                    RepeatItem = CtArrayItem - Me._firstRepArrItem
                    childRec.Item(CType(rr("DestinationFieldID"), Integer)) = _
                        DataArray(CType(rr("ArrayElementID"), Integer) + RepeatItem)
                End If

            Next

            childRec.Commit()

        Next

        'skip not over Non repeating *values* if DataArray has more elements than these indicate repeating elements.
        If DataArrayLimit < DataArray.Length Then
            'The situation is this:  We are taking information as if it were within one table, and move it accordingly.
            'In this case the arrays are marched across, and because the information should be coming in at the same
            'time (we hope) when it comes to grouping the information, the *last* group of fields are filled in with
            'information from the last parsed element.

            RepeatItem = Me._colsPerRepeat * (Me._numReps - 1)
            CtArrayItem = Me._firstRepArrItem + Me._colsPerRepeat
            ' As in the overload without classifiers, RepeatItem shifts each trailing value
            ' past the other groups, and is also used to find and read the classifier group.
            For Ct1 = CtArrayItem To UBound(DataArray) - (RepeatItem)

                'Check if the current array position is the start of a classifier group.  If so, get the
                'UserDefdClassSetID and write it to the table, then jump over the classifiers that follow.
                If Ct1 + RepeatItem = firstIndexOfClassifierValueID Then
                    parentRec.Item("UserDefdClassSetID") = classifierObject.GetClassifierSetID(DataArray, Ct1, RepeatItem)
                    Ct1 += classifierObject.GetNumberOfClassifiers
                End If 'Ct1 = firstIndexOfClassifierValueID

                rr = CType(Me._rrList(Ct1), RuleRecord)
                If Not rr Is Nothing Then
                    parentRec.Item(CType(rr("DestinationFieldID"), Integer)) = _
                        DataArray(CType(rr("ArrayElementID"), Integer) + RepeatItem)
                End If

            Next 'Ct as integer

        End If

        'writes a record to a *parent* table, in this kind of relationship.
        parentRec.Commit()

        'by this point, everything's cool last thinger...
        Return True

    End Function


End Class
