' Builds the disturb.lst text file for one disturbance scenario, all from the constructor.
' createDisturbList writes three header lines and then walks each event row of tblNumDistEvents.
' For every action-factor row with a matching TimeStepStart, it fills the shared valueList through
' ActionsFactors, the option ID, EligNonClassif and EligClassif, in that order, and formats the
' list as one tab-separated line. The two eligibility methods read their views through cursors
' that are reset per event and only move forward, so those tables must list development IDs in the
' same order as the action-factor rows.
Option Explicit On 

Imports System.IO
Imports System.Text
Imports System.Data.OleDb
Imports System.Math
Imports System.Windows.Forms.Application
Imports Logger
Imports System.Data



Public Class DisturbListLoader
    Inherits BaseRetriever

#Region "Declarations"
    Private Shadows _db_Out As String

    Private row As DataRow
    Private dataFile As FileInfo
    Private textStream As StreamReader

    Private _strClassifSQL As String = "SELECT * from tblClassifierValues"
    Private _strCsetSQL As String = "SELECT * from tblClassifierSets"
    Private tableHeader As New ArrayList
    Private _hashTable As New Hashtable
    ''' <summary>
    ''' Maps a non-classifier criterion ID to a 1-based slot in the 40-value eligibility block;
    ''' HtInst fills it and EligNonClassif reads it.
    ''' </summary>
    Private _htENC As New Hashtable
    Private columnDelimiter As String = " "

    Dim myDS As New DataSet
    Dim tblSVLAttributes As New DataTable("tblSVLAttributes")
    Dim tblSVLBySpeciesType As New DataTable("tblSVLBySpeciesType")
    Dim SPUID_Counter As Integer = 0
    Dim SVO_Counter As Integer = 0
    Dim _maxSVOID As Integer
    Private _actionFactorsView As New DataView
    Private _optionsView As New DataView
    Private _eligibilityNonClassifierView As New DataView
    Private _eligibilityClassifierView As New DataView
    Private i As Integer
    Private j As Integer
    ''' <summary>
    ''' Column 0 of the action-factor row being written; both eligibility walks consume rows only
    ''' while their column 0 equals this value.
    ''' </summary>
    Private _strDevID As String
    ''' <summary>
    ''' Forward-only cursors into the eligibility views. createDisturbList resets them to 0 for each
    ''' event, and the eligibility methods advance them past the rows they consume.
    ''' </summary>
    Dim _DEOptionsRowId As Integer = 0
    Dim _EligNonClassifRowId As Integer = 0
    Dim _EligClassifRowId As Integer = 0
    ''' <summary>
    ''' Holds the values for the line being built. It is cleared for each row and appended to by
    ''' several methods, so the order of those calls sets the column order.
    ''' </summary>
    Private valueList As ArrayList
