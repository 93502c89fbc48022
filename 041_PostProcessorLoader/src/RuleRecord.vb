Option Explicit On
Option Strict On
Imports System.Data.OleDb
Imports Welvevik.VB.Comments
Imports Exceptions
Imports [Global].StringUtilities

<VBXmlCommentAttribute( _
"Encapsulates a DataRow containing information on converting a single " & _
"text file (or other data source) column to a field in a DataRecord object.", "")> _
Public Class RuleRecord

    '-----------------------------------------------------------------------
    '   MEMBER VARIABLES AND OBJECTS
    '-----------------------------------------------------------------------
    '_row holds the value of the column mapping, or field rule.
    Protected _row As DataRow

    <VBXC_ParamAttribute("dr", "The DataRow containing the data for " & _
            "this RuleRecord object.")> _
    <VBXmlCommentAttribute( _
"Makes a RuleRecord out of a DataRow.", _
    "Called only by the Rules object.  Do not call this constructor " & _
"directly from your code.")> _
    Public Sub New(ByRef dr As DataRow)

        ' Assign the row passed to the local variable.
        _row = dr
    End Sub 'New

    ' Gets or sets a column value of the rule by column position.
    Default Public Overloads Property Item(ByVal intIndex As Integer) As Object
        Get
            ' Setting a value writes straight into the DataRow held by the owning Rules
            ' DataSet. No copy is taken.
            Return _row(intIndex)
        End Get
        Set(ByVal Value As Object)
            _row(intIndex) = Value
        End Set
    End Property

    ' Gets or sets a column value of the rule by column name.
    Default Public Overloads Property Item(ByVal strIndex As String) As Object
        Get
            Return _row(strIndex)
        End Get
        Set(ByVal Value As Object)
            _row(strIndex) = Value
        End Set
    End Property

End Class 'RuleRecord

