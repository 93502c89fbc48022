' Loads a series of text output files into database tables, one file at a time, by pairing a
' RecordReader with a Translator under a per-file Rules subset. For each file name in the
' hashtable, the manager fetches the rules for that file's pattern, points the shared reader and
' translator at it, reads records until end of file, then commits classifiers, saves the parent
' and optional child tables and empties them. NODIST.FIL, fluxind.out and distinds.out take their
' own paths: aggregating into DataTables through a DataRelation, or handing off to aggregator
' classes, and then writing through OleDb adapters. The reader, translator and current rules are
' fields reused across files, so files run strictly in sequence. StopRequested is polled between
' files and before saves, and Dispose releases the reader, rules and translator in a fixed order.
Option Strict On
Option Explicit On 

Imports Welvevik.VB.Comments
Imports System.IO
Imports SystemInterfaces
Imports System.Threading
Imports System.Globalization
Imports Logger
Imports [Global]
Imports PostProcessorLoader.RecordReader
Imports PostProcessorLoader.RulesProvider
Imports PostProcessorLoader.Translator

''' <summary>
''' Owns one RecordReader and one Translator for its whole life and reuses them for every file, so
''' two translation runs on the same instance must not overlap.
''' </summary>
<VBXmlCommentAttribute("Encapsulates management of the data translation process.", "In order to function, TranslatorManager expects the dataset in the DestDB object to be set up with schema before translation occurs; no data need be in the table, except for tblTableIndex (which lists the tables to which the Translator writes).<br /><br />There is no need for a TranslatorManager class for the Translator to work; this is just a clean way of organizing the translation process in this particular application; a different implementation of TranslatorManager, or an entirely different approach could work just as well.")> _
Public Class TranslatorManager
    Implements IDisposable

    ''' <summary>
    ''' Rules for the file now being processed, replaced on every loop pass; it is read by keys such
    ''' as ParentTableName, ChildTableName, LinesPerTextFileRec and NumCRLFsBetweenRecs, and Dispose
    ''' releases whichever set was loaded last.
    ''' </summary>
    Private _fileRules As Rules
    ''' <summary>
    ''' Single reader whose TextFileName is reassigned per file; its record layout must be set
    ''' before IsEOF or ReadRecord is used.
    ''' </summary>
    Private _reader As RecordReader
    Private _translator As Translator
    Private _destDB As DestDB
    ''' <summary>
    ''' Keys are file names, values are the file pattern strings fed to RulesProvider; Hashtable key
    ''' order is unspecified, so files are not processed in insertion order.
    ''' </summary>
    Private _fileNamesFilePatterns As Hashtable
    ''' <summary>
    ''' Directory joined with Path.Combine to each file name key.
    ''' </summary>
    Private _filePath As String
    Private _warningState As Boolean
    Private _disposed As Boolean
    ''' <summary>
    ''' Polled only at file boundaries and before table saves, never inside a record loop, so a file
    ''' being read is always read to its end.
    ''' </summary>
    Private _stopRequested As Boolean
    Private _loaderGUI As frmLoader
    Public ds As New DataSet
    ''' <summary>
    ''' Checked in doTranslation against names that were lower-cased and trimmed, so entries only
    ''' match if stored in lower case.
    ''' </summary>
    Dim tableNamesToIgnoreDuringLoad As New ArrayList

    ''' <summary>
    ''' Compared to file names after trimming and upper-casing both sides, so matching ignores case
    ''' and surrounding spaces.
    ''' </summary>
    Const _kDistIndsOutFileName As String = "distinds.out"
    Const _kFluxIndsOutFileName As String = "fluxind.out"

    ''' <summary>
    ''' Occurs when the translator reports it has read (and translated to be loaded to database) another record.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event RecordRead(ByVal Percentage As Integer)
    ''' <summary>
    ''' Occurs when TranslatorManager transitions from one file to the next
    ''' </summary>
    ''' <remarks></remarks>
    Public Event FileOpening(ByVal fileName As String)
    ''' <summary>
    ''' Occurs when TranslatorManager is done executing.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event TranslationDone()

    <VBXC_ParamAttribute("filePath", "A path to be attached to each filename passed in fileNamesFilePatterns."), _
     VBXC_ParamAttribute("destDB", "The DestDB object, which encapsulates the destination database the Translator will write to."), _
     VBXC_ParamAttribute("fileNamesFilePatterns", "A hashtable the TranslatorManager can use to look up the filepattern string for a given filename.  The TranslatorManager feeds this filepattern string to the RulesProvider in order to get a Rules object with the correct subset of rules for this file."), _
     VBXmlCommentAttribute("Constructor.", "")> _
    Public Sub New(ByRef destDB As DestDB, ByRef fileNamesFilePatterns As Hashtable, ByVal filePath As String, ByVal loaderGUI As frmLoader)
        ' Errors during setup are re-thrown as TranslatorManagerException, so callers see one
        ' exception type from construction.
        Try
            ' Uses a fixed culture on this thread so culture-sensitive conversions such as CDbl
            ' and CInt read numbers the same way on every machine; doTranslation sets it again
            ' because it may run on another thread.
            Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-CA")
            _loaderGUI = loaderGUI
            Me._warningState = False
            Me._fileNamesFilePatterns = fileNamesFilePatterns
            Me._filePath = filePath
            _translator = New Translator()
            _reader = New RecordReader()
            _destDB = destDB
            ' From here on, Translate writes its rows into the DataSet held by this DestDB.
            _translator.setDestinationDB(_destDB)
        Catch ppException As PostProcessorException
            ' Keeps the root cause as the inner exception rather than the PostProcessorException
            ' wrapper.
            Throw New TranslatorManagerException(ppException.Message, ppException.GetBaseException)
        Catch e As Exception
            ' Sets the shared exception state flag only for unexpected exceptions, not for
            ' PostProcessorException.
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Exception
            Throw New TranslatorManagerException(e.Message, e)
        End Try
    End Sub

    ''' <summary>
    ''' Public entry of the dispose pattern; suppressing finalization is safe because the Boolean
    ''' overload does all the cleanup.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Closes the reader's current file without disposing anything, so the manager stays usable
    ''' afterwards.
    ''' </summary>
    Friend Sub CloseLastFile()
        _reader.CloseFile()
    End Sub

    ''' <summary>
    ''' _fileRules is disposed only when a translation run has set it. Later calls return at once because of
    ''' _disposed.
    ''' </summary>
    Public Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Makes repeated Dispose calls harmless; the flag is also what makes both translation
        ' methods refuse to run afterwards.
        If Me._disposed Then
            Return
        End If
        ' Only the explicit Dispose path touches the managed members; a call with False just marks
        ' the object disposed.
        If (disposing) Then
            'NOTE:  YOU SHOULD ABIDE BY A STRICT ORDER WHEN DISPOSING
            _reader.CloseFile()
            If Not _fileRules Is Nothing Then
                _fileRules.Dispose()
            End If
            ' The reader and translator are disposed after the file is closed and the rules are
            ' released.
            _reader.Dispose()
            _translator.Dispose()
        End If

        ' Note that this is not thread safe.
        Me._disposed = True
    End Sub


    ''' <summary>
    ''' Cancellation is cooperative: setting the flag stops work only at the next check, never
    ''' partway through a file.
    ''' </summary>
    <VBXmlCommentAttribute("Gets or sets StopRequested, a flag for the TranslatorManager to wrap up its current process and exit itself.", "Set this value to true when a user has chosen to cancel the process mid-run.")> _
    Public Property StopRequested() As Boolean
        Get
            Return Me._stopRequested
        End Get
        Set(ByVal Value As Boolean)
            Me._stopRequested = Value
        End Set
    End Property

#Region "Post processor empty methods"

    ''' <summary>
    ''' Widens a record by two slots and fills them with two sums, giving back the new array and
    ''' also replacing the caller's array because rec is ByRef.
    ''' </summary>
    Private Function AddGrossGrowthToMyRec(ByRef rec() As Object) As Object()
        ' The VB upper bound rec.Length + 1 gives rec.Length + 2 elements, e.g. a 42-field record
        ' becomes 44 slots, with indexes 42 and 43 free for the sums.
        Dim tempRec((rec.Length + 1)) As Object
        For i As Integer = 0 To rec.Length - 1
            tempRec.SetValue(rec(i), i)
        Next
        ' Sums are computed only when field 2 converts to 0; otherwise both new slots are 0.0, and
        ' the sum branch needs at least 42 fields because it reads index 41.
        If CInt(rec(2)) = 0 Then
            ' Example: fields 32, 36, 37, 38 and 39 equal to 1, 0.5, 0.5, 0.5 and 0.5 give a site
            ' sum of 3.0, stored in the next-to-last slot.
            Dim siteGrossGrowth As Double = CDbl(rec(32)) + CDbl(rec(36)) + CDbl(rec(37)) + CDbl(rec(38)) + CDbl(rec(39))
            Dim spuGrossGrowth As Double = CDbl(rec(33)) + CDbl(rec(40)) + CDbl(rec(41))
            tempRec.SetValue(siteGrossGrowth, tempRec.Length - 2)
            tempRec.SetValue(spuGrossGrowth, tempRec.Length - 1)
        Else
            tempRec.SetValue(0.0, tempRec.Length - 2)
            tempRec.SetValue(0.0, tempRec.Length - 1)
        End If
        rec = tempRec
        Return rec
    End Function

    'Modifying the loader so as to initiate the storing of the classifiers in a buffered manner
    Private Sub LoadFluxInd(ByVal fluxIndPathnName As String, ByVal classifierObject As classifiers)
        ' Takes the parent table named by the current rules out of DestDB and hands it, with the
        ' file path and connection, to AggregateFluxes.Load along with the fixed list of source
        ' column indexes.
        Dim sourceTable As New DataTable
        Dim cleanTable As New DataTable
        sourceTable = _destDB.GetTable(_fileRules("ParentTableName").ToString)
        ' Unlike the distinds.out path, the table is removed from DestDB before aggregation
        ' starts.
        _destDB.Remove(_fileRules("ParentTableName").ToString)
        Dim sourceIndColNumsCSV() As Integer = {1, 2, 3, 4, 39, 40, 41, 42, 43, 44}
        Dim destIndColNumsCSV() As Integer = {0}
        Dim fluxesAgg As New AggregateFluxes()
        cleanTable = fluxesAgg.Load(fluxIndPathnName, _destDB.getConnection, sourceTable, sourceIndColNumsCSV, classifierObject, True, 0, 1)
    End Sub

#End Region


    ''' <summary>
    ''' Aggregates distinct records in memory by SPUID, DistTypeID and TimeStep, summing DistArea
    ''' and DistProduct, and inserts the totals into tblDistIndicators of the database at the given
    ''' path.
    ''' </summary>
    Private Sub LoadDistInds(ByVal rrdbPathandName As String)
        Dim qryText As String = "SELECT * FROM tblDistIndicators"
        Dim ole1 As OleDb.OleDbConnection = New OleDb.OleDbConnection(PostOptions.ConnectionStringWithoutPath & rrdbPathandName)
        Dim da1 As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(qryText, ole1)
        ' Creating the command builder attaches it to the adapter, which is how Update later gets
        ' an INSERT command.
        Dim ocb1 As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(da1)

        Dim parentColumns() As DataColumn
        Dim childColumns() As DataColumn
        Dim newRow(2) As Object
        Dim cols1(4) As Object
        Dim _distDt1 As DataTable = New DataTable
        Dim _distDt2 As DataTable = New DataTable
        _distDt1.Columns.Add("SPUID")
        _distDt1.Columns.Add("DistTypeID")
        _distDt1.Columns.Add("TimeStep")
        _distDt2.Columns.Add("SPUID")
        _distDt2.Columns.Add("DistTypeID")
        _distDt2.Columns.Add("TimeStep")
        ' Only the child table holds the measures as Double; the parent gets them later as
        ' computed columns.
        _distDt2.Columns.Add("DistArea", GetType(Double))
        _distDt2.Columns.Add("DistProduct", GetType(Double))
        Dim ds As DataSet = New DataSet()
        ds.Tables.Add(_distDt1)
        ds.Tables.Add(_distDt2)

        'parent columns
        parentColumns = New DataColumn(2) {}
        parentColumns.SetValue(_distDt1.Columns(0), 0)
        parentColumns.SetValue(_distDt1.Columns(1), 1)
        parentColumns.SetValue(_distDt1.Columns(2), 2)

        'child columns##REMEMBER only the names on the parent and child tables have to match to build the relation##
        childColumns = New DataColumn(2) {}
        childColumns.SetValue(_distDt2.Columns(0), 0)
        childColumns.SetValue(_distDt2.Columns(1), 1)
        childColumns.SetValue(_distDt2.Columns(2), 2)

        ' Adding this relation to a DataSet creates a unique constraint on the three parent
        ' columns and a foreign key on the child, so each key combination has exactly one parent
        ' row and each child row needs a matching parent.
        Dim ParChilRelation As DataRelation = New DataRelation("ParChil", parentColumns, childColumns)
        ds.Relations.Add(ParChilRelation)
        Dim _recNumber As Integer = 0
        While Not _reader.IsEOF()

            ' Field 3 maps to SPUID, field 2 to DistTypeID and field 1 to TimeStep, and fields 4
            ' and 5 are converted to Double for the measures.
            Dim rec() As Object = _reader.ReadRecord()
            Try
                _recNumber = _recNumber + 1
                newRow.SetValue(rec(3), 0)
                newRow.SetValue(rec(2), 1)
                newRow.SetValue(rec(1), 2)

                cols1.SetValue(rec(3), 0)
                cols1.SetValue(rec(2), 1)
                cols1.SetValue(rec(1), 2)
                cols1.SetValue(CDbl(rec(4)), 3)
                cols1.SetValue(CDbl(rec(5)), 4)

            Catch ex As Exception
                Log.WriteLine(String.Format(StringUtilities.GetStringResource("ExceptionOccuredWhileMappingRecord"), _recNumber) & ex.Message, EnumModule.LogIcons.Critical)
            End Try
            Try

                ' A second record with the same key breaks the parent's unique constraint; the
                ' exception is swallowed so only the first parent row stays, while every record
                ' still adds its own child row.
                _distDt1.Rows.Add(newRow)

            Catch ex As Exception

            End Try
            _distDt2.Rows.Add(cols1)

        End While
        'Add the Aggregation column into _distdt
        _distDt1.Columns.Add("DistArea", GetType(Double), "SUM(child.DistArea)")
        _distDt1.Columns.Add("DistProduct", GetType(Double), "SUM(child.DistProduct)")
        'Copy all rows into a new datatable 
        Dim _distDt3 As DataTable = New DataTable
        _distDt3.Columns.Add("SPUID")
        _distDt3.Columns.Add("DistTypeID")
        _distDt3.Columns.Add("TimeStep")
        _distDt3.Columns.Add("DistArea")
        _distDt3.Columns.Add("DistProduct")
        For j As Integer = 0 To _distDt1.Rows.Count - 1
            Dim rows(_distDt1.Columns.Count - 1) As Object
            For i As Integer = 0 To _distDt1.Columns.Count - 1

                rows.SetValue(_distDt1.Rows(j)(i), i)
            Next
            _distDt3.Rows.Add(rows)
        Next

        ' Each Added row becomes an INSERT, so the copy table's column names must match
        ' tblDistIndicators; the adapter opens and closes the connection itself.
        da1.Update(_distDt3)
    End Sub

    'Modifying the loader so as to initiate the storing of the classifiers in a buffered manner
    Private Sub LoadDistInds(ByVal distIndPathnName As String, ByVal classifierObject As classifiers)
        ' Hands the DestDB parent table for the current rules to AggregateDistIndicators.Load with
        ' a fixed list of source column indexes; the table stays in DestDB so
        ' AddTimeStep0ToDistInd can find it by the same name afterwards.
        Dim sourceTable As New DataTable
        Dim cleanTable As New DataTable
        sourceTable = _destDB.GetTable(_fileRules("ParentTableName").ToString)
        Dim sourceIndColNumsCSV() As Integer = {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
        Dim destIndColNumsCSV() As Integer = {0}
        Dim distIndsAgg As New AggregateDistIndicators()
        cleanTable = distIndsAgg.Load(distIndPathnName, _destDB.getConnection, sourceTable, sourceIndColNumsCSV, classifierObject, True, 0, 1)

    End Sub

    ''' <summary>
    ''' Same aggregation pattern as the first LoadDistInds, keyed on TimeStep, DistTypeID and
    ''' DistGrouopID, summing UndistArea and inserting the totals into tblDistNotRealized; the
    ''' reader must already point at the file.
    ''' </summary>
    Private Sub LoadDistUnRealized(ByVal rrdbPathAndName As String)
        Dim qryText As String = "SELECT * FROM tblDistNotRealized"
        Dim ole1 As OleDb.OleDbConnection = New OleDb.OleDbConnection(PostOptions.ConnectionStringWithoutPath & rrdbPathAndName)
        Dim da1 As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter(qryText, ole1)
        Dim ocb1 As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(da1)

        Dim parentColumns() As DataColumn
        Dim childColumns() As DataColumn
        Dim newRow(2) As Object 'non aggregate cols
        Dim cols1(3) As Object 'aggregate cols
        Dim _undistDt1 As DataTable = New DataTable
        Dim _undistDt2 As DataTable = New DataTable
        _undistDt1.Columns.Add("TimeStep")
        _undistDt1.Columns.Add("DistTypeID")
        _undistDt1.Columns.Add("DistGrouopID")
        _undistDt2.Columns.Add("TimeStep")
        _undistDt2.Columns.Add("DistTypeID")
        _undistDt2.Columns.Add("DistGrouopID")
        _undistDt2.Columns.Add("UndistArea", GetType(Double))
        Dim ds As DataSet = New DataSet()
        ds.Tables.Add(_undistDt1)
        ds.Tables.Add(_undistDt2)

        'parent columns
        parentColumns = New DataColumn(2) {}
        parentColumns.SetValue(_undistDt1.Columns(0), 0)
        parentColumns.SetValue(_undistDt1.Columns(1), 1)
        parentColumns.SetValue(_undistDt1.Columns(2), 2)

        'child columns##REMEMBER only the names on the parent and child tables have to match to build the relation##
        childColumns = New DataColumn(2) {}
        childColumns.SetValue(_undistDt2.Columns(0), 0)
        childColumns.SetValue(_undistDt2.Columns(1), 1)
        childColumns.SetValue(_undistDt2.Columns(2), 2)

        Dim ParChilRelation As DataRelation = New DataRelation("ParChil", parentColumns, childColumns)
        ds.Relations.Add(ParChilRelation)
        While Not _reader.IsEOF()

            Dim rec() As Object = _reader.ReadRecord()
            ' Only records with exactly five fields are used: fields 1 to 3 form the key and field
            ' 4 is the area.
            If Not IsNothing(rec) AndAlso rec.Length = 5 Then
                newRow.SetValue(rec(1), 0)
                newRow.SetValue(rec(2), 1)
                newRow.SetValue(rec(3), 2)

                cols1.SetValue(rec(1), 0)
                cols1.SetValue(rec(2), 1)
                cols1.SetValue(rec(3), 2)
                cols1.SetValue(CDbl(rec(4)), 3)
                Try
                    ' A duplicate key breaks the parent unique constraint and is ignored, so e.g.
                    ' records (1,2,3,10), (1,2,3,5) and (2,2,3,7) produce two parent rows with
                    ' UndistArea 15 and 7.
                    _undistDt1.Rows.Add(newRow)
                Catch ex As Exception
                End Try
                _undistDt2.Rows.Add(cols1)
            Else
                ' A record with a different field count is logged with its actual count against
                ' the expected five; a null or zero-length record gets the empty-record message
                ' instead, and neither stops the loop.
                Dim DestColCount As Integer = 5
                If Not IsNothing(rec) AndAlso rec.Length > 0 Then
                    Dim msg As String = String.Format(String.Format(StringUtilities.GetStringResource("SourceColCountNotMatchDestColCount"), rec.Length, DestColCount))
                    Log.WriteLine(msg, EnumModule.LogIcons.Exclamation)
                Else
                    Log.WriteLine(String.Format(StringUtilities.GetStringResource("emptyRecInNoDistIsRead"), DestColCount), EnumModule.LogIcons.Exclamation)
                End If

            End If

        End While
        'Add the Aggregation column into _distdt
        _undistDt1.Columns.Add("UndistArea", GetType(Double), "SUM(child.UndistArea)")
        'Copy all rows into a new datatable 
        Dim _undistDt3 As DataTable = New DataTable
        _undistDt3.Columns.Add("TimeStep")
        _undistDt3.Columns.Add("DistTypeID")
        _undistDt3.Columns.Add("DistGrouopID")
        _undistDt3.Columns.Add("UndistArea")
        For j As Integer = 0 To _undistDt1.Rows.Count - 1
            Dim rows(_undistDt1.Columns.Count - 1) As Object
            For i As Integer = 0 To _undistDt1.Columns.Count - 1

                rows.SetValue(_undistDt1.Rows(j)(i), i)
            Next
            _undistDt3.Rows.Add(rows)
        Next

        ' All copied rows are in the Added state, so each becomes an INSERT into
        ' tblDistNotRealized.
        da1.Update(_undistDt3)
    End Sub

    ''' We need to add records by copying the TimeStep=1 records, except with the TimeStep set to TimeStep=0, but without erasing the TimeStep=1 records.  Therefore, this method adds the TimeStep=0 records that are not on the data table to the data table.  The managed dbDataAdapter object for subsequent updating/saving.
    Private Sub AddTimeStep0ToDistInd()
        Try
            Dim sourceTbl As New DataTable
            ' Works on the parent table still held in DestDB after LoadDistInds.
            sourceTbl = _destDB.GetTable(_fileRules("ParentTableName").ToString)
            Dim timeStep1Arr() As DataRow
            timeStep1Arr = sourceTbl.Select("TimeStep = " & CStr(1))
            Dim timeStep1 As DataRow
            Dim idOffset As Integer = 1
            For Each timeStep1 In timeStep1Arr
                Dim rowToAdd As DataRow = sourceTbl.NewRow
                Dim i As Integer
                For i = 0 To sourceTbl.Columns.Count - 1
                    rowToAdd(i) = timeStep1(i)
                Next
                rowToAdd("TimeStep") = 0
                ' Because the row count grows with each Add, new IDs are consecutive, e.g. a table
                ' of 10 rows with 3 TimeStep 1 rows gets copies numbered 11, 12 and 13.
                rowToAdd("DistIndID") = sourceTbl.Rows.Count + idOffset
                sourceTbl.Rows.Add(rowToAdd)
            Next
            Dim sourceAdapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter("Select * from tblDistIndicators", _destDB.getConnection)
            Dim ocb1 As OleDb.OleDbCommandBuilder = New OleDb.OleDbCommandBuilder(sourceAdapter)
            ' GetChanges passes on only rows not in the Unchanged state; the new copies are Added,
            ' so they become INSERTs into tblDistIndicators.
            sourceAdapter.Update(sourceTbl.GetChanges)
        Catch ex As Exception
            ' Failures are logged as a warning and not re-thrown, so the run goes on to the next
            ' file.
            Log.WriteLine(StringUtilities.GetStringResource("PostLoaderError57") & vbNewLine & ex.Message, EnumModule.LogIcons.Exclamation)
        End Try

    End Sub

    Private Sub FinalizeDistIndLoad()
        ' The only work done to finish a distinds.out load is adding the TimeStep 0 copies.
        AddTimeStep0ToDistInd()
        Try

        Catch ex As Exception
            Log.WriteLine(StringUtilities.GetStringResource("PostLoaderError57") & vbNewLine & ex.Message, EnumModule.LogIcons.Exclamation)

        End Try
    End Sub
    ''' <summary>
    ''' Replaces the whole contents of tblFluxIndicators with the rows of qryLoader_FluxIndSums,
    ''' numbering the first column from 0; errors are logged and also shown in a message box.
    ''' </summary>
    Private Sub FinalizeFluxIndLoad()
        Try
            Dim sourceTable As New DataTable
            Dim destTable As New DataTable
            Dim SourceAdapter As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter("Select * from tblFluxIndicators", _destDB.getConnection)
            Dim SourceAdapter2 As OleDb.OleDbDataAdapter = New OleDb.OleDbDataAdapter("Select * From qryLoader_FluxIndSums", _destDB.getConnection)
            Dim ocb2 As OleDb.OleDbCommandBuilder
            SourceAdapter.Fill(sourceTable)
            SourceAdapter2.Fill(destTable)
            Dim h As Integer
            For h = 0 To sourceTable.Rows.Count - 1
                ' Rows loaded by Fill are Unchanged, so Delete only marks them Deleted and keeps
                ' them in the collection, which keeps the indexes stable while looping.
                sourceTable.Rows(h).Delete()
            Next
            ocb2 = New OleDb.OleDbCommandBuilder(SourceAdapter)
            ' Sends the DELETEs first; AcceptChanges then drops the deleted rows so the later
            ' GetChanges holds only the new rows.
            SourceAdapter.Update(sourceTable.GetChanges)
            sourceTable.AcceptChanges()
            Dim i As Integer = 0
            Dim row As DataRow
            For Each row In destTable.Rows
                Dim DestRow As DataRow = sourceTable.NewRow
                ' Column 0 gets a running number from 0; each query column is then copied by name,
                ' so every query column must also exist in the table.
                DestRow.Item(0) = i
                i = i + 1
                Dim col As DataColumn
                For Each col In destTable.Columns
                    DestRow.Item(col.ColumnName) = row.Item(col.ColumnName)
                Next
                sourceTable.Rows.Add(DestRow)
            Next
            SourceAdapter.Update(sourceTable.GetChanges)
        Catch ex As Exception
            Log.WriteLine(StringUtilities.GetStringResource("PostLoaderError57") & vbNewLine & ex.Message, EnumModule.LogIcons.Exclamation)
            MsgBox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Commits after each regular file and empties its tables, so memory holds one file's data at a
    ''' time.
    ''' </summary>
    <VBXmlCommentAttribute("The method that performs management of the translation/database writing process.", "This method is implemented to load a single file into DestDB's dataset at a time, then to flush it all to the data source." & _
     "After flushing data to the data source, all data loaded into the DataSet is deleted to save memory.")> _
    Public Sub doTranslation(ByVal archIndex As ArchiveIndexDB, ByVal classifierObject As classifiers, ByVal rrdbPathAndName As String)
        Dim fileName As Object
        Dim fileNameShort As String
        Dim classSetIndex As Integer
        Dim lastSVLIndex As Integer

        ' Culture is per thread, so it is set again here in case this runs on a thread other than
        ' the constructor's.
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-CA")
        If _disposed Then

            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Exception
            Throw New TranslatorManagerException(StringUtilities.GetStringResource("PostLoaderError53"))
        End If


        'This is for situations where live data is used to load, in which 
        'case the Loader will be loading all the data at once, so we'll have to 
        'loop through all the indicator files, and for each class file, load the 
        'data in it, and commit the classifiers that belong to that indicator 
        Dim t As Thread = Thread.CurrentThread

        ' Changes the calling thread itself: lowest priority, and marked background so it does not
        ' keep the process alive.
        t.Priority = ThreadPriority.Lowest

        t.IsBackground = True
        t = Nothing
        Try

            For Each fileName In _fileNamesFilePatterns.Keys

                ' Skips names in the ignore list and any name starting with "svl", both compared
                ' in lower case after trimming.
                If tableNamesToIgnoreDuringLoad.IndexOf(fileName.ToString.ToLower.Trim) = -1 AndAlso fileName.ToString.ToLower.Trim.StartsWith("svl") = False Then
                    If _stopRequested Then
                        Return
                    End If
                    fileNameShort = CStr(fileName)
                    ' Rules are looked up by the file's pattern and kept in the field so Dispose
                    ' can release the last set.
                    _fileRules = RulesProvider.GetRulesSubset(CStr(_fileNamesFilePatterns(fileName)))
                    _translator.setTextFileRules(_fileRules)
                    _reader.TextFileName = Path.Combine(_filePath, fileNameShort)
                    ' The lines per record and line breaks between records must be set before the
                    ' loop calls IsEOF or ReadRecord.
                    _reader.SetRecordAttributes(CInt(_fileRules("LinesPerTextFileRec")), _
                     CInt(_fileRules("NumCRLFsBetweenRecs")))
                    RaiseEvent FileOpening(CStr(fileName))
                    ' A negative index means the archive index has no classifier set for this
                    ' pattern, and records are then translated without classifiers.
                    classSetIndex = archIndex.whatIsFirstIndexOfClassifierSetID((_fileNamesFilePatterns(fileName)).ToString)
                    ' The three special files are loaded by their own routines and skip the
                    ' commit, save and empty steps that follow for ordinary files.
                    If fileNameShort.Trim.ToUpper = "NODIST.FIL" Then
                        Call LoadDistUnRealized(rrdbPathAndName)
                    ElseIf fileName.ToString.Trim.ToUpper = _kFluxIndsOutFileName.Trim.ToUpper Then

                        Call LoadFluxInd(Path.Combine(_filePath, fileNameShort.Trim), classifierObject)

                    ElseIf fileName.ToString.Trim.ToUpper = _kDistIndsOutFileName.Trim.ToUpper Then
                        Call LoadDistInds(Path.Combine(_filePath, fileNameShort.Trim), classifierObject)
                        Call FinalizeDistIndLoad()

                    Else
                        ' this code is executed until the end of the file is reached
                        ' each file has fields (like SVLID, SVLName) that classify the 
                        ' data that's being loaded; the StartID is to be used to isolate the beginning 
                        'record of the current SVL/classifier set; the rest of the records in 
                        'the file will be the indicators with this id  

                        If File.Exists(Path.Combine(_filePath, fileNameShort.Trim)) = True AndAlso _
                           New FileInfo(Path.Combine(_filePath, fileNameShort.Trim)).Length > 0 Then
                            ' Gives 0 when the name has no "SVL", otherwise its position plus one,
                            ' e.g. 4 for "SVL" at index 3; that value goes to the first ReadRecord
                            ' and drops by one per record.
                            lastSVLIndex = (fileNameShort.ToUpper.IndexOf("SVL") + 1)
                            While Not _reader.IsEOF()

                                If classSetIndex >= 0 Then

                                    Dim rec() As Object = _reader.ReadRecord(lastSVLIndex)

                                    ' Null or empty records are logged and skipped instead of
                                    ' being translated.
                                    If Not rec Is Nothing AndAlso rec.Length > 0 Then
                                        If fileName.ToString.Trim.ToUpper = _kFluxIndsOutFileName.Trim.ToUpper Then
                                            rec = Me.AddGrossGrowthToMyRec(rec)
                                        End If
                                        ' Progress is raised only when Translate returns True;
                                        ' DoEvents lets the form repaint because this loop may
                                        ' hold the UI thread.
                                        If _translator.Translate(rec, classSetIndex, classifierObject) Then
                                            RaiseEvent RecordRead(CInt(_reader.Percentage()))
                                            Application.DoEvents()
                                        End If

                                    Else
                                        Log.WriteLine("Loader just read an empty record from " & fileNameShort.Trim & "; Loader will try to ignore translating this empty record", EnumModule.LogIcons.Exclamation)
                                    End If

                                Else
                                    If _translator.Translate((_reader.ReadRecord(lastSVLIndex))) Then
                                        RaiseEvent RecordRead(CInt(_reader.Percentage()))
                                        Application.DoEvents()
                                    End If

                                End If
                                lastSVLIndex = lastSVLIndex - 1
                            End While

                        ElseIf Not File.Exists(Path.Combine(_filePath, fileNameShort.Trim)) = True OrElse _
                            New FileInfo(Path.Combine(_filePath, fileNameShort.Trim)).Length < 1 Then
                            Log.WriteLine(fileNameShort.Trim & " is either empty or does not exist... loader will try to ignore translating this file!!", EnumModule.LogIcons.Exclamation)
                        End If
                        ' Classifiers gathered while translating this file are committed before
                        ' its tables are saved.
                        classifierObject.commitClassifiersToPostDB()
                        If _stopRequested Then
                            Return
                        End If
                        If fileNameShort.Trim.ToUpper = _kDistIndsOutFileName.ToUpper.Trim Then
                            Call FinalizeDistIndLoad()
                        Else
                            ' The parent table is saved before the child; a stop request between
                            ' the two saves leaves the parent saved and the child not.
                            _destDB.SaveDataSet(CStr(_fileRules("ParentTableName")))
                            If Not _fileRules("ChildTableName") Is Nothing Then
                                If CStr(_fileRules("ChildTableName")) <> String.Empty Then
                                    If _stopRequested Then
                                        Return
                                    End If
                                    _destDB.SaveDataSet(CStr(_fileRules("ChildTableName")))
                                End If
                            End If

                        End If

                        ' Child then parent are emptied after saving so the next file starts with
                        ' empty tables.
                        If Not _fileRules("ChildTableName") Is Nothing Then
                            If CStr(_fileRules("ChildTableName")) <> String.Empty Then
                                _destDB.EmptyTable(_fileRules("ChildTableName").ToString)
                            End If
                        End If
                        _destDB.EmptyTable(_fileRules("ParentTableName").ToString)
                    End If
                End If
            Next

        Finally
            ' Runs on normal end, on a stop-triggered Return and on an exception; exceptions are
            ' not wrapped here, unlike in doTranslationForAPI.
            _reader.CloseFile()
        End Try


    End Sub

    <VBXmlCommentAttribute("The method that performs management of the translation/database writing process.", "This method is implemented to load a single file into DestDB's dataset at a time, then to flush it all to the data source." & _
     "After flushing data to the data source, all data loaded into the DataSet is deleted to save memory.")> _
    Public Sub doTranslationForAPI(ByVal archIndex As ArchiveIndexDB, ByVal classifierObject As classifiers, ByRef loaderGUI As frmLoader)
        Dim fileName As Object
        Dim fileNameShort As String
        Dim classSetIndex As Integer
        Dim lastSVLIndex As Integer

        If _disposed Then

            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Exception
            Throw New TranslatorManagerException(StringUtilities.GetStringResource("PostLoaderError53"))
        End If

        Dim t As Thread = Thread.CurrentThread

        t.Priority = ThreadPriority.Lowest

        t.IsBackground = True
        t = Nothing
        Try
            For Each fileName In _fileNamesFilePatterns.Keys
                If _stopRequested Then
                    Return
                End If
                fileNameShort = CStr(fileName)
                _fileRules = RulesProvider.GetRulesSubset(CStr(_fileNamesFilePatterns(fileName)))
                _translator.setTextFileRules(_fileRules)
                _reader.TextFileName = Path.Combine(_filePath, fileNameShort)
                _reader.SetRecordAttributes(CInt(_fileRules("LinesPerTextFileRec")), _
                 CInt(_fileRules("NumCRLFsBetweenRecs")))
                RaiseEvent FileOpening(fileNameShort)
                classSetIndex = archIndex.whatIsFirstIndexOfClassifierSetID((_fileNamesFilePatterns(fileName)).ToString)
                ' Same starting value and per-record decrement as in doTranslation.
                lastSVLIndex = (fileNameShort.ToUpper.IndexOf("SVL") + 1)
                While Not _reader.IsEOF()
                    If classSetIndex >= 0 Then

                        ' Whatever ReadRecord returns, including null, goes straight to Translate.
                        If _translator.Translate((_reader.ReadRecord((lastSVLIndex))), classSetIndex, classifierObject) Then
                            RaiseEvent RecordRead(CInt(_reader.Percentage()))
                            Application.DoEvents()
                        End If
                    Else
                        If _translator.Translate((_reader.ReadRecord((lastSVLIndex)))) Then
                            RaiseEvent RecordRead(CInt(_reader.Percentage()))
                            Application.DoEvents()
                        End If
                    End If
                    lastSVLIndex = lastSVLIndex - 1
                End While

                ' Each file is committed, saved parent before child, and emptied exactly as the
                ' ordinary-file path of doTranslation does.
                classifierObject.commitClassifiersToPostDB()
                If _stopRequested Then
                    Return
                End If
                _destDB.SaveDataSet(CStr(_fileRules("ParentTableName")))
                If Not _fileRules("ChildTableName") Is Nothing Then
                    If CStr(_fileRules("ChildTableName")) <> String.Empty Then
                        If _stopRequested Then
                            Return
                        End If
                        _destDB.SaveDataSet(CStr(_fileRules("ChildTableName")))
                    End If
                End If
                If Not _fileRules("ChildTableName") Is Nothing Then
                    If CStr(_fileRules("ChildTableName")) <> String.Empty Then
                        _destDB.EmptyTable(_fileRules("ChildTableName").ToString)
                    End If
                End If
                ' There is no Finally here, so the reader's file stays open after a return or
                ' exception until CloseLastFile or Dispose closes it.
                _destDB.EmptyTable(_fileRules("ParentTableName").ToString)

            Next

        Catch ppException As PostProcessorException
            ' Errors leave as LoaderException carrying the base exception; only the
            ' non-PostProcessorException path sets the shared exception state.
            Throw New LoaderException(ppException.Message, ppException.GetBaseException())

        Catch e As Exception
            Exceptions.ExceptionState.State = Exceptions.ExceptionState.ExceptionStateValues.Exception
            Throw New LoaderException(e.Message, e.GetBaseException())

        End Try
    End Sub
End Class
