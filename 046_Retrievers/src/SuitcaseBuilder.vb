' Produces the text of a suitcase.lst merge-settings file for one run. It reads the run's tables
' through the connection, command, adapter and data set inherited from BaseRetriever.
' BuildSuitcaseFile is the entry point: it loads the run's details row, then uses the merge flag
' and the assumption IDs to decide whether the run has usable merge settings. It then either
' formats those settings through SuitcaseConfiguration or writes a fixed default file. Each
' private Fill method reuses the shared _cm and _da fields and loads one named table into _ds, so
' later steps find their data by table name. FillAttributes must run before
' GetConfiguredSuitcaseFile, which reads the table it fills.
Option Explicit On

Imports System.Data.OleDb
Imports System.Text

Public Class SuitcaseBuilder
    Inherits BaseRetriever

    ''' <summary>
    ''' Run whose tblRunTableDetails row drives every query; it is -1 only until the constructor
    ''' replaces it.
    ''' </summary>
    Private CBMRunID As Integer = -1

    Public Sub New(ByVal CBMRunID As Integer)
        MyBase.New("")
        Me.CBMRunID = CBMRunID

    End Sub

    ''' <summary>
    ''' Loads the details row for CBMRunID into tblRunTableDetails. The table is cleared first
    ''' because a data adapter fill adds rows to an existing table, so repeated calls keep one copy
    ''' of the run's rows instead of accumulating them.
    ''' </summary>
    Private Sub FillRunTableDetails()
        _cm = New OleDbCommand("SELECT * FROM tblRunTableDetails WHERE RunID = " & CBMRunID, _cn)
        _da = New OleDbDataAdapter(_cm)
        If (_ds.Tables("tblRunTableDetails") IsNot Nothing) Then _ds.Tables("tblRunTableDetails").Clear()
        _da.Fill(_ds, "tblRunTableDetails")
    End Sub

    ''' <summary>
    ''' Returns each distinct CategoryID, SubCategoryID, FieldID triple of the attribute assumption
    ''' the run points to. {0} is replaced by the run ID, and the HAVING clause keeps only the
    ''' grouped rows for that run.
    ''' </summary>
    Private Const AttributesQuery As String = "SELECT tblSVOMergingAttributeLookup.CategoryID, tblSVOMergingAttributeLookup.SubCategoryID, tblSVOMergingAttributeLookup.FieldID FROM (tblSVOMergingAttributeAssumption INNER JOIN tblRunTableDetails ON tblSVOMergingAttributeAssumption.SVOMergingAttributeAssumptionID = tblRunTableDetails.SVOMergingAttributeAssumptionID) INNER JOIN tblSVOMergingAttributeLookup ON tblSVOMergingAttributeAssumption.SVOMergingAttributeAssumptionID = tblSVOMergingAttributeLookup.MergingAttributeAssumptionID GROUP BY tblSVOMergingAttributeLookup.CategoryID, tblSVOMergingAttributeLookup.SubCategoryID, tblSVOMergingAttributeLookup.FieldID, tblRunTableDetails.RunID HAVING (((tblRunTableDetails.RunID)={0}));"
    ''' <summary>
    ''' Fills SVOMergingAttributes for the run, clearing earlier contents first. BuildSuitcaseFile
    ''' calls it inside a Try, so an OleDbException here switches the run to the default file.
    ''' </summary>
    Private Sub FillAttributes()
        _cm = New OleDbCommand(String.Format(AttributesQuery, CBMRunID), _cn)
        _da = New OleDbDataAdapter(_cm)
        If (_ds.Tables("SVOMergingAttributes") IsNot Nothing) Then _ds.Tables("SVOMergingAttributes").Clear()
        _da.Fill(_ds, "SVOMergingAttributes")
    End Sub

    ''' <summary>
    ''' Works like AttributesQuery but for tolerances, adding the minimum and maximum per triple.
    ''' MergingToleranceLookupID is in the GROUP BY, so two lookup rows with identical values both
    ''' come back instead of collapsing into one.
    ''' </summary>
    Private Const TolerancesQuery As String = "SELECT tblSVOMergingToleranceLookup.CategoryID, tblSVOMergingToleranceLookup.SubCategoryID, tblSVOMergingToleranceLookup.FieldID, tblSVOMergingToleranceLookup.MinimumTolerance, tblSVOMergingToleranceLookup.MaximumTolerance FROM (tblSVOMergingToleranceAssumption INNER JOIN tblRunTableDetails ON tblSVOMergingToleranceAssumption.SVOMergingToleranceAssumptionID = tblRunTableDetails.SVOMergingToleranceAssumptionID) INNER JOIN tblSVOMergingToleranceLookup ON tblSVOMergingToleranceAssumption.SVOMergingToleranceAssumptionID = tblSVOMergingToleranceLookup.MergingToleranceAssumptionID GROUP BY tblRunTableDetails.RunID, tblSVOMergingToleranceAssumption.SVOMergingToleranceAssumptionID, tblSVOMergingToleranceLookup.MergingToleranceLookupID, tblSVOMergingToleranceLookup.CategoryID, tblSVOMergingToleranceLookup.SubCategoryID, tblSVOMergingToleranceLookup.FieldID, tblSVOMergingToleranceLookup.MinimumTolerance, tblSVOMergingToleranceLookup.MaximumTolerance HAVING (((tblRunTableDetails.RunID)={0})); "
    ''' <summary>
    ''' Fills SVOMergingTolerances for the run. It is called only from GetConfiguredSuitcaseFile, so
    ''' it runs only after the attribute checks in BuildSuitcaseFile have passed.
    ''' </summary>
    Private Sub FillTolerances()
        _cm = New OleDbCommand(String.Format(TolerancesQuery, CBMRunID), _cn)
        _da = New OleDbDataAdapter(_cm)
        If (_ds.Tables("SVOMergingTolerances") IsNot Nothing) Then _ds.Tables("SVOMergingTolerances").Clear()
        _da.Fill(_ds, "SVOMergingTolerances")
    End Sub

    '' been kicking around this "design pattern"...this prototype represents one method for consolidating the lookup for an
    '' ID with the lookup for the name of that ID
    Private Sub FillSVOMergingCategories()
        ' Loads the whole category table, not filtered by run; SuitcaseConfiguration uses it to
        ' turn CategoryID values into names.
        _cm = New OleDbCommand("SELECT * FROM tblSVOMergingCategories", _cn)
        _da = New OleDbDataAdapter(_cm)
        If (_ds.Tables("tblSVOMergingCategories") IsNot Nothing) Then _ds.Tables("tblSVOMergingCategories").Clear()
        _da.Fill(_ds, "tblSVOMergingCategories")
    End Sub
    ''' <summary>
    ''' Loads every subcategory row so the SubCategoryID values in attribute and tolerance rows can
    ''' be written as names.
    ''' </summary>
    Private Sub FillSVOMergingSubCategories()
        _cm = New OleDbCommand("SELECT * FROM tblSVOMergingSubCategories", _cn)
        _da = New OleDbDataAdapter(_cm)
        If (_ds.Tables("tblSVOMergingSubCategories") IsNot Nothing) Then _ds.Tables("tblSVOMergingSubCategories").Clear()
        _da.Fill(_ds, "tblSVOMergingSubCategories")
    End Sub
    ''' <summary>
    ''' Loads every field row for naming FieldID values; classifier fields (CategoryID 3) are
    ''' instead named from the ID itself by SuitcaseConfiguration.
    ''' </summary>
    Private Sub FillSVOMergingFields()
        _cm = New OleDbCommand("SELECT * FROM tblSVOMergingFields", _cn)
        _da = New OleDbDataAdapter(_cm)
        If (_ds.Tables("tblSVOMergingFields") IsNot Nothing) Then _ds.Tables("tblSVOMergingFields").Clear()
        _da.Fill(_ds, "tblSVOMergingFields")
    End Sub

    ''' <summary>
    ''' Returns the suitcase text for the run. Row 0 of tblRunTableDetails is read without a row
    ''' check, so a run ID with no details row throws. A null in either assumption ID column returns
    ''' the default file before anything else is loaded. The default is also used when the merge
    ''' flag is off, when either ID does not parse as an integer, or when FillAttributes raises an
    ''' OleDbException. Otherwise both IDs must be nonzero, and a zero ID with merging on throws.
    ''' </summary>
    Public Function BuildSuitcaseFile() As String

        FillRunTableDetails()

        ' Merge flag from the run. It is also cleared below when the attributes query fails, which
        ' turns that failure into the default file.
        Dim MergingApplied As Boolean = Convert.ToBoolean(_ds.Tables("tblRunTableDetails").Rows(0).Item("SVOMerging"))
        '' Fill Attributes
        If IsDBNull(_ds.Tables("tblRunTableDetails").Rows(0).Item("SVOMergingAttributeAssumptionID")) Or IsDBNull(_ds.Tables("tblRunTableDetails").Rows(0).Item("SVOMergingToleranceAssumptionID")) Then
            '' Put together a set of lines for a default suitcase file
            '' <EXPERIMENTAL>

            Return GetDefaultSuitcaseFile()
            '</EXPERIMENTAL>

        End If
        Dim AttributeAssumptionIDInt As Integer
        ' The column value is converted to text for TryParse. MergingAttributesDefined ends true
        ' only if both IDs parse (for example 4 and 7); a non-numeric value in either column sends
        ' the run to the default file.
        Dim MergingAttributesDefined As Boolean = Integer.TryParse(_ds.Tables("tblRunTableDetails").Rows(0).Item("SVOMergingAttributeAssumptionID"), AttributeAssumptionIDInt)
        Dim ToleranceAssumptionIDInt As Integer
        MergingAttributesDefined = MergingAttributesDefined And Integer.TryParse(_ds.Tables("tblRunTableDetails").Rows(0).Item("SVOMergingToleranceAssumptionID"), ToleranceAssumptionIDInt)

        Try
            FillAttributes()
        Catch ex As OleDbException
            ' Only OleDbException is caught; any other error from the fill propagates to the
            ' caller.
            MergingApplied = False
        End Try


        '' More runs than not have a problem with bad merge data
        If MergingApplied And MergingAttributesDefined Then
            '' Check to see that we have some data here at all
            If (AttributeAssumptionIDInt <> 0) And (ToleranceAssumptionIDInt <> 0) Then
                ' Worked case: the merge flag is true and IDs 4 and 7 both parse and are nonzero,
                ' so the configured file is built. With ID 0 in either column, the Else branch
                ' throws instead of falling back to the default.
                Return GetConfiguredSuitcaseFile()
            Else
                '' cannot have tolerances and attributes be 0
                Throw New Exception("Merging data is incomplete")
            End If
        Else
            ' Reached when merging is off, when either ID failed to parse, or when the attributes
            ' query raised an OleDbException.
            Return GetDefaultSuitcaseFile()

        End If

    End Function

    ''' <summary>
    ''' Configure a suitcase file 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>
    ''' 
    ''' </remarks>
    Private Function GetConfiguredSuitcaseFile() As String
        ' Loads the remaining tables the configuration needs. SVOMergingAttributes must already
        ' hold this run's rows from the FillAttributes call in BuildSuitcaseFile.
        FillTolerances()

        '' Used only in GetSuitcaseFile ...
        FillSVOMergingCategories()
        FillSVOMergingSubCategories()
        FillSVOMergingFields()

        ' SuitcaseConfiguration does all its reading in the constructor, converting the IDs in the
        ' attribute and tolerance tables to names through the three lookup tables. An ID with no
        ' matching lookup row makes that constructor throw.
        Dim sc As New SuitcaseConfiguration( _
            _ds.Tables("tblRunTableDetails").Rows(0), _
            _ds.Tables("SVOMergingAttributes"), _
            _ds.Tables("SVOMergingTolerances"), _
            _ds.Tables("tblSVOMergingCategories"), _
            _ds.Tables("tblSVOMergingSubCategories"), _
            _ds.Tables("tblSVOMergingFields") _
        )

        Return sc.GetSuitCaseFile()
    End Function

    ''' <summary>
    ''' Writes a fixed set of settings with merging turned off; only the attribute list varies, with
    ''' the classifier count. Each count line matches the number of entries listed after it: 7 or 6
    ''' attributes, and 5 tolerances.
    ''' </summary>
    Private Function GetDefaultSuitcaseFile() As String
        ' should not need to parse the database for this function.
        Dim NumberOfClassifiers As Integer = getSingleValue( _
            "SELECT Count(tblClassifiers.ClassifierID) AS CountOfClassifierID " & _
            "FROM tblClassifiers" _
        )

        Dim stb As New StringBuilder


        ' Line order matches SuitcaseConfiguration.GetSuitCaseFile, one question comment followed
        ' by its value, so both paths produce the same layout.
        stb.Append("# File:  suitcase.lst" & vbCrLf)
        stb.Append("# Do you want SVO merging? 0 = No, anything else is Yes" & vbCrLf)
        stb.Append("0" & vbCrLf)
        stb.Append("# Do you want biased SVO merging? 0 = No - all SVO's are merge candidates, anything else is Yes" & vbCrLf)
        stb.Append("1" & vbCrLf)
        stb.Append("# Do you want pre- or post-disturbance insertion of orginal SVO's? 0 = post-disturbance, anything else is pre-disturbance (the way the Basic Model did it)" & vbCrLf)
        stb.Append("1" & vbCrLf)
        stb.Append("# Do you want reject merging SVO's with negative differences? 0 = ignore merging SVO's with negative differences (the way the Basic version did it, anything else means allow merging of negative differences" & vbCrLf)
        stb.Append("0" & vbCrLf)

        stb.Append("# Max number of merge candidates to search? A negative value is equivalent to infinity." & vbCrLf)
        stb.Append("1000" & vbCrLf)

        stb.Append("# Delete zero area SVO's? 0 means that 0 area records will NOT be removed. Any other value means they will be." & vbCrLf)
        stb.Append("1" & vbCrLf)

        stb.Append("# How do you want to handle small area SVO's?" & vbCrLf)
        stb.Append("# A 0 means that small SVO's remain in the database" & vbCrLf)
        stb.Append("# A 1 suggests that small SVO's should be force merged with existing SVO's" & vbCrLf)
        stb.Append("# A 2 dictates that small SVO's should be removed from the database and incorporated into a summary SVO.  In the latter case, area and carbon may not be conserved." & vbCrLf)
        stb.Append("0" & vbCrLf)

        stb.Append("# How do you want to define and handle small area SVO's? The next line indicates the lower area limit of an SVO" & vbCrLf)
        stb.Append("0.00001" & vbCrLf)

        stb.Append("# How many SVO attributes must match to be considered for merging? " & vbCrLf)

        ' With more than two classifiers the stocking classifier is added. For example, 3
        ' classifiers give 7 attributes and 2 give 6; a count of 0 also takes the six-entry
        ' branch.
        If NumberOfClassifiers > 2 Then
            stb.Append("7" & vbCrLf)

            stb.Append("# What are the SVO attributes that must match to be considered for merging? " & vbCrLf)
            stb.Append(" species     softwood maturityState" & vbCrLf)
            stb.Append("species     hardwood maturityState" & vbCrLf)
            stb.Append("species     softwood management" & vbCrLf)
            stb.Append("species     hardwood management" & vbCrLf)
            stb.Append("classifiers -        stocking" & vbCrLf)
            stb.Append("classifiers -        land" & vbCrLf)
            stb.Append("species     hardwood growthCurve" & vbCrLf)

        Else
            stb.Append("6" & vbCrLf)
            stb.Append("# What are the SVO attributes that must match to be considered for merging? " & vbCrLf)
            stb.Append(" species     softwood maturityState" & vbCrLf)
            stb.Append("species     hardwood maturityState" & vbCrLf)
            stb.Append("species     softwood management" & vbCrLf)
            stb.Append("species     hardwood management" & vbCrLf)
            stb.Append("classifiers -        land" & vbCrLf)
            stb.Append("species     hardwood growthCurve" & vbCrLf)
        End If

        stb.Append("# How many tolerance checks must candidate SVO's pass before being considered for merging? " & vbCrLf)
        ' Five tolerance lines follow, each with 1000.0 as both minimum and maximum.
        stb.Append("5" & vbCrLf)

        stb.Append("# The list of tolerences:" & vbCrLf)
        stb.Append("species     softwood age                  1000.0 1000.0" & vbCrLf)
        stb.Append("species     softwood totalBiomassCarbon   1000.0 1000.0" & vbCrLf)
        stb.Append("species     hardwood totalBiomassCarbon   1000.0 1000.0" & vbCrLf)
        stb.Append("soil        -        totalSoilCarbon      1000.0 1000.0" & vbCrLf)
        stb.Append("-           -        totalEcosystemCarbon 1000.0 1000.0" & vbCrLf)

        stb.Append("# How many levels (n) in the merge parameter hierarchy? " & vbCrLf)
        ' Fixed at 3 here, whereas the configured file caps this value at the number of
        ' attributes.
        stb.Append("3" & vbCrLf)

        stb.Append("# What criteria should be used to judge tolerance in the binary tree? " & vbCrLf)
        ' Same judge line that SuitcaseConfiguration writes for its fixed ToleranceJudge.
        stb.Append("species     softwood growthCurve             0.0    0.0" & vbCrLf)
        Return stb.ToString
    End Function
End Class