<VBXmlCommentAttribute( _
"The Rules class encapsulates the data conversion instructions for a " & _
"specific text output file or other data source.", _
"An instance of this class contains one set of rules for each specific " & _
"data source, and one mapping rule for each data source column " & _
"actually used.  Rules for columns that are discarded do not need to " & _
"be entered into the rules database.")> _
Public Class Rules
    Implements IDisposable
    '-----------------------------------------------------------------------
    '   MEMBER VARIABLES AND OBJECTS
    '-----------------------------------------------------------------------
    Protected _dsRules As DataSet

    'Disposed state of object.
    Private _disposed As Boolean = False

    <VBXmlCommentAttribute("The only constructor for this class.", "")> _
    <VBXC_ParamAttribute("ds", "DataSet that contains the rules needed " & _
                "for this Rules instance; rather than using this " & _
                "constructor directly, use the GetRulesSubset method of " & _
                "the RulesProvider class; this method knows exactly " & _
                "what needs to go in the DataSet passed to the " & _
                "constructor.")> _
    Public Sub New(ByRef ds As DataSet)

        ' Simply assign the parameter to the local variable.
        _dsRules = ds
    End Sub 'New

    ''' <summary>
    ''' After Dispose, the Item property and the Hashtable functions can no longer rely on the
    ''' rules DataSet.
    ''' </summary>
    Public Overloads Sub Dispose() Implements System.IDisposable.Dispose

        ' Call the overloaded Dispose method that contains
        ' the common code you want to be called whether the object is
        ' explicitly disposed or garbage collected.
        Dispose(True)

        ' Keep the garbage collector from calling Finalize() 
        ' on the object, because Finalize() would again call
        ' Dispose(Boolean) only this time with disposing = False 
        ' and attempt to re-destroy what we've just destroyed here.
        ' As we've already destroyed everything we need to now, no
        ' action is needed when garbage collection is run, any time
        ' in the future; we've performed disposal now and that's that.
        System.GC.SuppressFinalize(Me)
    End Sub

    Overridable Overloads Sub Dispose(ByVal disposing As Boolean)

        ' Only dispose once.
        If Not (_disposed) Then

            ' Call the Dispose method of any Component we keep in a member 
            ' variable.
            If disposing Then
                ' Only the DataSet is released. When called with disposing False, nothing is
                ' released, but the object is still marked as disposed.
                _dsRules.Dispose()
            End If
        End If

        ' Note disposing as done.
        _disposed = True
    End Sub 'Dispose

    <VBXmlCommentAttribute( _
"Gets a particular (indexed) value for the specific text file or other " & _
"data source for which this Rules object was created.", _
"Index 'ForeignKeyFieldIDs' returns an array of integers representing " & _
"the field IDs of the foreign keys in the child table; the field IDs " & _
"in the returned array occur in the same order that the respective " & _
"primary key fields with which join appear in the parent table.")> _
    <VBXC_ParamAttribute("strIndex", "The database column name index")> _
    Default Public Overloads ReadOnly Property Item( _
        ByVal strIndex As String) As Object
        Get
            ' A PostProcessorException from the helpers is rethrown as a RulesException that
            ' keeps the base exception as its inner exception.
            Try
                Select Case strIndex
                    ' The field ID list is read from the first repeating field rule and
                    ' returned as an Integer array.
                    Case "ForeignKeyFieldIDs", "RepKeyFieldIDs"
                        Return CreateIntegerArrayFor(strIndex, "tblRepFieldsRule")
                    ' True when the source has at least one repeating field rule, even if its
                    ' values are null.
                    Case "HasRepeatingColumns"
                        Return _dsRules.Tables("tblRepFieldsRule").Rows.Count <> 0
                    ' These keys come from the repeating field rule. When the source has none,
                    ' they return defaults: False, 0 or String.Empty.
                    Case "WritesToMultTables", _
                      "NumParentPrimKeyFields", "ChildTableName", _
                      "FirstRepeatedArrayItem", "ColumnsPerRepeat", _
                      "NumReps", "RepKeyDataImplied", "RepKeyValuesSQL"
                        Return DBValue(strIndex, "tblRepFieldsRule")
                    Case Else
                        ' Every key not listed above is read from the source rule. A key that
                        ' is no column of that table fails in DBValue.
                        Return DBValue(strIndex, "tblRecSourceRule")
                End Select
            Catch e As PostProcessorException
                Throw New RulesException(e.Message, e.GetBaseException)
            End Try
        End Get
    End Property

    <VBXC_ReturnsAttribute("A Hashtable containing all the column " & _
        "mappings (rules) for the data source for which this Rules " & _
        "object was created.")> _
  <VBXmlCommentAttribute( _
"Gets a Hashtable containing all the column mappings (rules) for " & _
"the data source for which this Rules object was created, where " & _
"data is only written to one destination table.  The Hashtable " & _
"key is the array element number each RuleRecord object maps into " & _
"the database.", _
"(As this destination table is technically the same as a 'parent' " & _
"table without a child, ParentRuleRecHashtable returns the same " & _
"Hashtable as RuleRecHashtable).")> _
    Public Function RuleRecHashtable() As Hashtable
        ' A source that writes to a single table uses the same rows as the parent table, those
        ' whose IsChildTableField is not true.
        Return ParentRuleRecHashtable()
    End Function

    <VBXC_ReturnsAttribute("A Hashtable containing all the column " & _
        "mappings (rules) for the parent table to which data from " & _
        "this data source will be written.")> _
  <VBXmlCommentAttribute( _
"Gets a Hashtable containing all the column mappings (rules) for " & _
"the parent table to which data from this data source will be " & _
"written.  The Hashtable key is the array element number each " & _
"RuleRecord object maps into the database.", _
"As a destination table that is a 'parent' can technically the be " & _
"'without child', RuleRecHashtable returns the same Hashtable as " & _
"ParentRuleRecHashtable.")> _
    Public Function ParentRuleRecHashtable() As Hashtable
        ' The filter is a DataTable.Select expression on the Boolean column IsChildTableField.
        Return GetRuleRecHashtable("NOT IsChildTableField")
    End Function

    <VBXC_ReturnsAttribute("A Hashtable containing all the column " & _
        "mappings (rules) for the child table to which data from this " & _
        "data source will be written.  The key is the array element " & _
        "number each RuleRecord object maps into the database.")> _
    <VBXmlCommentAttribute( _
"Gets a Hashtable containing all the column mappings (rules) for " & _
"the child table to which data from this data source will be " & _
"written.  The Hashtable key is the array element number each " & _
"RuleRecord object maps into the database.", "")> _
    Function ChildTableRuleRecHashtable() As Hashtable
        Return GetRuleRecHashtable("IsChildTableField")
    End Function

    <VBXmlCommentAttribute( _
"Helper function that returns a Hashtable of column rule DataRows " & _
"that match the passed filter.  The key is the array element " & _
"number each RuleRecord object maps into the database.", _
"Intended as a quick way to get a Hashtable of child column rules " & _
"vs a Hashtable of parent column rules.  To get rules for the " & _
"columns belonging to the child table, pass 'IsChildTableField' as " & _
"the filter.  To get the rules for columns belonging to the " & _
"parent table, pass 'NOT IsChildTableField'.")> _
    <VBXC_ReturnsAttribute("Hashtable of column rule DataRows that " & _
        "match the passed filter.")> _
    Protected Function GetRuleRecHashtable(ByVal strFilter As String) As Hashtable
        ' Hashtable.Add throws on a second row with the same ArrayElementID, so each
        ' ArrayElementID must be unique within the filtered rows. CInt fails on a null
        ' ArrayElementID.
        Dim dra() As DataRow
        Dim rulesHT As Hashtable
        Dim j As Integer

        ' Get array of rules out of our dataset.
        dra = _dsRules.Tables("tblColumnMapping").Select(strFilter)
        ' Create a Hashtable object.
        rulesHT = New Hashtable(dra.Length)
        ' For each item in the array of DataRows...
        For j = 0 To dra.Length - 1
            ' Add the datarows to the rules Hashtable.
            ' Key is the ArrayElementID column of the DataRow,
            ' the Value is a RuleRecord object created from that DataRow.
            rulesHT.Add( _
            CInt(dra(j)("ArrayElementID")), _
            New RuleRecord(dra(j)))
        Next j
        Return rulesHT
    End Function

    <VBXmlCommentAttribute( _
"Helper function that returns an integer array for either of two " & _
"of the indices for Item that return arrays, " & _
"'ForeignKeyFieldIDs', and 'RepKeyFieldIDs'.", _
"Intended just to re-use code.  Both calls get their array of values " & _
"from the same table, tblRecSourceRule.  They get their values by " & _
"splitting a comma-delimited list of numbers stored in the field " & _
"(if only one number, no comma.")> _
    <VBXC_ReturnsAttribute("Integer array for either of two of the " & _
        "indices for Item that return arrays.")> _
    <VBXC_ParamAttribute("strIndex", "The column name (string index of " & _
        "the column).")> _
    Protected Function CreateIntegerArrayFor(ByVal strIndex As String, _
    ByVal strTableName As String) As Integer()
        ' Only Rows(0) of strTableName is read. An empty table fails on that index before the
        ' DBNull check. The error message always takes FileNamePattern from tblRecSourceRule,
        ' whichever table is passed.
        Dim i As Integer
        Dim intArray() As Integer
        Dim csvArray() As String
        Dim strKeys As String

        ' Check for DBNull FK values, and raise exception if any found
        If _dsRules.Tables(strTableName).Rows(0)(strIndex) Is DBNull.Value Then
            ExceptionState.State = ExceptionState.ExceptionStateValues.AbortProcess

            Throw New RulesException(String.Format( _
            GetStringResource("PostLoaderError46"), strIndex, _
            CStr(_dsRules.Tables("tblRecSourceRule").Rows(0)("FileNamePattern"))))
        Else
            ' A stored value "12,7,3" gives {12, 7, 3}, and "5" gives {5}. An empty string
            ' splits into one empty element, which CInt cannot convert.
            strKeys = CStr(_dsRules.Tables(strTableName).Rows(0).Item(strIndex))

            ' Split the comma-delimited list of keys; a single key
            ' gives an array of length one.
            csvArray = strKeys.Split(New Char() {","c})

            ' Size the field ID array to the number of keys.
            ReDim intArray(csvArray.Length - 1)
            ' Convert each key to an integer.
            For i = 0 To intArray.Length - 1
                intArray(i) = CInt(csvArray(i))
            Next i
            Return intArray
        End If
    End Function

    <VBXC_ParamAttribute("strTableName", "The name of the table to find " & _
        "the column name (strIndex) in.")> _
  <VBXC_ReturnsAttribute( _
        "The database value for the passed Column Name (strIndex) " & _
        "in the DataTable whose name is passed.")> _