#End Region

    ''' <summary>
    ''' Does all the work during construction. An empty _OutPath falls back to the configured input
    ''' database path, and a non-empty _dbIn becomes the database used. disturb.lst is written into
    ''' _OutPath before New returns, and SPUs is indexed by SPUID - 1 in ActionsFactors.
    ''' </summary>
    Public Sub New(ByRef SPUs As ArrayList, _
    Optional ByVal runDisturbanceScenarioID As Integer = 1, _
    Optional ByVal _dbIn As String = "C:\\Temp\\SVLs\\", _
    Optional ByVal _OutPath As String = "")
        MyBase.New(_dbIn)

        If _OutPath = "" Then _OutPath = [Global].Options.getInstance("", True).InputDbPath
        If System.IO.File.Exists(_dbIn) Then _db = _dbIn
        If _dbIn <> "" Then _db = _dbIn
        getDataTables(runDisturbanceScenarioID)

        createDisturbList(_OutPath, runDisturbanceScenarioID, SPUs)

    End Sub

    Public Sub getDataTables(ByVal intRunDistSecnarioID As Integer)
    End Sub



    Private Sub createDisturbList(ByVal _inputFilePath As String, _
    ByVal intRunDistSecnarioID As Integer, ByRef SPUs As ArrayList)
        Dim baseAgeClassSize As Integer
        ' Column 0 of each row is the event's time step, which serves as the TimeStepStart filter
        ' and in the eligibility queries. Column 1 is the text written as that event's heading
        ' line.
        getTable("tblNumDistEvents", qryStrings.qryDisturbList.strNumDistEvents1 & intRunDistSecnarioID & qryStrings.qryDisturbList.strNumDistEvents2, -999)
        'this determines if you link a stand to a fwiparameterset
        Dim canfireEnabled As Boolean = False
        getTable("tblFWIParametersSet_IsPresent", "SELECT TOP 1 * FROM tblFWIParameterSets;", -999)

        Dim HasFWIparam As Dictionary(Of Integer, Integer) = New Dictionary(Of Integer, Integer)

        ' The event-to-set map is built only when the FWI parameter set table was loaded. A null
        ' set ID is stored as -1, and a repeated DisturbanceEventID makes Dictionary.Add throw.
        If _ds.Tables("tblFWIParametersSet_IsPresent") IsNot Nothing Then
            canfireEnabled = True
            getTable("FWIParameterSetIDs", "SELECT DisturbanceEventID, FWIParameterSetID FROM tblDisturbanceEvents", -999)
            For Each fwiRow As DataRow In _ds.Tables("FWIParameterSetIDs").Rows
                Dim fwiParameterSetID As Integer = -1
                If Not IsDBNull(fwiRow("FWIParameterSetID")) Then
                    fwiParameterSetID = Convert.ToInt32(fwiRow("FWIParameterSetID"))
                End If
                HasFWIparam.Add(Convert.ToInt32(fwiRow("DisturbanceEventID")), fwiParameterSetID)
            Next
        End If
        ' The flag is set back to False here, so neither the canfire_enabled header nor the
        ' trailing FWI column is produced, whatever the lookup above found.
        canfireEnabled = False

        getTable("tblDistActionsFactors", qryStrings.qryDisturbList.strDistActionsFactors1 & intRunDistSecnarioID & qryStrings.qryDisturbList.strDistActionsFactors2, -999)
        ' HtInst uses Hashtable.Add, which throws on a repeated key, so it can run only once per
        ' instance.
        HtInst()

        Dim strbuild As New StringBuilder
        ' Overwrites any existing disturb.lst because append is False; the Finally block closes
        ' the file even when a row fails.
        Dim writer As New StreamWriter(System.IO.Path.Combine(_inputFilePath, "disturb.lst"), False)
        Try
        Dim scen1 As String = "Line1"
        Dim scen2 As String = "Line2"
        If canfireEnabled Then
            scen2 = "canfire_enabled"
        End If
        ' The third header line is 3 for a spatial inventory and 4 otherwise; a spatial inventory
        ' also adds an SVOID column in ActionsFactors.
        Dim MapLyrType As String = "4"
        Dim IsSpatial As Boolean = False
        If GeneratedDataset.InventoryForm.IsSpatial() Then
            IsSpatial = True
            MapLyrType = "3"
        End If
        Dim buffer As New StringBuilder

        Dim strMinDisBuildString As String = qryStrings.qryReclass.strMinDisturbanceGroupIDByDistType1 & intRunDistSecnarioID & qryStrings.qryReclass.strMinDisturbanceGroupIDByDistType2
        getTable("tblMinDisturbanceGroupIDByDistType", strMinDisBuildString, -999)
        buffer.Append(scen1 & vbCrLf & scen2 & vbCrLf & MapLyrType & vbCrLf)
        ' Size of age class number 2, passed to EligNonClassif.
        baseAgeClassSize = getSingleValue("SELECT tblAgeClass.AgeClassSize FROM (tblAgeClass) WHERE(((tblAgeClass.AgeClassNo) = 2))")

        Const NUM_FIELDS As Integer = 58
        valueList = New ArrayList(NUM_FIELDS)

        _actionFactorsView.Table = _ds.Tables("tblDistActionsFactors")
        For Each row In _ds.Tables("tblNumDistEvents").Rows
            Dim currentDistEvent As Integer = row(0)
            buffer.Append(row(1).ToString & vbCrLf)
            _DEOptionsRowId = 0
            _EligClassifRowId = 0
            _EligNonClassifRowId = 0
            ' For example, an event row with 5 in column 0 leaves only the action-factor rows
            ' whose TimeStepStart is 5.
            _actionFactorsView.RowFilter = "TimeStepStart =  " & currentDistEvent.ToString
            getTable("tblEligClassif", qryStrings.qryDisturbList.strEligClassif1 & intRunDistSecnarioID & qryStrings.qryDisturbList.strEligClassif2 & currentDistEvent & qryStrings.qryDisturbList.strEligClassif3, -999)
            _eligibilityClassifierView.Table = _ds.Tables("tblEligCLassif")
            getTable("tblEligNonCLassif", qryStrings.qryDisturbList.strEligNonClassif1 & intRunDistSecnarioID & qryStrings.qryDisturbList.strEligNonClassif2 & currentDistEvent & qryStrings.qryDisturbList.strEligNonClassif3, -999)
            _eligibilityNonClassifierView.Table = _ds.Tables("tblEligNonCLassif")

            For i = 0 To _actionFactorsView.Count - 1
                'Write out the first ten factors (class actions)
                valueList.Clear()
                ActionsFactors(i, SPUs, IsSpatial)
                _strDevID = _actionFactorsView.Item(i)(0).ToString
                ' Column 11 is the option ID; any value below 1 is written as 0.
                If _actionFactorsView.Item(i)(Constants.OPTION_ID_FIELD_INDEX) < 1 Then
                    valueList.Add(0)
                Else
                    valueList.Add(_actionFactorsView.Item(i)(Constants.OPTION_ID_FIELD_INDEX))
                End If

                EligNonClassif(baseAgeClassSize)

                'Add eligible classifier combinations
                EligClassif()

                ' A size mismatch is only traced; the line is still written with however many
                ' values were collected.
                If valueList.Count <> NUM_FIELDS Then
                    Trace.WriteLine("size of value array: " & valueList.Count.ToString)
                End If
                'Add last column
                If canfireEnabled Then
                    valueList.Add(HasFWIparam(Convert.ToInt32(_actionFactorsView.Item(i)(0))))
                End If

                Dim iIntResult As Integer
                For Each value As Object In valueList
                    'Write the "integers" into the stringbuffer at field width 2
                    If Integer.TryParse(value, iIntResult) Then
                        buffer.AppendFormat("{0,-2:G}" & vbTab, iIntResult)
                    Else
                        buffer.AppendFormat("{0,-2:G6}" & vbTab, value)
                    End If
                Next
                buffer.Append(vbCrLf)
            Next
            ' All of an event's lines are written and flushed together, and then the buffer is
            ' emptied; the first block also carries the header lines.
            writer.Write(buffer)
            writer.Flush()
            buffer.Length = 0
            ' The per-event tables are removed from _ds and the views detached before the next
            ' event queries its own tables under the same names.
            _ds.Tables.Remove("tblEligClassif")
            _eligibilityClassifierView.Table = Nothing
            _ds.Tables.Remove("tblEligNonCLassif")
            _eligibilityNonClassifierView.Table = Nothing
            CollectGarbage()
        Next

        strbuild.Length = 0
        Finally
        ' Close.
        writer.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Maps 40 criterion keys one-to-one onto slots 1 to 40. For example, criterion 21 goes to slot
    ''' 3, which is eligibilityValues(2). Keys 19 and 20 are absent, so such a criterion reads as 0
    ''' and then as index -1 in EligNonClassif.
    ''' </summary>
    Public Sub HtInst()
        _htENC.Add(1, 1)
        _htENC.Add(2, 2)
        _htENC.Add(3, 13)
        _htENC.Add(4, 14)
        _htENC.Add(5, 15)
        _htENC.Add(6, 16)
        _htENC.Add(7, 17)
        _htENC.Add(8, 18)
        _htENC.Add(9, 19)
        _htENC.Add(10, 20)
        _htENC.Add(11, 21)
        _htENC.Add(12, 22)
        _htENC.Add(13, 25)
        _htENC.Add(14, 26)
        _htENC.Add(15, 27)
        _htENC.Add(16, 28)
        _htENC.Add(17, 29)
        _htENC.Add(18, 30)
        _htENC.Add(21, 3)
        _htENC.Add(22, 4)
        _htENC.Add(23, 23)
        _htENC.Add(24, 24)
        _htENC.Add(25, 5)
        _htENC.Add(26, 6)
        _htENC.Add(27, 7)
        _htENC.Add(28, 8)
        _htENC.Add(29, 31)
        _htENC.Add(30, 32)
        _htENC.Add(31, 9)
        _htENC.Add(32, 10)
        _htENC.Add(33, 33)
        _htENC.Add(34, 34)
        _htENC.Add(35, 35)
        _htENC.Add(36, 36)
        _htENC.Add(37, 11)
        _htENC.Add(38, 12)
        _htENC.Add(39, 37)
        _htENC.Add(40, 38)
        _htENC.Add(41, 39)
        _htENC.Add(42, 40)
    End Sub
    ''' <summary>
    ''' Stores the largest SVOID in _maxSVOID. If there is no row or the maximum is null, as with an
    ''' empty table, the failed conversion is caught and 0 is used.
    ''' </summary>
    Private Sub getMax()
        Dim SQLStr As String = "SELECT Max(tblSVLAttributes.SVOID) AS MaxOfSVOID FROM tblSVLAttributes"
        getTable("tblMAxSVLAttributes", SQLStr, -999)
        Try
            _maxSVOID = _ds.Tables("tblMAxSVLAttributes").Rows.Item(0).Item(0)
        Catch
            _maxSVOID = 0
        End Try
    End Sub

    Shared ReadOnly Property tblOptions() As Object
        Get
            Dim _tblOptions As Object
            Return _tblOptions

        End Get
    End Property

    ''' <summary>
    ''' Appends fields 1 to 10 of the action-factor row. Field 2 is a DisturbanceGroupScenarioID,
    ''' resolved to an SPUID and a DistTypeID; for example, SPUID 3 and DistTypeID 7 write
    ''' SPUs(2)(7). When spatial, SVOID is inserted at position 2, after the first two values.
    ''' </summary>
    Private Sub ActionsFactors(ByVal index As Integer, ByRef SPUs As ArrayList, ByVal ISSPATIAL As Boolean)
        Dim distTypeValue As Integer
        Dim distTypeID As Integer
        For fieldIndex As Integer = 1 To 10
            If fieldIndex = 2 Then
                Dim spuID As Integer = getSingleValue("SELECT tblSPUGroupLookup.SPUID FROM (tblSPUGroup INNER JOIN tblDisturbanceGroupScenario ON tblSPUGroup.SPUGroupID = tblDisturbanceGroupScenario.SPUGroupID) INNER JOIN tblSPUGroupLookup ON tblSPUGroup.SPUGroupID = tblSPUGroupLookup.SPUGroupID WHERE(((tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) = " & _actionFactorsView.Item(index)(fieldIndex) & ")) GROUP BY tblSPUGroupLookup.SPUID")
                distTypeID = getSingleValue("SELECT tblDisturbanceGroupScenario.DistTypeID FROM(tblDisturbanceGroupScenario) WHERE(((tblDisturbanceGroupScenario.DisturbanceGroupScenarioID) =" & _actionFactorsView.Item(index)(fieldIndex) & ")) GROUP BY tblDisturbanceGroupScenario.DistTypeID")
                distTypeValue = CType(SPUs(spuID - 1), SPU)(distTypeID)
                valueList.Add(distTypeValue)
            Else
                valueList.Add(_actionFactorsView.Item(index)(fieldIndex))
            End If
        Next
        If ISSPATIAL Then
            valueList.Insert(2, _actionFactorsView.Item(index)("SVOID"))
        End If
    End Sub

    Private Sub DEOptions(ByVal ageClassSize As Integer)
    End Sub

    ''' <summary>
    ''' VB array bounds are inclusive, so the array has finalArrayElementIndex + 1 elements, all -1;
    ''' an argument of 39 gives 40 slots.
    ''' </summary>
    Private Function GetDummyArray(ByVal finalArrayElementIndex As Integer) As Array
        Dim dummyArray(finalArrayElementIndex) As Integer
        For index As Integer = 0 To finalArrayElementIndex
            dummyArray(index) = -1
        Next
        Return dummyArray
    End Function

    ''' <summary>
    ''' Adds 40 values for _strDevID. Each consecutive row from the cursor with that ID stores
    ''' column 3 in the slot that _htENC gives for its column-2 criterion, and unmatched slots stay
    ''' -1. The age-criterion branches store column 3 in every case, including 0 and -1.
    ''' </summary>
    Private Sub EligNonClassif(ByVal ageClassSize As Integer)
        Dim eligibilityValues As Array
        Dim index As Integer
        Dim currentDevID As Object
        Dim encIndex As Integer
        Try
            eligibilityValues = GetDummyArray(39)
            ' If the row at the cursor has another ID, nothing is consumed and all values stay -1.
            ' A cursor at the end of the view makes Item throw, and the error is logged and
            ' rethrown.
            currentDevID = _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(0)
            While _strDevID = currentDevID
                ' For example, criterion 21 with value 50 sets eligibilityValues(2) to 50.
                encIndex = _htENC(CInt(_eligibilityNonClassifierView.Item(_EligNonClassifRowId)(2)))
                If _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(2) = Constants.MINIMUM_SW_AGE_CRITERIA _
                    Or _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(2) = Constants.MAXIMUM_SW_AGE_CRITERIA _
                    Or _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(2) = Constants.MINIMUM_HW_AGE_CRITERIA _
                    Or _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(2) = Constants.MAXIMUM_HW_AGE_CRITERIA Then
                    If _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(2) = Constants.MINIMUM_SW_AGE_CRITERIA _
                        Or _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(2) = Constants.MINIMUM_HW_AGE_CRITERIA Then
                        If _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(3) = 0 Then
                            eligibilityValues(encIndex - 1) = 0
                        ElseIf _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(3) = -1 Then
                            eligibilityValues(encIndex - 1) = _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(3)
                        Else
                            eligibilityValues(encIndex - 1) = _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(3)
                        End If
                    ElseIf _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(3) = -1 Then
                        eligibilityValues(encIndex - 1) = _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(3)
                    ElseIf _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(3) = 0 Then
                        eligibilityValues(encIndex - 1) = 0
                    Else
                        eligibilityValues(encIndex - 1) = _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(3)
                    End If
                Else
                    eligibilityValues(encIndex - 1) = _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(3)
                End If
                _EligNonClassifRowId += 1
                ' Leaves the cursor after the last row consumed, ready for the next action-factor
                ' row.
                If _EligNonClassifRowId >= _eligibilityNonClassifierView.Count Then
                    Exit While
                End If
                currentDevID = _eligibilityNonClassifierView.Item(_EligNonClassifRowId)(0)
            End While
            For index = 0 To 39
                valueList.Add(eligibilityValues(index))
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(String.Format([Global].StringUtilities.GetStringResource("TRERetrErrorCreatingFile"), [Global].StringUtilities.GetStringResource("TRERetrDistEventsNonClassEligPortion")), Logger.EnumModule.LogIcons.[Error])
            Logger.Log.WriteLine(ex.Message, Logger.EnumModule.LogIcons.[Error])
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Adds 20 values as ten pairs, one per classifier number 1 to 10, walking the same
    ''' forward-cursor way as EligNonClassif. Each consumed row puts column 3 into both entries of
    ''' pair (column 2 - 1), a stored 1 is written as -1, -1, and untouched pairs stay -1. For
    ''' example, classifier 4 with value 12 makes the 7th and 8th values 12.
    ''' </summary>
    Private Sub EligClassif()
        Dim classifierValues(2, 10) As Integer
        Dim columnIndex As Integer
        Dim rowIndex As Integer
        Dim numClassifiers As Integer
        Dim currentDevID As Object
        Try
            numClassifiers = 10
            For rowIndex = 0 To 1
                For columnIndex = 0 To numClassifiers - 1
                    classifierValues(rowIndex, columnIndex) = -1
                Next
            Next
            currentDevID = _eligibilityClassifierView.Item(_EligClassifRowId)(0)
            While _strDevID = currentDevID
                classifierValues(0, _eligibilityClassifierView.Item(_EligClassifRowId)(2) - 1) = _eligibilityClassifierView.Item(_EligClassifRowId)(3)
                classifierValues(1, _eligibilityClassifierView.Item(_EligClassifRowId)(2) - 1) = _eligibilityClassifierView.Item(_EligClassifRowId)(3)
                _EligClassifRowId += 1
                If _EligClassifRowId >= _eligibilityClassifierView.Count Then
                    Exit While
                End If
                currentDevID = _eligibilityClassifierView.Item(_EligClassifRowId)(0)
            End While
            For columnIndex = 0 To numClassifiers - 1
                If classifierValues(0, columnIndex) = 1 Then
                    valueList.Add(-1)
                    valueList.Add(-1)
                Else
                    valueList.Add(classifierValues(0, columnIndex))
                    valueList.Add(classifierValues(1, columnIndex))
                End If
            Next
        Catch ex As Exception
            Logger.Log.WriteLine(String.Format([Global].StringUtilities.GetStringResource("TRERetrErrorCreatingFile"), [Global].StringUtilities.GetStringResource("TRERetrDistEventsClassEligPortion")), Logger.EnumModule.LogIcons.[Error])
            Logger.Log.WriteLine(ex.Message, Logger.EnumModule.LogIcons.[Error])
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Forces a full collection and waits for pending finalizers; createDisturbList calls this
    ''' after each event's tables are dropped.
    ''' </summary>
    Public Sub CollectGarbage()
        Dim status As String = "Started garbage collection..."
        GC.Collect()
        GC.WaitForPendingFinalizers()
        status = "Finished garbage collection."
    End Sub

    ''' <summary>
    ''' MINIMUM/MAXIMUM SW/HW values are criterion IDs compared with column 2 of the non-classifier
    ''' rows. OPTION_ID_FIELD_INDEX is the option column of the action-factor view.
    ''' </summary>
    Public Enum Constants As Integer
        DISTURB_LIST_COLUMNS = 58
        CLASS_ACTION_FIELDS = 10
        ELIGIBILITY_NON_CLASSIFIER_FIELDS = 40
        ELIGIBILITY_CLASSIFIER_FIELDS = 20
        COLUMN_PADDING = -2
        DUMMY_VALUE = -1
        DISTURBANCE_EVENT_ID_FIELD_INDEX = 0
        OPTION_ID_FIELD_INDEX = 11
        ELIGIBILITY_CLASSIFIER_ARRAY_DIMENSION = 2
        MINIMUM_SW_AGE_CRITERIA = 17
        MAXIMUM_SW_AGE_CRITERIA = 18
        MINIMUM_HW_AGE_CRITERIA = 29
        MAXIMUM_HW_AGE_CRITERIA = 30
    End Enum

End Class
