' Loads simulation output text files into a destination database. For each file name in the
' supplied table, it fetches the matching rule subset and points the shared RecordReader at the
' file. It then either hands each record to the Translator, which fills the tables held by DestDB,
' or routes a few special files to dedicated loaders that group and sum records before writing.
' After a file is translated, its parent and child tables are saved and then emptied so the next
' file starts clean. The reader, rules and translator are reused across files, so files are
' handled one after another, and a stop flag is polled between steps.
Option Explicit On 

Imports System.Collections
Imports System.Threading
Imports System.Data.DataTable
Imports System.Data.Odbc
Imports System.Data
Imports System.IO

Public Class TranslatorManager
    Implements IDisposable

    ''' <summary>
    ''' Rule subset for the file currently being processed; it is replaced at the start of each file
    ''' and read by key for table names and record layout.
    ''' </summary>
    Private _fileRules As Rules
    ''' <summary>
    ''' One reader serves every file; its TextFileName is reassigned per file, and the special
    ''' loaders read from it, so it must already point at the right file when they run.
    ''' </summary>
    Private _reader As RecordReader
    Private _translator As Translator
    Private _destDB As DestDB
    ''' <summary>
    ''' Maps each output text file name (key) to the pattern used both to fetch rules and to look up
    ''' the first classifier index.
    ''' </summary>
    Private _fileNamesFilePatterns As Hashtable
    Private _filePath As String
    Private _warningState As Boolean
    Private _disposed As Boolean

    ''' <summary>
    ''' Polled only between files and between save steps, never inside a record loop, so a stop
    ''' takes effect after the current file has been read.
    ''' </summary>
    Private _stopRequested As Boolean

    ''' <summary>
    ''' Raised after each record the translator accepts, carrying the reader's progress cast to an
    ''' integer.
    ''' </summary>
    Public Event RecordRead(ByVal Percentage As Integer)
    Public Event FileOpening(ByVal fileName As String)
    Public Event TranslationDone()

    Public ds As New DataSet
    ''' <summary>
    ''' Names are compared after lowercasing and trimming, so entries must be stored in that form to
    ''' match.
    ''' </summary>
    Private tableNamesToIgnoreDuringLoad As New ArrayList


    ''' <summary>
    ''' Compared case-insensitively against file names to choose the special loaders.
    ''' </summary>
    Const _kDistIndsOutFileName As String = "distinds.out"
    Const _kFluxIndsOutFileName As String = "fluxind.out"

    ''' <summary>
    ''' Any exception here is only written to the console; the object is still returned with
    ''' whatever fields were set before the failure.
    ''' </summary>
    Public Sub New(ByRef destDB As DestDB, ByRef fileNamesFilePatterns As Hashtable, ByVal filePath As String)
        Try
            _warningState = False
            _fileNamesFilePatterns = fileNamesFilePatterns
            _filePath = filePath
            _translator = New Translator
            _reader = New RecordReader
            _destDB = destDB
            ' The translator writes into the same DestDB instance that this class later saves and
            ' empties, so both must share it.
            _translator.setDestinationDB(_destDB)
        Catch ex As Exception
            Console.WriteLine("Error caught in TranslatorManager.vb, Constructor Method: " & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Closes the reader's current file without disposing anything, so the manager stays usable.
    ''' </summary>
    Friend Sub CloseLastFile()
        _reader.CloseFile()
    End Sub

    ''' <summary>
    ''' Managed members are released only when called with True; _disposed is set either way, and
    ''' both translation methods return at once when it is set.
    ''' </summary>
    Public Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not _disposed Then
            If disposing Then
                ' In disposing, we can use objects.
                _reader.CloseFile()
                ' Rules exist only after at least one file has been started, hence the null check.
                If Not _fileRules Is Nothing Then _fileRules.Dispose()
                _reader.Dispose()
                _translator.Dispose()
            End If
        End If
        _disposed = True
    End Sub

    Public Property StopRequested() As Boolean
        Get
            Return _stopRequested
        End Get
        Set(ByVal Value As Boolean)
            _stopRequested = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns a copy of the record widened by two trailing gross growth sums; because rec is
    ''' ByRef, the caller's variable also ends up pointing at the widened array.
    ''' </summary>
    Private Function AddGrossGrowthToMyRec(ByRef rec As Object()) As Object()

        ' A VB array bound is the last index, so rec.Length + 1 gives rec.Length + 2 slots: for a
        ' 45-field record the new array has 47 elements, and indexes 45 and 46 receive the two
        ' sums.
        Dim newRec(rec.Length + 1) As Object 'added two new volumns for gross growth
        Dim grossGrowthEverywhere_RWU As Double
        Dim grossGrowthEverywhere_Non_RWU As Double

        Dim i As Integer
        For i = 0 To rec.Length() - 1
            newRec.SetValue(rec(i), i)
        Next

        'Calculate the change in areas
        If CInt(rec(2)) = 0 Then '2 = land use (luIndex = 2 for STANDARDSET_INTSIZE classifierset)
            grossGrowthEverywhere_RWU = CDbl(rec(32)) + CDbl(rec(36)) + CDbl(rec(37)) + CDbl(rec(38)) + CDbl(rec(39))  '32 - Unchanged Area;  36 removed fm non-commercial forest;  37 - removed fm FPA to TSPA;   38 - removed fm FPA to TSFA; 39 - removed fm FPA to FPNA
            grossGrowthEverywhere_Non_RWU = CDbl(rec(33)) + CDbl(rec(40)) + CDbl(rec(41))  '33 - added to non-comm forest;   40 - added into FPA from TSPA;   41 - added into FPA from TSFA 
        Else
            grossGrowthEverywhere_RWU = 0
            grossGrowthEverywhere_Non_RWU = 0
        End If

        newRec.SetValue(grossGrowthEverywhere_RWU, newRec.Length - 2)
        newRec.SetValue(grossGrowthEverywhere_Non_RWU, newRec.Length - 1)


        rec = newRec

        Return rec
    End Function

    ''' <summary>
    ''' Takes the parent table from DestDB, detaches it there, and passes it with the chosen field
    ''' indexes, the classifiers and the file path to AggregateFluxes.
    ''' </summary>
    Private Sub LoadFluxInd(ByVal fluxIndPathnName As String, ByVal classifierObject As classifiers)
        Dim destTable As DataTable = New DataTable

        destTable = _destDB.GetTable(_fileRules("ParentTableName"))
        _destDB.Remove(_fileRules("ParentTableName"))
        Dim fromFile As New DataTable
        'Can not do this sum, Get sum from textfiles "KeySPUID", "KeyTimeStep", "KeyFluxTypeID", "KeyFluxStratumID", "KeyFluxClassID", "FluxTarget"

        'Fluxtype be no LBL need to store Tree_height_inv
        Dim inputFields As Integer() = New Integer() {1, 2, 3, 4, 39, 40, 41, 42, 43, 44}   '39 - avg of tree_height_inv;  40 - avg of tree_height_val;  41 - inv of tree_dbh;  42 - val of tree_dbh;  43 - sum of flux_tsa_inv;  44 - sum of flux_tsa_val
        Dim sumFields As Integer() = New Integer() {0}

        Dim af As New AggregateFluxes
        fromFile = af.Load(fluxIndPathnName, _destDB.getConnection, destTable, inputFields, classifierObject, True, 0, 0)
        af = Nothing

        ' Forces a collection right after the aggregator reference was cleared, so the memory held
        ' by the aggregation can be reclaimed.
        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' Groups the records in the shared reader by SPUID, DistTypeID and TimeStep, sums DistArea and
    ''' DistProduct per group, and inserts one row per group into tblDistIndicators of the Access
    ''' file at the given path.
    ''' </summary>
    Private Sub LoadDistInds(ByVal rrdbPathandName As String)
        Dim sql As String = "SELECT * FROM tblDistIndicators"
        ' Connects through the ODBC Access driver; the command builder below supplies the INSERT
        ' that Update uses.
        Dim oleDBConnection As New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & rrdbPathandName)
        Dim oleDBDataAdapter As New OdbcDataAdapter(sql, oleDBConnection)
        Dim oleDBCommandBuilder As New OdbcCommandBuilder(oleDBDataAdapter)
        Dim arePointers As Integer
        Dim areaRec(2) As Object
        Dim productsRec(4) As Object

        Dim tblTempParent As New DataTable
        Dim tblTempChild As New DataTable
        tblTempParent.Columns.Add("SPUID")
        tblTempParent.Columns.Add("DistTypeID")
        tblTempParent.Columns.Add("TimeStep")
        tblTempChild.Columns.Add("SPUID")
        tblTempChild.Columns.Add("DistTypeID")
        tblTempChild.Columns.Add("TimeStep")
        tblTempChild.Columns.Add("DistArea", GetType(System.Double))
        tblTempChild.Columns.Add("DistProduct", GetType(System.Double))

        Dim newDatasetNotRealized As New DataSet
        newDatasetNotRealized.Tables.Add(tblTempParent)
        newDatasetNotRealized.Tables.Add(tblTempChild)

        Dim parentCols(2) As DataColumn
        parentCols.SetValue(tblTempParent.Columns(0), 0)
        parentCols.SetValue(tblTempParent.Columns(1), 1)
        parentCols.SetValue(tblTempParent.Columns(2), 2)

        Dim childCols(2) As DataColumn
        childCols.SetValue(tblTempChild.Columns(0), 0)
        childCols.SetValue(tblTempChild.Columns(1), 1)
        childCols.SetValue(tblTempChild.Columns(2), 2)

        ' The relation also puts a unique constraint on the three parent columns and a foreign key
        ' on the child, so each key appears once among parents and every child needs a parent with
        ' its key.
        Dim rel As New DataRelation("ParChil", parentCols, childCols)
        newDatasetNotRealized.Relations.Add(rel)


        Do Until _reader.IsEOF
            Dim rec() As Object = _reader.ReadRecord(0)
            Try
                arePointers += 1

                ' Fields 3, 2 and 1 become SPUID, DistTypeID and TimeStep; the two arrays are
                ' reused on every pass, which works because Rows.Add copies their values into a
                ' new row.
                areaRec.SetValue(rec(3), 0)
                areaRec.SetValue(rec(2), 1)
                areaRec.SetValue(rec(1), 2)

                productsRec.SetValue(rec(3), 0)
                productsRec.SetValue(rec(2), 1)
                productsRec.SetValue(rec(1), 2)
                ' CDbl throws on non-numeric text; the exception is logged and the loop carries
                ' on.
                productsRec.SetValue(CDbl(rec(4)), 3)
                productsRec.SetValue(CDbl(rec(5)), 4)
            Catch ex As Exception
                Console.WriteLine("Error caught in TranslatorManager.vb, LoadDistInds Method: " & ControlChars.CrLf & ex.Message)
            End Try
            ' A key already present breaks the unique constraint and the exception is swallowed,
            ' so only the first record of each key creates a parent: three records keyed (5, 2,
            ' 10) yield one parent and three children.
            Try
                tblTempParent.Rows.Add(areaRec)
            Catch ex As Exception
                Console.WriteLine("Error caught in TranslatorManager.vb, LoadDistInds Method: " & ControlChars.CrLf & ex.Message)
            End Try
            ' Not wrapped in a Try: the foreign key needs a parent with this key, and the parent
            ' add just above provides one.
            tblTempChild.Rows.Add(productsRec)
        Loop

        ' Expression columns are added after loading, so each parent row now reports the sum over
        ' its children: child areas 1.5, 2.0 and 0.5 give a parent DistArea of 4.0.
        tblTempParent.Columns.Add("DistArea", GetType(System.Double), "SUM(child.DistArea)")
        tblTempParent.Columns.Add("DistProduct", GetType(System.Double), "SUM(child.DistProduct)")


        Dim sumTable As DataTable = New DataTable
        sumTable.Columns.Add("SPUID")
        sumTable.Columns.Add("DistTypeID")
        sumTable.Columns.Add("TimeStep")
        sumTable.Columns.Add("DistArea")
        sumTable.Columns.Add("DistProduct")

        Dim rowIndex As Integer
        ' Values are copied into a plain table so the adapter sees ordinary added rows whose
        ' column names match the destination.
        For rowIndex = 0 To tblTempParent.Rows.Count() - 1
            Dim thisRow(tblTempParent.Columns.Count() - 1) As Object
            For colIndex As Integer = 0 To tblTempParent.Columns.Count() - 1
                thisRow(colIndex) = tblTempParent.Rows(rowIndex)(colIndex)
            Next

            sumTable.Rows.Add(thisRow)
        Next

        ' Every row in sumTable is in the Added state, so Update issues one INSERT per group.
        oleDBDataAdapter.Update(sumTable)
    End Sub

    ''' <summary>
    ''' Overload used by doTranslation: it passes the parent table, fields 1 to 10 and the file path
    ''' to AggregateDistIndicators, and unlike the flux loader it leaves the parent table registered
    ''' in DestDB.
    ''' </summary>
    Private Sub LoadDistInds(ByVal distIndPathnName As String, ByVal classifierObject As classifiers)
        Dim destTable As DataTable = New DataTable

        destTable = _destDB.GetTable(_fileRules("ParentTableName"))
        Dim fromFile As New DataTable
        Dim inputFields As Integer() = New Integer() {1, 2, 3, 4, 5, 6, 7, 8, 9, 10}
        'Can not do this sum, Get sum from textfiles "KeySPUID", "KeyTimeStep", "KeyFluxTypeID", "KeyFluxStratumID", "KeyFluxClassID", "FluxTarget"
        ' "KeySPUID","KeyDistTypeID","KeyTimeStep" sum, "DistArea"/"DistSODTPH", "DistProduct"/"DistSODPPH")
        Dim sumFields As Integer() = New Integer() {0}

        Dim ad As New AggregateDistIndicators
        fromFile = ad.Load(distIndPathnName, _destDB.getConnection, destTable, inputFields, classifierObject, True, 0, 0)
        ad = Nothing

        System.GC.Collect()
    End Sub

    ''' <summary>
    ''' Uses the same grouping approach as the one-argument LoadDistInds, keyed on TimeStep,
    ''' DistTypeID and DistGrouopID, and sums UndistArea into tblDistNotRealized.
    ''' </summary>
    Private Sub LoadDistUnRealized(ByVal rrdbPathAndName As String)
        Dim sql As String = "SELECT * FROM tblDistNotRealized"
        Dim OLEDBconnection As New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & rrdbPathAndName)
        Dim OLEDBdataAdapter As New OdbcDataAdapter(sql, OLEDBconnection)
        Dim oleDBCommandBuilder As New OdbcCommandBuilder(OLEDBdataAdapter)

        Dim thisRow(2) As Object
        Dim rec(3) As Object
        Dim tblTempParent As New DataTable
        Dim tblTempChild As New DataTable

        tblTempParent.Columns.Add("TimeStep")
        tblTempParent.Columns.Add("DistTypeID")
        tblTempParent.Columns.Add("DistGrouopID")
        tblTempChild.Columns.Add("TimeStep")
        tblTempChild.Columns.Add("DistTypeID")
        tblTempChild.Columns.Add("DistGrouopID")
        tblTempChild.Columns.Add("UndistArea", GetType(System.Double))

        Dim workingDS As New DataSet
        workingDS.Tables.Add(tblTempParent)
        workingDS.Tables.Add(tblTempChild)

        Dim parentCols(2) As DataColumn
        parentCols.SetValue(tblTempParent.Columns(0), 0)
        parentCols.SetValue(tblTempParent.Columns(1), 1)
        parentCols.SetValue(tblTempParent.Columns(2), 2)

        Dim childCols(2) As DataColumn
        childCols.SetValue(tblTempChild.Columns(0), 0)
        childCols.SetValue(tblTempChild.Columns(1), 1)
        childCols.SetValue(tblTempChild.Columns(2), 2)

        Dim rel As New DataRelation("ParChil", parentCols, childCols)
        workingDS.Relations.Add(rel)

        Do Until _reader.IsEOF
            Dim rec2() As Object = _reader.ReadRecord(0)
            ' Only five-field records are used, with fields 1 to 3 as the key and field 4 as the
            ' area; records of any other length are passed over without a message.
            If Not rec2 Is Nothing AndAlso rec2.Length = 5 Then
                thisRow.SetValue(rec2(1), 0)
                thisRow.SetValue(rec2(2), 1)
                thisRow.SetValue(rec2(3), 2)
                rec.SetValue(rec2(1), 0)
                rec.SetValue(rec2(2), 1)
                rec.SetValue(rec2(3), 2)
                rec.SetValue(CDbl(rec2(4)), 3)
                Try
                    ' Duplicate keys are rejected by the relation's unique constraint and logged,
                    ' which leaves one parent per key.
                    tblTempParent.Rows.Add(thisRow)
                Catch ex As Exception
                    Console.WriteLine("Error caught in TranslatorManager.vb, LoadDistUnRealized Method: " & ControlChars.CrLf & ex.Message)
                End Try
                tblTempChild.Rows.Add(rec)
            End If

        Loop
        ' Each parent gets the total UndistArea of its children: two records with areas 3 and 4
        ' under one key give 7.
        tblTempParent.Columns.Add("UndistArea", GetType(System.Double), "SUM(child.UndistArea)")

        Dim sumTable As New DataTable
        sumTable.Columns.Add("TimeStep")
        sumTable.Columns.Add("DistTypeID")
        sumTable.Columns.Add("DistGrouopID")
        sumTable.Columns.Add("UndistArea")

        Dim rowIndex As Integer
        For rowIndex = 0 To tblTempParent.Rows.Count() - 1
            Dim newRow(tblTempParent.Columns.Count() - 1) As Object
            For colIndex As Integer = 0 To tblTempParent.Columns.Count() - 1
                newRow(colIndex) = tblTempParent.Rows(rowIndex)(colIndex)
            Next

            sumTable.Rows.Add(newRow)
        Next

        ' Inserts one row per key through the command builder's INSERT.
        OLEDBdataAdapter.Update(sumTable)

    End Sub

    ''' <summary>
    ''' Duplicates every time step 1 row of the parent table as a time step 0 row with a new
    ''' DistIndID, then writes the copies back to tblDistIndicators.
    ''' </summary>
    Private Sub AddTimeStep0ToDistInd()
        Try
            Dim allParentsWithTS0 As New DataTable
            allParentsWithTS0 = _destDB.GetTable(_fileRules("ParentTableName")) 'select * from tblDistincators


            ' Only time step 1 rows are copied; if there are none, nothing is added and the update
            ' sends no new rows.
            Dim tblDistParents As DataRow() = allParentsWithTS0.Select("TimeStep = " & 1)
            Dim ExistingDistParentRows As DataRow
            Dim rowIndex As Integer = 1
            For Each ExistingDistParentRows In tblDistParents
                Dim newParentRow As DataRow = allParentsWithTS0.NewRow
                For i As Integer = 0 To allParentsWithTS0.Columns.Count - 1
                    newParentRow(i) = ExistingDistParentRows(i)
                Next
                newParentRow("TimeStep") = 0
                ' Rows.Count grows with each Add while rowIndex stays 1, so IDs follow on from the
                ' count: a table of 10 rows with 3 at time step 1 gets IDs 11, 12 and 13.
                newParentRow("DistIndID") = allParentsWithTS0.Rows.Count + rowIndex
                allParentsWithTS0.Rows.Add(newParentRow)
            Next

            Dim oleDBDataAdapter As New OdbcDataAdapter("Select * from tblDistIndicators", _destDB.getConnection)
            Dim oleDBCommandBuilder As New OdbcCommandBuilder(oleDBDataAdapter)
            ' GetChanges holds the rows with pending changes, which include the copies added
            ' above.
            oleDBDataAdapter.Update(allParentsWithTS0.GetChanges)
        Catch ex As Exception
            Console.WriteLine("Error caught in TranslatorManager.vb, AddTimeStep0ToDistInd Method: " & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Runs after distinds.out has been aggregated, to add the time step 0 rows.
    ''' </summary>
    Private Sub FinalizeDistIndLoad()
        AddTimeStep0ToDistInd()

        Try

        Catch ex As Exception
            Console.WriteLine("Error caught in TranslatorManager.vb, FinalizeDistIndLoad Method: " & ControlChars.CrLf & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the whole contents of tblFluxIndicators with the rows returned by the
    ''' qryLoader_FluxIndSums query.
    ''' </summary>
    Private Sub FinalizeFluxIndLoad()
        Try
            Dim fluxIndTable As New DataTable
            Dim sumQueryObject As New DataTable
            Dim oleDBDataAdapter As New OdbcDataAdapter("Select * from tblFluxIndicators", _destDB.getConnection)
            Dim sumQueryObjectAdapter As New OdbcDataAdapter("Select * From qryLoader_FluxIndSums", _destDB.getConnection)
            oleDBDataAdapter.Fill(fluxIndTable)
            sumQueryObjectAdapter.Fill(sumQueryObject)

            Dim Row As Integer
            For Row = 0 To fluxIndTable.Rows.Count - 1
                ' Rows are only marked deleted here; the Update below sends the DELETE statements.
                fluxIndTable.Rows(Row).Delete()
            Next

            Dim oleDBCommandBuilder As New OdbcCommandBuilder(oleDBDataAdapter)
            oleDBDataAdapter.Update(fluxIndTable.GetChanges)
            ' Accepting removes the deleted rows from the local table, so the next GetChanges
            ' holds only the new rows.
            fluxIndTable.AcceptChanges()

            Dim index As Integer = 0
            For Each anySumRow As DataRow In sumQueryObject.Rows
                Dim newRow As DataRow = fluxIndTable.NewRow
                ' Column 0 gets a sequential number from 0; the other values are copied by column
                ' name, so each query column must also exist in tblFluxIndicators.
                newRow(0) = index
                index += 1
                For Each fc As DataColumn In sumQueryObject.Columns
                    newRow(fc.ColumnName) = anySumRow(fc.ColumnName)
                Next
                fluxIndTable.Rows.Add(newRow)
            Next

            oleDBDataAdapter.Update(fluxIndTable.GetChanges)

        Catch ex As Exception
            Console.WriteLine("Error caught in TranslatorManager.vb, FinalizeFluxIndLoad Method: " & ControlChars.CrLf & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Processes every listed file; rrdbPathAndName is the Access file that only the not-realized
    ''' loader writes to.
    ''' </summary>
    Public Sub doTranslation(ByVal archIndex As ArchiveIndexDB, ByVal classifierObject As classifiers, ByVal rrdbPathAndName As String)
        If _disposed = True Then Exit Sub

        ' Lowers the priority of the calling thread and marks it background, so this changes the
        ' caller's own thread rather than a new one.
        Dim t As System.Threading.Thread = System.Threading.Thread.CurrentThread
        t.Priority = ThreadPriority.Lowest
        t.IsBackground = True
        t = Nothing

        Try
            Dim fileName As Object
            ' Hashtable key order is unspecified, so files are not processed in a fixed order.
            For Each fileName In _fileNamesFilePatterns.Keys
                Console.WriteLine("Processing output file: " & fileName.ToString() & ControlChars.CrLf)
                ' Goes on only when the name is absent from the ignore list, and names starting
                ' with svl are skipped as well.
                If Not tableNamesToIgnoreDuringLoad.IndexOf(CStr(fileName.ToString().ToLower.Trim)) <> -1 Then
                    If Not fileName.ToString().ToLower.Trim.StartsWith("svl") Then
                        If _stopRequested Then
                            Exit Sub
                        End If
                        Dim textFileName As String = CStr(fileName)
                        ' Rules are looked up by the file's pattern, shared with the translator,
                        ' and used to set how many lines form a record and how many line breaks
                        ' separate records.
                        _fileRules = RulesProvider.GetRulesSubset(CStr(_fileNamesFilePatterns.Item(fileName)))
                        _translator.setTextFileRules(_fileRules)
                        _reader.TextFileName = Path.Combine(_filePath, textFileName)
                        _reader.SetRecordAttributes(_fileRules("LinesPerTextFileRec"), _fileRules("NumCRLFsBetweenRecs"))
                        RaiseEvent FileOpening(CStr(fileName))
                        'Only get classifier ids for records that will actually be put into the appropriate DB table
                        'Dist Indicators used to get a classifier id, but apparently not anymore

                        Dim m_firstIndexOfClassifier As Integer
                        ' A negative result means no classifier set for this pattern, which
                        ' selects the one-argument Translate below.
                        m_firstIndexOfClassifier = archIndex.whatIsFirstIndexOfClassifierSetID(CStr(_fileNamesFilePatterns.Item(fileName).ToString))

                        'LOAD SPECIAL OUTPUT FILES
                        If textFileName.Trim.ToUpper = "NODIST.FIL" Then
                            LoadDistUnRealized(rrdbPathAndName)

                        ElseIf fileName.ToString.Trim.ToUpper = _kFluxIndsOutFileName.Trim.ToUpper Then
                            LoadFluxInd(Path.Combine(_filePath, textFileName.Trim), classifierObject)
                        ElseIf fileName.ToString.Trim.ToUpper = _kDistIndsOutFileName.Trim.ToUpper Then
                            LoadDistInds(Path.Combine(_filePath, textFileName.Trim), classifierObject)
                            FinalizeDistIndLoad()
                        Else       ' NOT A SPECIAL FILE, NEED TO READ AND TRANSLATE

                            ' The file must exist and be non-empty; otherwise a message is logged,
                            ' and the commit and save steps still run on whatever the tables hold.
                            If System.IO.File.Exists(Path.Combine(_filePath, textFileName.Trim)) AndAlso New System.IO.FileInfo(System.IO.Path.Combine(_filePath, textFileName.Trim)).Length > 0 Then
                                ' Zero when the name lacks SVL, else the match position plus one:
                                ' for ABCSVL.OUT it starts at 4, then drops by one per record to
                                ' 3, 2, 1, 0 and below.
                                Dim subLayerIndex As Integer = textFileName.ToUpper.IndexOf("SVL") + 1
                                Do Until _reader.IsEOF
                                    If m_firstIndexOfClassifier >= 0 Then
                                        Dim rec() As Object = _reader.ReadRecord(subLayerIndex)
                                        If Not rec Is Nothing AndAlso rec.Length > 0 Then
                                            If fileName.ToString.Trim.ToUpper = _kFluxIndsOutFileName.Trim.ToUpper Then
                                                rec = AddGrossGrowthToMyRec(rec)
                                            End If
                                            ' Progress is reported only for records the translator
                                            ' accepts.
                                            If _translator.Translate(rec, m_firstIndexOfClassifier, classifierObject) Then
                                                RaiseEvent RecordRead(CInt(_reader.Percentage()))
                                            End If
                                        Else
                                            Console.WriteLine("Loader just read an empty record from " & textFileName.Trim & "; Loader will try to ignore translating this empty record")
                                        End If
                                    Else
                                        If _translator.Translate(_reader.ReadRecord(subLayerIndex)) Then
                                            RaiseEvent RecordRead(CInt(_reader.Percentage()))
                                        End If
                                    End If

                                    subLayerIndex -= 1
                                Loop
                            Else
                                If Not System.IO.File.Exists(Path.Combine(_filePath, textFileName.Trim)) OrElse New System.IO.FileInfo(System.IO.Path.Combine(_filePath, textFileName.Trim)).Length < 1 Then
                                    Console.WriteLine(textFileName.Trim & " is either empty or does not exist... loader will try to ignore translating this file!!")
                                End If
                            End If

                            ' Classifiers gathered while translating are committed before the
                            ' tables are saved.
                            classifierObject.commitClassifiersToPostDB()

                            If _stopRequested Then
                                Exit Sub
                            End If


                            If textFileName.Trim.ToUpper = _kDistIndsOutFileName.ToUpper().Trim() Then
                                FinalizeDistIndLoad()
                            Else
                                ' Parent is saved before child, and a stop request between the two
                                ' leaves the child unsaved.
                                _destDB.SaveDataSet(_fileRules("ParentTableName"))
                                If Not _fileRules("ChildTableName") Is Nothing AndAlso _fileRules("ChildTableName") <> String.Empty Then
                                    If _stopRequested Then
                                        Exit Sub
                                    End If
                                    _destDB.SaveDataSet(_fileRules("ChildTableName"))
                                End If
                            End If

                            ' Both tables are emptied so rows from this file are not saved again
                            ' with the next file.
                            If Not _fileRules("ChildTableName") Is Nothing AndAlso _fileRules("ChildTableName") <> String.Empty Then

                                _destDB.EmptyTable(_fileRules("ChildTableName"))
                            End If
                            _destDB.EmptyTable(_fileRules("ParentTableName"))
                        End If
                    End If
                End If
            Next

        Catch ex As Exception
            ' Any exception ends the whole run, not only the current file.
            Console.WriteLine("Error caught in TranslatorManager.vb, doTranslation Method: " & ControlChars.CrLf & ex.Message)
        Finally
            ' Runs on errors and on the early Exit Sub paths too, so the current file is closed in
            ' every case.
            _reader.CloseFile()
        End Try
    End Sub

    ''' <summary>
    ''' Variant without the ignore list, the svl filter, the special loaders or the file existence
    ''' check: every listed file is read and translated the same way.
    ''' </summary>
    Public Sub doTranslationForAPI(ByVal archIndex As ArchiveIndexDB, ByVal classifierObject As classifiers)
        If _disposed = True Then Exit Sub

        Dim t As System.Threading.Thread = System.Threading.Thread.CurrentThread
        t.Priority = ThreadPriority.Lowest
        t.IsBackground = True
        t = Nothing

        Try
            Dim fileName As Object
            For Each fileName In _fileNamesFilePatterns.Keys
                If _stopRequested Then
                    Exit Sub
                End If
                Dim textFileName As String = CStr(fileName)
                _fileRules = RulesProvider.GetRulesSubset(CStr(_fileNamesFilePatterns.Item(fileName)))
                _translator.setTextFileRules(_fileRules)
                _reader.TextFileName = Path.Combine(_filePath, textFileName)
                _reader.SetRecordAttributes(_fileRules("LinesPerTextFileRec"), _fileRules("NumCRLFsBetweenRecs"))
                RaiseEvent FileOpening(textFileName)
                'Only get classifier ids for records that will actually be put into the appropriate DB table
                'Dist Indicators used to get a classifier id, but apparently not anymore

                Dim m_firstIndexOfClassifier As Integer
                m_firstIndexOfClassifier = archIndex.whatIsFirstIndexOfClassifierSetID(CStr(_fileNamesFilePatterns.Item(fileName).ToString))


                Dim subLayerIndex As Integer = textFileName.ToUpper.IndexOf("SVL") + 1
                Do Until _reader.IsEOF
                    If m_firstIndexOfClassifier >= 0 Then
                        If _translator.Translate(_reader.ReadRecord(subLayerIndex), m_firstIndexOfClassifier, classifierObject) Then
                            RaiseEvent RecordRead(CInt(_reader.Percentage()))
                        End If
                    Else
                        If _translator.Translate(_reader.ReadRecord(subLayerIndex)) Then
                            RaiseEvent RecordRead(CInt(_reader.Percentage()))
                        End If
                    End If
                    subLayerIndex -= 1
                Loop
                ' The reader is not closed at the end of this method; CloseLastFile or Dispose
                ' does that.
                classifierObject.commitClassifiersToPostDB()

                If _stopRequested Then
                    Exit Sub
                End If


                _destDB.SaveDataSet(_fileRules("ParentTableName"))
                If Not _fileRules("ChildTableName") Is Nothing AndAlso _fileRules("ChildTableName") <> String.Empty Then
                    If _stopRequested Then
                        Exit Sub
                    End If
                    _destDB.SaveDataSet(_fileRules("ChildTableName"))
                End If

                ' Emptying follows saving for the same reason as in doTranslation, so the next
                ' file starts with empty tables.
                If Not _fileRules("ChildTableName") Is Nothing AndAlso _fileRules("ChildTableName") <> String.Empty Then

                    _destDB.EmptyTable(_fileRules("ChildTableName"))
                End If
                _destDB.EmptyTable(_fileRules("ParentTableName"))
            Next
        Catch ex As Exception
            Console.WriteLine("Error caught in TranslatorManager.vb, doTranslationForAPI Method: " & ControlChars.CrLf & ex.Message)
        End Try
    End Sub
End Class