<VBXmlCommentAttribute( _
"Helper function that reduces the amount of code in Property Item.  " & _
"Intended just to re-use code.")> _
    <VBXC_ParamAttribute("strIndex", "An array of Object types " & _
        "representing the record passed from the RecordReader object.")> _
    Protected Function DBValue(ByVal strIndex As String, _
        ByVal strTableName As String) As Object

        Dim table As DataTable = _dsRules.Tables(strTableName)

        ' An empty tblRepFieldsRule means the source has no repeating fields, so each rep
        ' setting reads as its type's default rather than failing. An empty tblRecSourceRule
        ' means no rule matched the file name pattern, and the process is aborted.
        If table.Rows.Count = 0 Then
            If (strTableName = "tblRepFieldsRule") Then
                ' Return a default value for the column's type.
                Select Case table.Columns(strIndex). _
                DataType.Name.ToUpper()
                    Case "STRING"
                        Return String.Empty
                    Case "BOOLEAN"
                        Return False
                    ' Any type other than String or Boolean, dates included, gives the Integer
                    ' 0, not a value of the column's own type.
                    Case Else
                        Return 0
                End Select

            Else
                ' Exception is raised if first row does not exist(ie table.Rows(0))
                ExceptionState.State = _
                ExceptionState.ExceptionStateValues.AbortProcess

                Throw New RulesException(GetStringResource("PostLoaderError47"))
            End If
        Else
            ' Only the first row is read. The subset from GetRulesSubset is expected to hold
            ' one source rule and at most one repeating field rule.
            If Convert.IsDBNull(table.Rows(0)(strIndex)) Then
                ' Return a default value for the column's type.
                Select Case table.Columns(strIndex). _
                DataType.Name.ToUpper()
                    Case "STRING"
                        Return String.Empty
                    Case "BOOLEAN"
                        Return False
                    Case Else
                        Return 0
                End Select
            Else
                Return table.Rows(0)(strIndex)
            End If
        End If
    End Function
