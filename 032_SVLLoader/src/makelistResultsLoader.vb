''' <summary>
''' Loads SVL result files into the SVL attribute and species-type tables for one stand
''' initialization, then adds rows for the non-forest inventory. Load builds hashtables that map
''' classifier values to names and classifier set names to IDs, and reads the highest SVOID in the
''' database. It then walks the files in the output directory that match the wildcard, skipping any
''' whose SPUID already has rows for the stand initialization. _Load parses each file as records of
''' five non-blank lines, builds rows in the base class's _ds tables and commits them after each
''' file. GetClassifierSetID turns a record's classifier values into a set ID through the lookups
''' and caches the last result; AddNonForestSVOs then builds pool and biomass rows from the
''' non-forest assumptions.
''' </summary>
Public Class MakelistResultsLoader

    Inherits Retrievers.BaseRetriever

    ''' <summary>
    ''' Zero-based start and length of the SPUID inside a file name without extension; for a made-up
    ''' name abc042 the Substring call takes 042, which converts to 42.
    ''' </summary>
    Private Enum SvlFileName
        START_INDEX_OF_SPUID = 3
        LENGTH_OF_SPUID = 3
    End Enum

#Region ": Variables"

    Dim row As DataRow
    Dim dataFile As System.IO.FileInfo
    Dim textStream As System.IO.StreamReader
    ''' <summary>
    ''' Built from the global options at construction; Load replaces it with the target database
    ''' path when one was passed to the constructor.
    ''' </summary>
    Private _dbPath As String = Global.Options.getInstance("", True).InputDbPath & _
                                Global.Options.getInstance("", True).InputDbFileName
    Private _strClassifSQL As String = "SELECT * from tblClassifierValues"
    Private _strCsetSQL As String = "SELECT * from tblClassifierSets"
    ''' <summary>
    ''' Both selects filter on SVOID = -1 and are used by mkTblSchema and commitTbl with the same
    ''' table names that _Load writes into.
    ''' </summary>
    Private _strSVLAttributes As String = "SELECT * FROM tblSVLAttributes WHERE (((tblSVLAttributes.SVOID)=-1))"
    Private _strSVLbySpType As String = "SELECT * FROM tblSVLBySpeciesType WHERE (((tblSVLBySpeciesType.SVOID)=-1))"
    Private tableHeader As New ArrayList
    Private hashTable As New Hashtable
    ''' <summary>
    ''' A single space; _Load first turns double spaces into single ones so fields split on this one
    ''' character.
    ''' </summary>
    Private columnDelimiter As String = " "
    Private colDelimiterCharArray() As Char = columnDelimiter.ToCharArray
    Private myDS As New DataSet
    Private tblSVLAttributes As New DataTable("tblSVLAttributes")
    Private tblSVLBySpeciesType As New DataTable("tblSVLBySpeciesType")
    ''' <summary>
    ''' SVO_Counter is only ever incremented, on the first line of each file and on each blank line,
    ''' so it keeps rising across every file read by one loader.
    ''' </summary>
    Private SPUID_Counter As Integer = 0
    Private SVO_Counter As Integer = 0
    ''' <summary>
    ''' Starts at 1, but Load overwrites it with StandInitID before any row is built.
    ''' </summary>
    Private _StandInitID As Integer = 1
    Private _maxSVOID As Integer
    Private _blnKyotoFlags As Boolean

    ''' <summary>
    ''' Key is ClassifierID:ClassifierValueID, for example 2:17, and the value is that classifier
    ''' value's name.
    ''' </summary>
    Private htClassifierValueLookup As New Hashtable
    ''' <summary>
    ''' Maps an upper-cased classifier set name, such as AB,CD, to its ClassifierSetID.
    ''' </summary>
    Private htClassifierSetNameLookup As New Hashtable
    Private htInventoryLandClassLookup As New Hashtable


#End Region

#Region ": Public Methods"

    ''' <summary>
    ''' Directory searched for SVL files; Load falls back to the input database path when it is
    ''' empty, and if it names an existing file it is also assigned to the base class's _db.
    ''' </summary>
    Private makelistOutputPath As String = "C:\\Temp\\SVLs\\"
    Private _targetInputDb As String = ""
    Private StandInitID As Integer = 0
    Private KyotoFlags As Boolean = False
    ''' <summary>
    ''' All arguments are optional and only stored here; Load copies StandInitID and KyotoFlags into
    ''' the fields used while parsing.
    ''' </summary>
    Sub New(Optional ByVal StandInitID As Integer = 0, _
            Optional ByVal makelistOutputPath As String = "C:\\Temp\\SVLs\\", _
            Optional ByVal KyotoFlags As Boolean = False, _
            Optional ByVal _targetInputDb As String = "")
        MyBase.New(_targetInputDb)
        'Locate SVL's if path is specified in the GUI
        Me.makelistOutputPath = makelistOutputPath
        Me._targetInputDb = _targetInputDb
        Me.StandInitID = StandInitID
        Me.KyotoFlags = KyotoFlags
    End Sub

    Public Sub Load()

        ' Refreshes the shared generated datasets so the lookups and the already-loaded check
        ' below see current rows.
        GeneratedDataset.RefreshAll.DoRefreshAll()

        ' An empty path falls back to the input database path from the options.
        If makelistOutputPath = "" Then makelistOutputPath = Global.Options.getInstance("", True).InputDbPath
        If System.IO.File.Exists(makelistOutputPath) Then _db = makelistOutputPath

        ' A target database passed to the constructor takes precedence over the path built from
        ' the options.
        If _targetInputDb <> "" Then _dbPath = Me._targetInputDb

        _StandInitID = StandInitID

        _blnKyotoFlags = KyotoFlags

        ' mkTable, mkTblSchema and getMax must run before any file is parsed: _Load writes into
        ' the tables they load and numbers polygons from the maximum they find.
        mkTable()
        mkTblSchema()

        getMax()

        'fill up htClassifierValueLookup and htClassifierSetNameLookup
        For Each ClassifierValue As GeneratedDataset.ClassifierValuesData.tblClassifierValuesRow In GeneratedDataset.ClassifierValuesForm.Table.Rows
            ' The first row for each ClassifierID:ClassifierValueID key wins; later duplicates are
            ' skipped, because Hashtable.Add would throw on them.
            If htClassifierValueLookup(ClassifierValue.ClassifierID & ":" & _
                    ClassifierValue.ClassifierValueID) Is Nothing Then
                htClassifierValueLookup.Add(ClassifierValue.ClassifierID & ":" & _
                        ClassifierValue.ClassifierValueID, ClassifierValue.Name)
            End If
        Next
        For Each CS As GeneratedDataset.ClassifierSetsData.tblClassifierSetsRow In GeneratedDataset.ClassifierSetsForm.Table.Rows
            ' Names are upper-cased here and in GetClassifierSetID, so the match ignores case; the
            ' first set with a given name keeps its ID.
            If htClassifierSetNameLookup(CS.Name.ToUpper) Is Nothing Then
                htClassifierSetNameLookup.Add(CS.Name.ToUpper, CS.ClassifierSetID)
            End If
        Next

        ' The view holds the SVL attribute rows present after the first refresh, so the skip test
        ' sees SVLs committed before this call.
        Dim dv As New DataView(GeneratedDataset.SVLAttributeForm.Table)
        Dim skippedCount As Integer = 0
        Dim loadCount As Integer = 0
        ' Each matching file is either skipped or fully parsed and committed by _Load before the
        ' next one is opened.
        For Each fileName As String In System.IO.Directory.GetFiles(makelistOutputPath, Global.Options.SVLWildcardFileName)
            Dim SPUID As Object = System.IO.Path.GetFileNameWithoutExtension(fileName)
            Dim numericSPUID As Integer = 0
            Try
                ' A name too short for the substring, or whose three characters are not numeric,
                ' throws here; the Catch logs and rethrows, so the remaining files are not loaded.
                numericSPUID = SPUID.Substring(SvlFileName.START_INDEX_OF_SPUID, SvlFileName.LENGTH_OF_SPUID)
                ' Any existing row with this SPUID and stand initialization ID means the file was
                ' loaded before.
                dv.RowFilter = String.Format("SPUID={0:G} AND StandInitID={1:G}", numericSPUID, StandInitID)
                'We know if we've already loaded SVL's for this SPUID
                If dv.Count > 0 Then
                    Logger.Log.WriteLine(String.Format("SVL's previously loaded for SPUID {0:G}, skipping file: {1:G}", numericSPUID, fileName), Logger.EnumModule.LogIcons.Warning)
                    skippedCount += 1
                    Continue For
                End If
                _Load(fileName)
                loadCount += 1
            Catch ex As Exception
                Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.SevereError)
                Throw ex
            End Try
        Next
        ' Counts are logged only when nonzero.
        If skippedCount > 0 Then
            Logger.Log.WriteLine(String.Format("Skipped {0} previously loaded SVLs.", skippedCount), Logger.EnumModule.LogIcons.SevereError)
        End If
        If loadCount > 0 Then
            Logger.Log.WriteLine(String.Format("Successfully loaded {0} SVLs.", loadCount), Logger.EnumModule.LogIcons.SevereError)
        End If

        ' Refreshes again before AddNonForestSVOs reads the shared tables.
        GeneratedDataset.RefreshAll.DoRefreshAll()

        ' Non-forest rows are added even when every file was skipped.
        AddNonForestSVOs()
    End Sub

#End Region

#Region ": Private Methods"

    ''' <summary>
    ''' Reads one SVL file line by line as a state machine. The first line supplies the SPUID from
    ''' its second token and, like every blank line, sets stage to 1 and increments SVO_Counter. The
    ''' next five non-blank lines are the record header, two species-type lines each added as a
    ''' tblSVLBySpeciesType row, a line of 14 depleting values held in dataBuf, and a classifier
    ''' line that completes one tblSVLAttributes row. Rows are written by column position, so the
    ''' table columns must follow this order.
    ''' </summary>
    Private Sub _Load(ByVal MapPath As String)
        Dim tempHardwoodBiomass As Int32
        Dim dataBuf(14) As String, i As Integer
        Dim headerCounter As Integer = 0
        Dim sampleLine As String
        Dim stage As Integer = 0
        Dim strClassifiers As String
        Dim tempSVOID As Integer
        Dim svolStream As System.IO.Stream
        Dim tempSVOArea As Single
        Dim SPUID As Integer = -1
        Dim tempSVOPolygonID As Int32
        Dim CrownClosure As Integer
        Dim Height As Integer

        'Open stream to SVL input file
        Dim sr As System.IO.StreamReader

        ' The reader decodes the file as ASCII; the Finally below closes it, and the stream with
        ' it, even if parsing throws.
        svolStream = System.IO.File.OpenRead(MapPath)
        sr = New System.IO.StreamReader(svolStream, System.Text.Encoding.ASCII)
        Try

        'Make sure stream is at begining
        sr.BaseStream.Seek(0, IO.SeekOrigin.Begin)

        'Read until EOF
        Do While sr.Peek > -1
            'Step 1: extract fields from sample lines
            sampleLine = sr.ReadLine()
            ' Trimming and one pass replacing two spaces with one turn fields separated by one or
            ' two spaces into single-space separated fields.
            sampleLine = sampleLine.Trim()
            sampleLine = sampleLine.Replace("  ", " ")

            ' Only the first line sets SPUID; when it is 1, record polygon IDs are read from the
            ' file, otherwise they are generated.
            If SPUID = -1 Then SPUID = Convert.ToInt32(sampleLine.Split(New Char() {" "c})(1))

            ' Loading up the tblSVLAttributes Table
            If sampleLine <> "" And headerCounter > 0 Then
                Dim strArry() As String = sampleLine.Split(colDelimiterCharArray)
                Dim changingResults As IEnumerator = strArry.GetEnumerator
                Dim filler As Integer = 5000
                Dim rowCounter As Integer

                ' With stage starting at 1, the five record lines go to Case 1, 2, 3, 4 and 5;
                ' Case 5 resets stage to 0, so the increment below leaves it at 1, ready for the
                ' next header even without a blank line.
                Select Case stage
                    Case 1

                        If SPUID = 1 Then
                            ' Example: with _maxSVOID 100 and SVO_Counter 3, a record in a file
                            ' whose SPUID is not 1 gets polygon ID 103.
                            tempSVOPolygonID = Convert.ToInt32(strArry(2))
                        Else
                            tempSVOPolygonID = SVO_Counter + _maxSVOID
                        End If
                        tempSVOID = strArry(0)
                        ' getArea returns -1 when the text has no e, and the plain text is then
                        ' converted directly; 1.5e+03 becomes 1500.
                        If getArea(strArry(1)) = -1 Then
                            tempSVOArea = strArry(1)

                        Else
                            tempSVOArea = getArea(strArry(1))
                        End If
                        ' The classifier field is converted to an integer and back to text, so 07
                        ' is stored as 7.
                        strClassifiers = CInt(strArry(3))

                        CrownClosure = CInt(strArry(4))
                        Height = CInt(strArry(5))

                    Case 2, 3

                        rowCounter = 0
                        ' Columns 0 to 2 get the polygon ID, the line's first field and the stand
                        ' initialization ID; the loop with rowCounter 2 to 13 copies fields 1 to
                        ' 12 into columns 3 to 14, so a species line needs at least 13 fields.
                        Dim myRow As DataRow = _ds.Tables("tblSVLBySpeciesType").NewRow
                        If SPUID = 1 Then
                            myRow.Item(0) = tempSVOPolygonID
                        Else
                            ' Same value as tempSVOPolygonID from Case 1, since SVO_Counter does
                            ' not change inside a record.
                            myRow.Item(0) = SVO_Counter + _maxSVOID
                        End If
                        myRow.Item(1) = strArry(0)
                        myRow.Item(2) = _StandInitID
                        rowCounter = 2
                        Do While rowCounter <= 13
                            myRow.Item(rowCounter + 1) = strArry(rowCounter - 1)
                            If rowCounter = 6 Then tempHardwoodBiomass = CInt(strArry(rowCounter - 1))
                            rowCounter += 1
                        Loop

                        _ds.Tables("tblSVLBySpeciesType").Rows.Add(myRow)

                    Case 4 'captures depleting values.
                        ' Fields 0 to 13 of the depleting line are kept until Case 5, which writes
                        ' them to columns 7 to 20; the line needs at least 14 fields.
                        For i = 0 To 14 - 1
                            dataBuf(i) = strArry(i)
                        Next

                    ' Columns 0 to 6 come from the Case 1 header line; the classifier line
                    ' supplies the set ID and the six trailing values.
                    Case 5
                        ' Loading Up the tblSVLAttributes Table
                        Dim myRow As DataRow = _ds.Tables("tblSVLAttributes").NewRow

                        myRow(0) = (tempSVOPolygonID)
                        myRow(1) = _StandInitID
                        myRow(2) = tempSVOID
                        myRow(3) = tempSVOArea
                        myRow(4) = strClassifiers
                        myRow(5) = CrownClosure 'CrownClosure
                        myRow(6) = Height 'Height

                        rowCounter = 7
                        Dim biomassCounter As Integer = 0

                        Do While rowCounter <= 20
                            biomassCounter = rowCounter - 7
                            myRow(rowCounter) = dataBuf(biomassCounter)
                            rowCounter += 1
                        Loop
                        ' Passes True, so the last six fields are left out of the classifier
                        ' lookup.
                        myRow(21) = (Me.GetClassifierSetID(strArry, True))


                        ' index is the upper bound minus 6, so index + 1 to index + 6 are the last
                        ' six fields; with nine fields, fields 3 to 8 go to columns 22 to 27 as
                        ' integer, Boolean, integer, Boolean, integer, integer.
                        Dim index As Integer = (strArry.GetUpperBound(0) - 6)

                        myRow(22) = CInt(strArry(index + 1))
                        myRow(23) = CBool(strArry(index + 2))
                        myRow(24) = CInt(strArry(index + 3))
                        myRow(25) = CBool(strArry(index + 4))
                        myRow(26) = CInt(strArry(index + 5))
                        myRow(27) = CInt(strArry(index + 6))

                        stage = 0

                        _ds.Tables("tblSVLAttributes").Rows.Add(myRow)
                        myRow = Nothing


                    ' Any other stage is advanced by two in total without reading the line.
                    Case Else
                        stage = stage + 1

                End Select
                stage += 1
            Else
                'Probably for First New Header Line
                stage = 1
                ' Because SVO_Counter is a class field, the first line of every file also moves it
                ' on by one.
                SVO_Counter += 1
            End If
            headerCounter += 1
        Loop

        Finally
            sr.Close()
        End Try

        ' Reached only when the whole file was read without an exception, since the Finally only
        ' closes the reader; the rows gathered from this file are then committed through the base
        ' class.
        commitTbl(_strSVLAttributes, "tblSVLAttributes")
        commitTbl(_strSVLbySpType, "tblSVLBySpeciesType")

        System.Diagnostics.Trace.WriteLine("Finished loading SVL's")
    End Sub

    ''' <summary>
    ''' Builds string-typed copies of both SVL tables from the field name lists and adds them to
    ''' myDS, where the two read-only properties expose them; it also loads the classifier value and
    ''' classifier set tables through getTable.
    ''' </summary>
    Public Sub mkTable()
        For Each fld As String In SVL_Loader.fld_Names.tblSVLAttributes.Ar_tblSVLAttributes
            tblSVLAttributes.Columns.Add(fld, Type.GetType("System.String"))
        Next

        myDS.Tables.Add(tblSVLAttributes)

        For Each fld As String In SVL_Loader.fld_Names.tblSVLBySpeciesType.Ar_tblSVLBySpeciesType
            tblSVLBySpeciesType.Columns.Add(fld, Type.GetType("System.String"))
        Next
        myDS.Tables.Add(tblSVLBySpeciesType)

        getTable("curClassif", _strClassifSQL, -999)
        getTable("tblCSet", _strCsetSQL, -999)
    End Sub

    ''' <summary>
    ''' Decodes "e" notation. For "1.5e+03", "e" is at position 4 and location is 5, so the mantissa
    ''' is Left 3 = "1.5" and the exponent is "+03", giving 1500; "1.5e-03" gives 0.0015. Without "e"
    ''' it returns -1.
    ''' </summary>
    Private Function getArea(ByVal Area As String) As Single
        ' CompareMethod.Text makes the search ignore case, so 1.5E+03 decodes the same as 1.5e+03.
        If InStr(Area, "e", CompareMethod.Text) > 0 Then

            Dim location As Integer = InStr(Area, "e", CompareMethod.Text) + 1
            Dim Mantissa As String = Left(Area, location - 2)
            Dim exponant As String = Mid(Area, location)

            Dim m As Single = CSng(Mantissa)
            Dim e As Integer = CInt(exponant)

            Return m * (10 ^ e)
        Else
            Return -1
        End If
    End Function


    Private Sub getMax()
        'Determine what the maximum SVOID is in the database so if multiple
        'SVL runs are loaded they are not fighting over indexes

        'OK so Makelist can return an SVOID more than once thus we need to use the polygonID to
        'disambiguate identical SVOID/SPUID pairs
        Dim sqlStr As String = "SELECT Max(tblSVLAttributes.SVOID) AS MaxOfSVOID FROM tblSVLAttributes"

        ' When tblSVLAttributes has no rows the maximum comes back as DBNull, the assignment to an
        ' Integer throws, and the Catch sets 0, so generated polygon IDs start just above 0.
        getTable("tblMAxSVLAttributes", sqlStr, -999)
        Try
            _maxSVOID = _ds.Tables("tblMAxSVLAttributes").Rows.Item(0).Item(0)
        Catch
            'There is not SVLAttributes table yet... this is okay
            _maxSVOID = 0
        End Try

    End Sub

    Private Sub mkTblSchema()
        getTable("tblSVLAttributes", _strSVLAttributes, -999)
        getTable("tblSVLBySpeciesType", _strSVLbySpType, -999)
    End Sub

    Public ReadOnly Property gettblSVLAttributes() As DataTable
        Get
            Return tblSVLAttributes
        End Get
    End Property

    Public ReadOnly Property ptblSVLBySpeciesType() As DataTable
        Get
            Return tblSVLBySpeciesType
        End Get
    End Property

    Private lastClassifierValues As New ArrayList
    Private lastClassifierSetID As Integer = 0


    ''' <summary>
    ''' Returns True only when a previous call cached values, the cached count equals the upper
    ''' bound of the new array, and every field from startField to numberOfClassifiers - 1 equals
    ''' the cached value at the same index.
    ''' </summary>
    Public Function CurrentClassifierSetStillValid(ByRef newClassifierValues As Array, ByVal numberOfClassifiers As Integer, _
                                                   ByVal startField As Integer)
        If lastClassifierValues.Count = 0 OrElse lastClassifierValues.Count <> newClassifierValues.GetLength(0) - 1 Then
            Return (False)
        End If
        For i As Integer = startField To numberOfClassifiers - 1
            If newClassifierValues(i) <> lastClassifierValues.Item(i) Then
                Return (False)
            End If
        Next

        Return (True)
    End Function
    ''' <summary>
    ''' Fields 0 to FirstClassifierToProcess are classifier values, and field i is looked up as
    ''' ClassifierID i + 1. Their names are joined with commas, e.g. "AB,CD", and matched against
    ''' tblClassifierSets. An unknown value or set throws. The result is cached for the next call.
    ''' </summary>
    Public Function GetClassifierSetID(ByRef StrFldArray As Array, ByVal KyotoFlags As Boolean)
        ' Upper bound of the field array; with Kyoto flags and nine fields it is 8, so fields 0 to
        ' 2 are classifiers and fields 3 to 8 are the six trailing fields.
        Dim NumberOfClassifiers As Integer = StrFldArray.GetUpperBound(0)
        Dim i As Integer = 0
        Dim name As String
        Dim sb As New Text.StringBuilder
        Dim FirstClassifierToProcess As Integer

        'check for Variant classifiers (indicating Kyoto flagging)
        If KyotoFlags Then
            'exclude 6 variant fields at end of SVL StrFldArray
            FirstClassifierToProcess = NumberOfClassifiers - 6
        Else
            FirstClassifierToProcess = 0
        End If

        ' A hit returns the cached ID without touching either lookup.
        If CurrentClassifierSetStillValid(StrFldArray, NumberOfClassifiers, FirstClassifierToProcess) Then
            Return (lastClassifierSetID)
        End If
        ' The cache is cleared before it is rebuilt, so if a value lookup throws, the partly
        ' filled list remains.
        lastClassifierValues.Clear()
        Dim classifierValueID As Integer
        Dim value As String
        For i = 0 To FirstClassifierToProcess
            lastClassifierValues.Add(StrFldArray(i))
            classifierValueID = i + 1
            'assumes one-to-one correspondence between classifier ID and position in classifier set array
            value = htClassifierValueLookup(classifierValueID.ToString & ":" & StrFldArray(i).ToString)
            If Not value Is Nothing Then
                sb = sb.Append(value & ",")
            Else
                Throw New ApplicationException( _
                    String.Format("No ClassifierID: {0:G} with ClassifierValueID: {1:G} in tblClassifierValues",
                        classifierValueID, StrFldArray(i)))
            End If
        Next
        ' Each pass appends a name and a comma, so one character is dropped; if
        ' FirstClassifierToProcess is negative the loop never runs and setting Length to -1
        ' throws.
        sb.Length = sb.Length - 1 ' take off trailing comma
        name = sb.ToString
        Dim id As Integer = 1
        'Lookup name in ClassifierSet table to get ID
        Try
            ' The name is upper-cased as in Load, so AB,CD matches a set stored as ab,cd.
            If Not htClassifierSetNameLookup(name.ToUpper) Is Nothing Then
                id = htClassifierSetNameLookup(name.ToUpper)
                GoTo Finished
            Else
                ' This throw is caught just below, logged with the name and rethrown.
                Throw New ApplicationException("Unknown Classifier Set: " & name)
            End If
        Catch
            'Unknown Classifier Set
            Logger.Log.WriteLine("exception while looking for classifier set id with name: " & name, Logger.EnumModule.LogIcons.SevereError)
            Throw
        End Try

' The found ID and the values collected above are kept for CurrentClassifierSetStillValid on the
' next call.
Finished:
        lastClassifierSetID = id
        Return (id)
    End Function


    ''' <summary>
    ''' Finds the non-forest assumption of the stand initialization, joins each of its lookup rows
    ''' through the inventory group to inventory rows, and for each inventory row adds one SVL
    ''' attribute row plus softwood and hardwood species-type rows built from the assumption's
    ''' carbon values. Any exception is logged and rethrown.
    ''' </summary>
    Private Sub AddNonForestSVOs()

        Try

            Dim AtLeastOneNonForestSVOAddedToSVLAttributes As Boolean = False

            'these variables are used to carry over information about the SVL
            'row to the SVLBySpeciesType row
            Dim b As Boolean
            Dim SPUID As Integer
            Dim Area As Single
            Dim ClassifierSetID As Integer
            Dim Age As Short
            Dim HWBio As Single


            Dim HasSpatialTypeInventory As Boolean 'True if Inventory is of a "spatial type"

            Dim polygonID As Integer = 0
            Dim InventoryRow As GeneratedDataset.InventoryData.tblInventoryRow

            Dim SWWorga As Single
            Dim SWBio As Single

            Dim NonForestAssumptionRow As GeneratedDataset.StandInitNonForestLookupData.tblStandInitNonForestLookupRow

            ' FindByStandInitID must find the stand initialization; otherwise reading its
            ' assumption ID fails and the Catch logs and rethrows.
            Dim NonForestAssumptionID As Short = GeneratedDataset.StandInitializationForm.Table. _
                            FindByStandInitID(_StandInitID). _
                            StandInitNonForestAssumptionID

            For Each NonForestAssumptionRow In GeneratedDataset.StandInitNonForestLookupForm.Table. _
                    Select("StandInitNonForestAssumptionID = " & NonForestAssumptionID)

                '       how the id of non assumption row maps to non forest inventories
                For Each InventoryGroupRow As GeneratedDataset.InventoryGroupLookupData.tblInventoryGroupLookupRow In GeneratedDataset.InventoryGroupLookupForm.Table. _
                               Select("InventoryGroupID= " & NonForestAssumptionRow.InventoryGroupID)

                    ' The spatial flag is read only on the first inventory row; the same Boolean
                    ' later decides whether the datasets are committed.
                    If Not AtLeastOneNonForestSVOAddedToSVLAttributes Then
                        'do this only once
                        HasSpatialTypeInventory = GeneratedDataset.InventoryForm.IsSpatial
                        AtLeastOneNonForestSVOAddedToSVLAttributes = True
                    End If

                    InventoryRow = GeneratedDataset.InventoryForm.Table.FindByInventoryID( _
                                        InventoryGroupRow.InventoryID)

                    ' Spatial inventories keep their own polygon ID; otherwise the next index of
                    ' the SVL attribute table is used.
                    If HasSpatialTypeInventory Then
                        polygonID = InventoryRow.PolygonID
                    Else
                        polygonID = GeneratedDataset.Utilities.GetNextIndex(GeneratedDataset.SVLAttributeForm.Table)
                    End If

                    SPUID = InventoryRow.SPUID
                    Area = InventoryRow.Area
                    ClassifierSetID = InventoryRow.ClassifierSetID
                    Age = InventoryRow.Age
                    ' Sum of the thirteen soil, snag and black carbon pools, passed together with
                    ' the individual pools to the attribute row.
                    SWWorga = NonForestAssumptionRow.VFSoilPoolC_AG + _
                                NonForestAssumptionRow.VFSoilPoolC_BG + _
                                NonForestAssumptionRow.FSoilPoolC_AG + _
                                NonForestAssumptionRow.FSoilPoolC_BG + _
                                NonForestAssumptionRow.MSoilPoolC + _
                                NonForestAssumptionRow.SSoilPoolC_AG + _
                                NonForestAssumptionRow.SSoilPoolC_BG + _
                                NonForestAssumptionRow.StemSnagPoolC_SW + _
                                NonForestAssumptionRow.StemSnagPoolC_HW + _
                                NonForestAssumptionRow.BranchSnagPoolC_SW + _
                                NonForestAssumptionRow.BranchSnagPoolC_HW + _
                                NonForestAssumptionRow.BlackCPool + _
                                NonForestAssumptionRow.PSoilPoolC

                    ' Totals of the six softwood and the six hardwood biomass components; each
                    ' total is passed with its components to its species-type row.
                    SWBio = (NonForestAssumptionRow.SW_MerchantableBiomassCarbon + _
                                NonForestAssumptionRow.SW_OtherBiomassCarbon + _
                                NonForestAssumptionRow.SW_FoliageBiomassCarbon + _
                                NonForestAssumptionRow.SW_SubMerchantableBiomassCarbon + _
                                NonForestAssumptionRow.SW_CoarseRootBiomassCarbon + _
                                NonForestAssumptionRow.SW_FineRootBiomassCarbon)

                    HWBio = (NonForestAssumptionRow.HW_MerchantableBiomassCarbon + _
                                NonForestAssumptionRow.HW_OtherBiomassCarbon + _
                                NonForestAssumptionRow.HW_FoliageBiomassCarbon + _
                                NonForestAssumptionRow.HW_SubMerchantableBiomassCarbon + _
                                NonForestAssumptionRow.HW_CoarseRootBiomassCarbon + _
                                NonForestAssumptionRow.HW_FineRootBiomassCarbon)

                    ' The softwood and hardwood species-type calls below differ in their component
                    ' values, their total and the tenth argument, 1 for softwood and 2 for
                    ' hardwood.
                    b = GeneratedDataset.SVLAttributeForm.AddRowWithDelay( _
                                polygonID, _
                                _StandInitID, _
                                SPUID, _
                                Area, _
                                NonForestAssumptionRow.CreationDisturbance, _
                                NonForestAssumptionRow.YearsSinceLastDist, _
                                NonForestAssumptionRow.YearsSinceLUC, _
                                SWWorga, _
                                NonForestAssumptionRow.VFSoilPoolC_AG, _
                                NonForestAssumptionRow.VFSoilPoolC_BG, _
                                NonForestAssumptionRow.FSoilPoolC_AG, _
                                NonForestAssumptionRow.FSoilPoolC_BG, _
                                NonForestAssumptionRow.MSoilPoolC, _
                                NonForestAssumptionRow.SSoilPoolC_AG, _
                                NonForestAssumptionRow.SSoilPoolC_BG, _
                                NonForestAssumptionRow.StemSnagPoolC_SW, _
                                NonForestAssumptionRow.BranchSnagPoolC_SW, _
                                NonForestAssumptionRow.StemSnagPoolC_HW, _
                                NonForestAssumptionRow.BranchSnagPoolC_HW, _
                                NonForestAssumptionRow.BlackCPool, _
                                NonForestAssumptionRow.PSoilPoolC, _
                                ClassifierSetID, _
                                NonForestAssumptionRow.UNFCCForestType, _
                                NonForestAssumptionRow.isKF33, _
                                NonForestAssumptionRow.UNFCCCYear, _
                                NonForestAssumptionRow.isKF34, _
                                NonForestAssumptionRow.UNFCCProjectType, _
                                NonForestAssumptionRow.projectID)
                    ' create a row in SVLBySpeciesType for this softwood SVO
                    b = GeneratedDataset.SVLBySpeciesTypeForm.AddRowWithDelay(Age, _
                    NonForestAssumptionRow.SW_CoarseRootBiomassCarbon, _
                    NonForestAssumptionRow.SW_FineRootBiomassCarbon, _
                    NonForestAssumptionRow.SW_FoliageBiomassCarbon, _
                    -1, _
                    CType(1, Short), _
                    NonForestAssumptionRow.SW_MerchantableBiomassCarbon, _
                    CType(1, Short), _
                    NonForestAssumptionRow.SW_OtherBiomassCarbon, _
                    CType(1, Short), _
                    _StandInitID, _
                    NonForestAssumptionRow.SW_SubMerchantableBiomassCarbon, _
                    polygonID, SWBio, Age)
                    ' create a row in SVLBySpeciesType for this hardwood SVO
                    b = GeneratedDataset.SVLBySpeciesTypeForm.AddRowWithDelay(Age, _
                    NonForestAssumptionRow.HW_CoarseRootBiomassCarbon, _
                    NonForestAssumptionRow.HW_FineRootBiomassCarbon, _
                    NonForestAssumptionRow.HW_FoliageBiomassCarbon, _
                    -1, _
                    CType(1, Short), _
                    NonForestAssumptionRow.HW_MerchantableBiomassCarbon, _
                    CType(1, Short), _
                    NonForestAssumptionRow.HW_OtherBiomassCarbon, _
                    CType(2, Short), _
                    _StandInitID, _
                    NonForestAssumptionRow.HW_SubMerchantableBiomassCarbon, _
                    polygonID, HWBio, Age)
                Next
            Next


            If AtLeastOneNonForestSVOAddedToSVLAttributes Then
                'commit the rows in the datasets to the database, and reset the modified flag on the dataset
                'so that it is not accidentally committed again.
                GeneratedDataset.SVLAttributeForm.GetInstance.UpdateDataSet()
                GeneratedDataset.SVLBySpeciesTypeForm.GetInstance.UpdateDataSet()
            End If

            GeneratedDataset.RefreshAll.DoRefreshAll()
            ' Runs after the refresh whether or not any rows were added.
            GeneratedDataset.Utilities.EnsureConnectionIsClosed()

        Catch ex As Exception
            Logger.Log.WriteLine("Error occured in AddNonForestSVOs!", Logger.EnumModule.LogIcons.SevereError)
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.SevereError)
            Throw ex
        End Try
    End Sub

#End Region

End Class