End Class

''' <summary>
''' All state is shared, so every caller sees the same loaded version until LoadAllRules is
''' called again.
''' </summary>
<VBXmlCommentAttribute( _
"Static (shared) class that loads all translation rules from the " & _
"rules data source, and provides the Translator class with the rules " & _
"needed to write a particular data source, such as a text file, " & _
"into the destination database.", _
"The version of rules that this class uses for any given run is " & _
"that stored in tblRuns in the ArchiveIndex database, or for new " & _
"runs, the version number stored in the Options dialog box.  " & _
"<br /><br />" & _
"Loading of the rules from the rules data source is handled " & _
"automatically in the background; no one method triggers this to " & _
"occur.")> _
Public Class RulesProvider

    '-----------------------------------------------------------------------
    '   MEMBER VARIABLES AND OBJECTS
    '-----------------------------------------------------------------------

    ' Relation name constants.
    Protected Const SOURCE_REP_RELATION_NAME As String = _
      "SourceRepRulesRelation"
    Protected Const SOURCE_COLMAP_RELATION_NAME As String = _
      "SourceColMapRulesRelation"

    ''' <summary>
    ''' Zero means no version has been loaded. LoadAllRules rejects zero.
    ''' </summary>
    Protected Shared rulesVersionID As Integer = 0

    ''' <summary>
    ''' This DataSet is kept across reloads. Its tables are cleared and refilled, not replaced.
    ''' </summary>
    Protected Shared allRules As DataSet

    ''' <summary>
    ''' Set only after a load completes without an exception. It is never reset to False.
    ''' </summary>
    Protected Shared rulesLoaded As Boolean

    ''' <summary>
    ''' The keys are 0 for column rules, 1 for repeating field rules and 2 for source rules.
    ''' </summary>
    Protected Shared daHashtable As Hashtable

    '-----------------------------------------------------------------------
    '   METHODS
    '-----------------------------------------------------------------------
    <VBXC_ParamAttribute("rulesVersionID", _
        "Rules version number.")> _
    <VBXmlCommentAttribute("Load all rules into the Rules Provider.", _
    "This must be called explicitly before accessing any other method in " & _
"this class. happens quietly in the background, any time a method or " & _
"property of this class is called and the rules have not yet been loaded " & _
"from the database.")> _
    Public Overloads Shared Sub LoadAllRules(ByVal rulesVersionID As Integer)

        Dim cn As OleDbConnection
        Dim cnString As String

        ' Fill parent table
        Dim daSourcesRules As OleDbDataAdapter
        ' Fill rep fields table
        Dim daRepFieldsRules As OleDbDataAdapter
        ' Fill column rules table
        Dim daColumnRules As OleDbDataAdapter

        Dim columnRulesSQL As String
        Dim repFieldRulesSQL As String
        Dim sourceRulesSQL As String
        Dim exY As Exception

        ' True on a reload. In that case the existing tables, schema and relations are reused
        ' instead of being built again.
        Dim rulesExistPrior As Boolean

        ' Exit with a descriptive message if no rules version number has
        ' been set.
        If rulesVersionID = 0 Then
            'Set abort state for critical absence of data
            ExceptionState.State = ExceptionState.ExceptionStateValues.AbortProcess

            ' Zero stands for an unset version and aborts the process before any database
            ' access.
            Throw New RulesProviderException(GetStringResource("PostLoaderError48"))
        Else
            ' Assign the passed rulesVersionID argument to the shared member 
            RulesProvider.rulesVersionID = rulesVersionID

            ' If the data set has already been created...
            If Not (allRules Is Nothing) AndAlso rulesLoaded Then
                ' ...and contains data, the rules have already been
                ' loaded and we are calling this method just to reload
                ' the newest rules for the next file to be processed.
                rulesExistPrior = True
                ' Empty the rules tables.
                With allRules
                    ' Child tables are cleared before tblRecSourceRule. The relations added on
                    ' the first load put a foreign key constraint on the parent, and
                    ' DataTable.Clear refuses to clear a parent table that still has child
                    ' rows.
                    .Tables("tblColumnMapping").Clear()
                    .Tables("tblRepFieldsRule").Clear()
                    .Tables("tblRecSourceRule").Clear()
                End With
            Else
                ' Otherwise, this data set is all new.
                allRules = New DataSet("AllRules")
            End If

            ' Create the data connection for the data adapters.
            cnString = PostOptions.ConnectionStringWithoutPath & PostOptions.ConversionRulesDBNameAndPath
            ' No connection is opened until the Try block below. The adapters only keep a
            ' reference to this connection.
            cn = New OleDbConnection(cnString)

            'Select only those records that match the rulesVersionID.
            sourceRulesSQL = "SELECT tblRecSourceRule.* " & _
            "FROM tblRecSourceRule " & _
            "WHERE tblRecSourceRule.RuleVersionID = " & rulesVersionID

            ' Create the adapter for the parent table.
            daSourcesRules = New OleDbDataAdapter(sourceRulesSQL, cn)
            ' Use the MissingSchemaAction property to tell the adapter to fill the
            ' DataSet with existing schema first, adding custom column properties
            ' or relations as defined in the schema.
            daSourcesRules.MissingSchemaAction = MissingSchemaAction.AddWithKey

            'Bring in just the repeating field rules that belong to the
            'source rules of this rules version.
            repFieldRulesSQL = "SELECT tblRepFieldsRule.* " & _
            "FROM tblRecSourceRule, tblRepFieldsRule " & _
            "WHERE tblRepFieldsRule.RecSourceRuleID=tblRecSourceRule.RecSourceRuleID " & _
            "AND tblRecSourceRule.RuleVersionID=" & _
            rulesVersionID
            ' Create the adapter for the rep fields table.
            daRepFieldsRules = New OleDbDataAdapter(repFieldRulesSQL, cn)
            ' Use the MissingSchemaAction property to tell the adapter to fill the
            ' DataSet with existing schema first, adding custom column properties
            ' or relations as defined in the schema.
            daRepFieldsRules.MissingSchemaAction = MissingSchemaAction.AddWithKey

            ' The same join pattern as the repeating field query keeps column mappings
            ' restricted to the selected version.
            columnRulesSQL = "SELECT tblColumnMapping.* " & _
            "FROM tblRecSourceRule, tblColumnMapping " & _
            "WHERE tblColumnMapping.RecSourceRuleID=tblRecSourceRule.RecSourceRuleID " & _
            "AND tblRecSourceRule.RuleVersionID=" & _
            rulesVersionID
            ' Create the adapter for the column rules table.
            daColumnRules = New OleDbDataAdapter(columnRulesSQL, cn)
            ' Use the MissingSchemaAction property to tell the adapter to fill the
            ' DataSet with existing schema first, adding custom column properties
            ' or relations as defined in the schema.
            daColumnRules.MissingSchemaAction = MissingSchemaAction.AddWithKey

            Try
                If cn.State <> ConnectionState.Open Then
                    cn.Open()
                End If
                ' Fill the data set with the required data from the database.
                daSourcesRules.Fill(allRules, "tblRecSourceRule")
                ' The parent table is filled first so that on a reload each repeating field
                ' and column mapping row finds its source rule. The existing relation
                ' constraints require that. The joins in the two child queries keep every
                ' child RecSourceRuleID within the loaded version's source rules.
                daRepFieldsRules.Fill(allRules, "tblRepFieldsRule")
                daColumnRules.Fill(allRules, "tblColumnMapping")

                ' Set up relations from the source rules to the repeating
                ' field rules and the column mapping rules.
                If rulesExistPrior = False Then
                    ' Relations are added only on the first load. A reload reuses the cleared
                    ' tables, which still hold these relations, and adding a second relation
                    ' with the same name would fail.
                    allRules.Relations.Add( _
                    SOURCE_REP_RELATION_NAME, _
                    allRules.Tables("tblRecSourceRule").Columns("RecSourceRuleID"), _
                    allRules.Tables("tblRepFieldsRule").Columns("RecSourceRuleID"))

                    allRules.Relations.Add( _
                    SOURCE_COLMAP_RELATION_NAME, _
                    allRules.Tables("tblRecSourceRule").Columns("RecSourceRuleID"), _
                    allRules.Tables("tblColumnMapping").Columns("RecSourceRuleID"))
                End If

                ' Database tables with AutoIncrement columns have had to be
                ' created without that property in order to not autoincrement
                ' when dataset tables are filled.  As a result, the seed
                ' values are no longer correct.  This code resets them to
                ' the correct values.
                With allRules.Tables("tblRecSourceRule").Columns(0)
                    ' Turn AutoIncrement back on.
                    .AutoIncrement = True
                    ' Get correct seed value from SQL table and assign the 
                    ' result to the AutoIncrementSeed property of this data
                    ' column.
                    .AutoIncrementSeed = GetAutoIncrementSeed("tblRecSourceRule", _
                    cn)
                End With
                ' The seed is the stored maximum key plus one. For example, a largest
                ' RecSourceRuleID of 57 gives a seed of 58, so rows added to the DataSet get
                ' 58, 59 and so on. tblRepFieldsRule gets no seed here.
                With allRules.Tables("tblColumnMapping").Columns(0)
                    ' Turn AutoIncrement back on.
                    .AutoIncrement = True
                    ' Get next available value from SQL table and assign the
                    ' result to the AutoIncrementSeed property of this data
                    ' column.
                    .AutoIncrementSeed = GetAutoIncrementSeed("tblColumnMapping", _
                    cn)
                End With

                ' On a reload these entries keep the adapters from the first load. The
                ' adapters built in this call are not stored.
                If rulesExistPrior = False Then
                    ' Put the data adapters in a hashtable for later use.
                    daHashtable = New Hashtable
                    With daHashtable
                        .Add(0, daColumnRules)
                        .Add(1, daRepFieldsRules)
                        .Add(2, daSourcesRules)
                    End With
                End If
            Catch exY
                ' The connection is closed here and again in Finally. The second check keeps a
                ' closed connection from being closed twice.
                If Not cn.State = ConnectionState.Closed Then
                    cn.Close()
                End If
                ' A failed reload leaves the tables cleared or part-filled, while rulesLoaded
                ' keeps whatever value it had before this call.
                ExceptionState.State = ExceptionState.ExceptionStateValues.AbortProcess
                Throw New RulesProviderException(exY.Message, exY)
            Finally
                ' Make sure we close the connection.
                If Not cn.State = ConnectionState.Closed Then
                    cn.Close()
                End If
            End Try

            ' If the code didn't leave unexpectedly the rules have loaded
            ' successfully.
            rulesLoaded = True
        End If
    End Sub 'LoadAllRules

    <VBXC_ParamAttribute("FileNamePattern", _
    "File name, or file name pattern, whose '#' signs, in practice, get " & _
    "replaced by a numeric postfix string.")> _
  <VBXC_ReturnsAttribute("the Rules object")> _
  <VBXmlCommentAttribute( _
"Create a Rules object encapsulating all translation rules needed " & _
"for a particular data source (text file, etc.).", "")> _
    Public Overloads Shared Function GetRulesSubset( _
    ByVal fileNamePattern As String) As Rules

        Dim eachSourceRuleRow As DataRow
        Dim eachColumnMapRule As DataRow
        Dim eachRepFieldRule As DataRow
        Dim docsPerSource() As DataRow
        Dim pagesPerDoc() As DataRow

        ' We must have loaded the rules...
        If rulesLoaded = False Then
            ' GetRulesSubset needs a prior LoadAllRules. Unlike the property accessors, it
            ' does not load the rules itself.
            Throw New RulesProviderException(GetStringResource("PostLoaderError49"))
        End If

        ' Make a copy of our previously loaded rules data set.
        Dim rulesSubset As DataSet = allRules.Copy()

        ' We must now find any sources that do NOT match the fileNamePattern
        ' and delete the related source rules, column rules and fields rules.
        Dim irrelevantSources As DataRow() = _
            rulesSubset.Tables("tblRecSourceRule").Select( _
          "FileNamePattern <> '" & fileNamePattern.Replace("'", "''") & "'")

        ' Loop through each irrelevant source.
        Dim j As Integer
        ' Every child row of an irrelevant source is removed before the source row itself.
        ' Afterwards the subset holds only rows for fileNamePattern, so Rules can read its
        ' values from Rows(0). allRules.Copy carries the relations, so GetChildRows works on
        ' the copied rows.
        For j = 0 To irrelevantSources.Length - 1
            eachSourceRuleRow = irrelevantSources(j)


            ' Now delete all repeating field rules for irrelevant source,
            ' including reference keys and data...
            docsPerSource = eachSourceRuleRow.GetChildRows( _
            SOURCE_REP_RELATION_NAME)
            ' Loop through each documents per source row and remove that
            ' record for each column mapping row to which it is related.
            With rulesSubset.Tables("tblRepFieldsRule").Rows
                ' The removal is made through the subset table, so allRules is never touched.
                For Each eachRepFieldRule In docsPerSource
                    .Remove(eachRepFieldRule)
                Next eachRepFieldRule
            End With

            ' ...and all column mapping rules, as well.
            ' Get related child rows, if any rules exist for the current
            ' source rule.
            pagesPerDoc = eachSourceRuleRow.GetChildRows( _
            SOURCE_COLMAP_RELATION_NAME)
            ' Loop through each page per doc row and remove that record
            ' for each column mapping row to which it is related.
            With rulesSubset.Tables("tblColumnMapping").Rows
                For Each eachColumnMapRule In pagesPerDoc
                    .Remove(eachColumnMapRule)
                Next eachColumnMapRule
            End With

            ' Remove the source rule itself, completing the elimination of
            ' this source's rules from the subset.
            rulesSubset.Tables("tblRecSourceRule").Rows.Remove( _
            eachSourceRuleRow)
        Next j

        ' These three Select calls return arrays that nothing uses, so they do not change the
        ' subset's contents.
        rulesSubset.Tables("tblRecSourceRule").Select()
        rulesSubset.Tables("tblRepFieldsRule").Select()
        rulesSubset.Tables("tblColumnMapping").Select()

        ' Make the returned Rules object.
        Return New Rules(rulesSubset)
    End Function

    <VBXmlCommentAttribute( _
"Retrieves the value for AltFileNamePattern from the table tblRecSourceRule, " & _
"where FileNamePattern = fileNamePattern.")> _
    Public Shared ReadOnly Property AltFileNamePattern( _
    ByVal fileNamePattern As String) As String
        Get
            ' If allRules is empty return an error message and exit.
            If rulesVersionID = 0 AndAlso Not rulesLoaded Then
                ' This check throws only when both no version is set and the rules are not
                ' loaded.
                Throw New RulesProviderException( _
                GetStringResource("PostLoaderError49"))
            End If

            Dim cTable As DataTable

            Dim sourceRule As DataRow

            cTable = allRules.Tables("tblRecSourceRule")

            ' Indexing (0) throws when no source rule matches the pattern and version.
            sourceRule = cTable.Select("RuleVersionID = " & rulesVersionID & _
            " AND FileNamePattern = '" & fileNamePattern.Replace("'", "''") & "'")(0)

            ' A null AltFileNamePattern is returned as String.Empty.
            If Not Convert.IsDBNull(sourceRule("AltFileNamePattern")) Then
                Return CStr(sourceRule("AltFileNamePattern"))
            Else
                Return String.Empty
            End If
        End Get
    End Property

    <VBXmlCommentAttribute( _
"Retrieves a hashtable containing file name patterns and " & _
"corresponding postfix values (if the exist).", _
"Information is retrieved from tblRecSourceRule in ArchiveIndexDB.")> _
    <VBXC_ReturnsAttribute("Hashtable of file name patterns (key) with " & _
    "its corresponding postfix (value), if it exists.")> _
    Public Overloads Shared Function GetFileNamePatternTable() As Hashtable
        If Not rulesLoaded AndAlso Not rulesLoaded Then
            Throw New RulesProviderException(GetStringResource("PostLoaderError49"))
        End If

        Dim source As DataRow
        Dim sourceRules() As DataRow
        Dim nametable As New Hashtable

        ' Get the sources table from allRules dataset.
        ' Loop through all rows creating a Hashtable of file names to
        ' add to the file loader object.
        sourceRules = allRules.Tables("tblRecSourceRule").Select()

        ' All rows here belong to the loaded version. If two rows share a pattern, the first
        ' row's PostfixSQL is kept.
        For Each source In sourceRules
            ' If the namestable Hashtable does not already contain this
            ' file name pattern, add it.
            If nametable.Contains(source("FileNamePattern")) = False Then
                ' A null PostfixSQL is stored as Nothing, so the pattern is still listed as a
                ' key.
                If Convert.IsDBNull(source("PostfixSQL")) Then
                    nametable.Add(source("FileNamePattern"), Nothing)
                Else
                    nametable.Add(source("FileNamePattern"), source("PostfixSQL"))
                End If
            End If
        Next

        Return nametable
    End Function

    <VBXmlCommentAttribute("ArrayList of names of all tables to which the " & _
    "Translator must write.", "This function is needed so that DestDB " & _
    "knows which empty tables to load.")> _
    <VBXC_ReturnsAttribute("ArrayList of names of all tables to which " & _
    "the Translator must write.")> _
    Public Overloads Shared Function GetDestTableList() As ArrayList
        If Not rulesLoaded AndAlso Not rulesLoaded Then
            Throw New RulesProviderException(GetStringResource("PostLoaderError49"))
        End If

        Dim tableName As String
        Dim eachSourceRuleRow As DataRow
        Dim eachRepFieldRuleRow As DataRow
        Dim arrayOfTableNames As New ArrayList

        ' Make a list of tables for loading, removing any duplicates by
        ' checking it each time we add an element to it.
        ' Loop through each source rule.
        For Each eachSourceRuleRow In _
        allRules.Tables("tblRecSourceRule").Select()
            ' Make sure the ParentTableName isn't null.
            If eachSourceRuleRow("ParentTableName") Is DBNull.Value Then
                'Set abort state for critical absence of data
                ExceptionState.State = ExceptionState.ExceptionStateValues.AbortProcess

                'The file name pattern is used to track the source here.
                Throw New RulesProviderException(String.Format( _
                GetStringResource( _
                "PostLoaderError50"), _
                CStr(eachSourceRuleRow("FileNamePattern"))))
            End If
            ' A source rule without a ParentTableName aborts the process. A repeating field
            ' rule without a ChildTableName is skipped below.
            tableName = CStr(eachSourceRuleRow("ParentTableName"))
            ' If table name not yet found, add it.
            If Not (arrayOfTableNames.Contains(tableName)) Then
                ' ArrayList.Contains compares strings with case, so "Orders" and "ORDERS"
                ' would both be listed.
                arrayOfTableNames.Add(tableName)
            End If
        Next eachSourceRuleRow

        ' Now repeat for all of the rep fields rules.
        ' Loop through each rep fields rule.
        For Each eachRepFieldRuleRow In _
        allRules.Tables("tblRepFieldsRule").Select()
            ' Make sure the ChildTableName isn't null.
            If Not (eachRepFieldRuleRow("ChildTableName") Is DBNull.Value) Then
                tableName = CStr(eachRepFieldRuleRow("ChildTableName"))
                ' If the table isn't already in our table list,
                If Not (arrayOfTableNames.Contains(tableName)) Then
                    ' ...add it to our table list.
                    arrayOfTableNames.Add(tableName)
                End If
            End If
        Next eachRepFieldRuleRow

        Return arrayOfTableNames
    End Function

    ''' <summary>
    ''' Column 0 must be the single AutoIncrement primary key, because its name builds the MAX
    ''' query.
    ''' </summary>
    <VBXmlCommentAttribute( _
"Gets the value for the AutoIncrementSeed for the table with the " & _
"specified name from data source.", _
"This function only works for a table whose primary key is a single " & _
"AutoIncrement field, with numeric index 0.")> _
  <VBXC_ParamAttribute("tableName", "Name of table for which to find " & _
    "AutoIncrementSeed.")> _
  <VBXC_ParamAttribute("cn", "An *open* OleDBConnection object.")> _
    <VBXC_ReturnsAttribute("A long integer value, the valid " & _
        "AutoIncrementSeed value for the specified table.")> _
    Protected Overloads Shared Function GetAutoIncrementSeed( _
    ByVal tableName As String, _
    ByRef cn As OleDbConnection) As Integer

        Dim cmd As OleDbCommand
        Dim strCmd As String
        Dim targetTable As DataTable

        targetTable = allRules.Tables(tableName)
        ' AutoIncrement is switched on here as well, so the column counts from the returned
        ' seed.
        targetTable.Columns(0).AutoIncrement = True

        ' The aggregate is taken over the whole table, not just the loaded version, so new
        ' keys come after every stored key. The caller must pass an open connection.
        strCmd = "SELECT max(" & tableName & "." & _
        targetTable.Columns(0).ColumnName & _
        ") AS nextAutoIncrementNumber" & _
        " FROM " & tableName & ";"
        cmd = New OleDbCommand(strCmd, cn)

        ' Get next autoincrement value.
        ' Sets the table's autoincrement seed to the maximum AutoIncrement
        ' value plus 1.  The autoincrement function uses the AutoIncrementSeed
        ' value until that value has been filled, then it switches to
        ' AutoIncrementStep to set the value for every successive element
        ' created until the table is disposed of.
        If Convert.IsDBNull(cmd.ExecuteScalar) Then
            ' If table has no rows, return base value (1)
            Return 1
        Else
            ' Increment value by 1.
            Return CInt(cmd.ExecuteScalar) + 1
        End If

    End Function

    'Default constructor for RulesProvider
    Public Sub New()
        'do nothing here
    End Sub


End Class 'RulesProvider
