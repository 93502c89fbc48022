' Turns a run's merge settings and its ID-based attribute and tolerance rows into named values,
' then renders them as suitcase.lst text. SVOMergingAttribute and SVOMergingToleranceAttribute
' each hold the values for one output line. SuitcaseConfiguration's constructor does all the
' reading in order: it builds three ID-to-name dictionaries, copies the flags from the run-details
' row, and converts each attribute and tolerance row through those dictionaries. GetSuitCaseFile
' only formats the public fields afterwards, so any change a caller makes to them between the two
' calls shows up in the output.
Option Strict On
Option Explicit On 

Imports System.Data.OleDb
Imports System.Text

'''' <summary>
'''' SVOMergingAttribute is used by the SVO merging routine to determine which SVO's
'''' to merge together
'''' </summary>
'''' <remarks></remarks>
Public Class SVOMergingAttribute
    ''' <summary>
    ''' Names written as one line of the attribute list: category, subcategory, then field name or
    ''' classifier index text.
    ''' </summary>
    Public CategoryName As String
    Public SubCategoryName As String
    Public MergeFieldName As String

    Public Sub New(ByVal CategoryName As String, ByVal SubCategoryName As String, ByVal MergeFieldName As String)
        Me.CategoryName = CategoryName
        Me.SubCategoryName = SubCategoryName
        Me.MergeFieldName = MergeFieldName
    End Sub

End Class

''' <summary>
''' Holds the same three names plus the minimum and maximum written after them on one tolerance
''' line; the class is also used for the fixed ToleranceJudge.
''' </summary>
Public Class SVOMergingToleranceAttribute
    Public CategoryName As String
    Public SubCategoryName As String
    Public MergeFieldName As String
    ''' <summary>
    ''' Written with &amp; concatenation, so a value of 1000.0 appears as 1000.
    ''' </summary>
    Public LowerTolerance As Double
    Public UpperTolerance As Double

    Public Sub New(ByVal CategoryName As String, ByVal SubCategoryName As String, ByVal MergeFieldName As String, ByVal LowerTolerance As Double, ByVal UpperTolerance As Double)
        Me.CategoryName = CategoryName
        Me.SubCategoryName = SubCategoryName
        Me.MergeFieldName = MergeFieldName
        Me.LowerTolerance = LowerTolerance
        Me.UpperTolerance = UpperTolerance
    End Sub
End Class

'''' <summary>
'''' Class used to parse the SVO Merging related database for a given CBM run and represent
'''' the information in an easy to consume format for the SuitcaseBuilder class.  Design of the routine is such that
'''' and alternative method for collecting the required information may be substituted without modification to
'''' the SuitcaseBuilder class
'''' </summary>
'''' <remarks></remarks>
Public Class SuitcaseConfiguration
    ''' <summary>
    ''' Stored from the constructor arguments; all reading happens in the constructor, so
    ''' GetSuitCaseFile does not consult these.
    ''' </summary>
    Private RunTableDetailsRow As System.Data.DataRow
    Private AttributesTable As System.Data.DataTable
    Private TolerancesTable As System.Data.DataTable

    '' Each of these lookup tables translates IDs into human-readable names
    Private MergingCategoriesLookup As New Dictionary(Of Integer, String)
    Private MergingSubCategoriesLookup As New Dictionary(Of Integer, String)
    Private MergingFieldsLookup As New Dictionary(Of Integer, String)

    '' Output data is made available through these public variables
    Public SVOMergingEnabled As Boolean = False
    Public BiasedSVOMerging As Boolean = False
    Public PreDisturbanceInsertion As Boolean = False
    Public NegativeDiffMerging As Boolean = False
    ''' <summary>
    ''' Written out unchanged; per the output header, a negative value means no limit.
    ''' </summary>
    Public MaxNumberMergeCandidates As Integer = -1
    Public DeleteZeroAreaSVOs As Boolean = True
    Public SmallAreaSVOMode As SmallAreaSVOMode = SmallAreaSVOMode.SmallAreasRemain
    ''' <summary>
    ''' Not read from the run row; it keeps 0.00001 unless a caller sets it before GetSuitCaseFile.
    ''' </summary>
    Public SmallAreaDefinition As Double = 0.00001
    ''' <summary>
    ''' Declared as Double and reset to 3 by the constructor; GetSuitCaseFile writes the smaller of
    ''' this and the attribute count.
    ''' </summary>
    Public MergeParameterHierachyLevels As Double = 3
    ''' <summary>
    ''' Set by the constructor to a fixed species, softwood, growthCurve entry with zero tolerances,
    ''' not from the database.
    ''' </summary>
    Public ToleranceJudge As SVOMergingToleranceAttribute

    ''' <summary>
    ''' Holds one entry per attribute row, in query order; its Count becomes the attribute count
    ''' line.
    ''' </summary>
    Public SVOMergingAttributes As List(Of SVOMergingAttribute)
    Public SVOMergingToleranceAttribute As List(Of SVOMergingToleranceAttribute)

    ''' <summary>
    ''' Builds the three ID-to-name dictionaries. Dictionary.Add throws on a repeated ID, so each
    ''' lookup table needs unique IDs. CategoryID 0 and SubCategoryID 0 are named "-" whatever the
    ''' table holds, matching the "-" placeholder columns in the default file's lines; field ID 0
    ''' keeps its stored name.
    ''' </summary>
    Private Sub FillLookupTables( _
        ByVal MergingCategoriesTable As System.Data.DataTable, _
        ByVal MergingSubCategoriesTable As System.Data.DataTable, _
        ByVal MergingFieldsTable As System.Data.DataTable _
    )
        '' fill lookup dictionaries

        '' Do the look-up tables have an entry for 0?  Depends on whether the database has bee updated or not.
        '' tblSVOMergingCategories
        Dim CategoryID As Integer, Name As String, CategoriesRow As System.Data.DataRow
        For Each CategoriesRow In MergingCategoriesTable.Rows()
            ' Convert.ToInt32 throws on a null ID, which aborts the whole configuration.
            CategoryID = Convert.ToInt32(CategoriesRow.Item("CategoryID"))
            Name = Convert.ToString(CategoriesRow.Item("Name"))

            '' Note: The interpretation of CategoryID = 0 has changed since the database was last updated
            If (CategoryID = 0) Then Name = "-"

            MergingCategoriesLookup.Add(CategoryID, Name)
        Next

        '' tblSVOMergingSubCategories
        Dim SubCategoryID As Integer, SubCategoryRow As System.Data.DataRow
        For Each SubCategoryRow In MergingSubCategoriesTable.Rows()
            SubCategoryID = Convert.ToInt32(SubCategoryRow.Item("SubCategoryID"))
            Name = Convert.ToString(SubCategoryRow.Item("Name"))

            '' Note: The interpretation of SubCategoryID = 0 has changed since the database was last updated
            If (SubCategoryID = 0) Then Name = "-"

            MergingSubCategoriesLookup.Add(SubCategoryID, Name)
        Next

        '' tblSVOMergingFields
        Dim FieldID As Integer, FieldRow As System.Data.DataRow
        For Each FieldRow In MergingFieldsTable.Rows()
            FieldID = Convert.ToInt32(FieldRow.Item("FieldID"))
            Name = Convert.ToString(FieldRow.Item("Name"))
            MergingFieldsLookup.Add(FieldID, Name)
        Next

    End Sub

    ''' <summary>
    ''' Lookups are filled first because the attribute and tolerance loops below translate IDs
    ''' through them. A null flag, an unknown ZeroAreaSVOOption or an ID missing from a lookup makes
    ''' the constructor throw, so a constructed instance always has both lists filled.
    ''' </summary>
    Public Sub New( _
        ByVal RunTableDetailsRow As System.Data.DataRow, _
        ByVal AttributesTable As System.Data.DataTable, _
        ByVal TolerancesTable As System.Data.DataTable, _
        ByVal MergingCategoriesTable As System.Data.DataTable, _
        ByVal MergingSubCategoriesTable As System.Data.DataTable, _
        ByVal MergingFieldsTable As System.Data.DataTable _
    )
        Me.AttributesTable = AttributesTable
        Me.TolerancesTable = TolerancesTable
        Me.RunTableDetailsRow = RunTableDetailsRow

        FillLookupTables( _
            MergingCategoriesTable, _
            MergingSubCategoriesTable, _
            MergingFieldsTable _
        )

        '' Populate the simple parameter values
        '' Since 1.0.1585.3 these values are taken straight out of tblRunTableDetails
        SVOMergingEnabled = Convert.ToBoolean(RunTableDetailsRow.Item("SVOMerging"))
        BiasedSVOMerging = Convert.ToBoolean(RunTableDetailsRow.Item("BiasedSVOMerging"))
        PreDisturbanceInsertion = Convert.ToBoolean(RunTableDetailsRow.Item("PreDistInsertion"))
        NegativeDiffMerging = Convert.ToBoolean(RunTableDetailsRow.Item("NegativeDiffMerging"))
        ' Converted with Convert.ToInt32, so a null column throws instead of keeping the -1
        ' default.
        MaxNumberMergeCandidates = Convert.ToInt32(RunTableDetailsRow.Item("MaxNumMergeCandidates"))

        '' /*** A Boolean value representing the ‘Delete Zero Area SVOs?’ setting in the SVO Selection/Merging dialog box
        DeleteZeroAreaSVOs = Convert.ToBoolean(RunTableDetailsRow.Item("DeleteZeroAreaSVOs"))
        '' Use of this variable is redundant in this implementation - Integer or Enum?  Formerly "How do you want to handle small area SVO's?"
        Dim ZeroAreaSVOOption As Integer = Convert.ToInt32(RunTableDetailsRow.Item("ZeroAreaSVOOption"))
        ' Maps the stored option 0, 1 or 2 to the enum; any other value, such as 3, throws instead
        ' of being written out.
        Select Case ZeroAreaSVOOption
            Case 0
                SmallAreaSVOMode = Retrievers.SmallAreaSVOMode.SmallAreasRemain
            Case 1
                SmallAreaSVOMode = Retrievers.SmallAreaSVOMode.ForceMerge
            Case 2
                SmallAreaSVOMode = Retrievers.SmallAreaSVOMode.RemoveAndSummarize
            Case Else
                Throw New Exception("Invalid ZeroAreaSVOOption")
        End Select

        '' defaults
        MergeParameterHierachyLevels = 3
        ' Not read from the database; both tolerances are 0.0.
        ToleranceJudge = New SVOMergingToleranceAttribute("species", "softwood", "growthCurve", 0.0, 0.0)


        '' SVO Merging Attributes (aka Tolerances in the GenCBM parlance)
        SVOMergingAttributes = New List(Of SVOMergingAttribute)
        Dim CategoryID As Integer, CategoryName As String, FieldID As Integer, FieldName As String, AttributeRow As System.Data.DataRow, SubCategoryName As String, ClassifierIndex As Integer
        For Each AttributeRow In AttributesTable.Rows
            CategoryID = Convert.ToInt32(AttributeRow.Item("CategoryID"))
            ' Dictionary indexing throws KeyNotFoundException for a CategoryID absent from
            ' tblSVOMergingCategories, and the same holds for the subcategory and field lookups.
            CategoryName = MergingCategoriesLookup(CategoryID)
            SubCategoryName = MergingSubCategoriesLookup(Convert.ToInt32(AttributeRow.Item("SubCategoryID")))
            FieldID = Convert.ToInt32(AttributeRow.Item("FieldID"))

            ' Classifier attributes take no name from the field table: the field ID minus 100 is
            ' written as the classifier index, so FieldID 102 becomes "2".
            If (CategoryID = 3) Then ' Classifiers
                ClassifierIndex = FieldID - 100
                FieldName = ClassifierIndex.ToString()
            Else
                FieldName = MergingFieldsLookup(FieldID)
            End If

            ' Entries keep the order of the query's result rows, which becomes the order of the
            ' attribute list in the file.
            SVOMergingAttributes.Add(New SVOMergingAttribute(CategoryName, SubCategoryName, FieldName))

        Next

        '' SVO Merging Tolerances (***)
        '' Populate the all important tolerance judge
        SVOMergingToleranceAttribute = New List(Of SVOMergingToleranceAttribute)
        Dim MinTolerance As Double, MaxTolerance As Double, CategoryName2 As String, SubCategoryName2 As String

        ' Same translation as the attribute loop, plus the two tolerances; it reuses AttributeRow,
        ' CategoryID, FieldID and FieldName from that loop.
        For Each AttributeRow In TolerancesTable.Rows()
            CategoryID = Convert.ToInt32(AttributeRow.Item("CategoryID"))
            CategoryName2 = MergingCategoriesLookup(Convert.ToInt32(AttributeRow.Item("CategoryID")))
            SubCategoryName2 = MergingSubCategoriesLookup(Convert.ToInt32(AttributeRow.Item("SubCategoryID")))
            FieldID = Convert.ToInt32(AttributeRow.Item("FieldID"))
            If (CategoryID = 3) Then ' Classifiers
                ClassifierIndex = FieldID - 100
                FieldName = ClassifierIndex.ToString()
            Else
                FieldName = MergingFieldsLookup(FieldID)
            End If

            MinTolerance = Convert.ToDouble(AttributeRow.Item("MinimumTolerance"))
            MaxTolerance = Convert.ToDouble(AttributeRow.Item("MaximumTolerance"))

            SVOMergingToleranceAttribute.Add(New SVOMergingToleranceAttribute(CategoryName2, SubCategoryName2, FieldName, MinTolerance, MaxTolerance))
        Next
    End Sub

    ''' <summary>
    ''' Formats the public fields into suitcase.lst text, with a header comment line before each
    ''' value and booleans written as 1 or 0. It reads only the fields, so changes a caller makes
    ''' after construction appear in the output.
    ''' </summary>
    Public Function GetSuitCaseFile() As String

        Dim stb As New StringBuilder

        stb.AppendLine("# File:  suitcase.lst")

        stb.AppendLine("# Do you want SVO merging? 0 = No, anything else is Yes")
        If SVOMergingEnabled Then
            stb.AppendLine("1")
        Else
            stb.AppendLine("0")
        End If

        stb.AppendLine("# Do you want biased SVO merging? 0 = No - all SVO's are merge candidates, anything else is Yes")
        If BiasedSVOMerging Then
            stb.AppendLine("1")
        Else
            stb.AppendLine("0")
        End If

        stb.AppendLine("# Do you want pre- or post-disturbance insertion of orginal SVO's? 0 = post-disturbance, anything else is pre-disturbance (the way the Basic Model did it)")
        If PreDisturbanceInsertion Then
            stb.AppendLine("1")
        Else
            stb.AppendLine("0")
        End If

        stb.AppendLine("# Do you want reject merging SVO's with negative differences? 0 = ignore merging SVO's with negative differences (the way the Basic version did it, anything else means allow merging of negative differences")
        If NegativeDiffMerging Then
            stb.AppendLine("1")
        Else
            stb.AppendLine("0")
        End If

        stb.AppendLine("# Max number of merge candidates to search? A negative value is equivalent to infinity.")
        stb.AppendLine(MaxNumberMergeCandidates.ToString())

        stb.AppendLine("# Delete zero area SVO's? 0 means that 0 area records will NOT be removed. Any other value means they will be.")
        If DeleteZeroAreaSVOs Then
            stb.AppendLine("1")
        Else
            stb.AppendLine("0")
        End If

        stb.AppendLine("# How do you want to handle small area SVO's?")
        stb.AppendLine("# A 0 means that small SVO's remain in the database")
        stb.AppendLine("# A 1 suggests that small SVO's should be force merged with existing SVO's")
        stb.AppendLine("# A 2 dictates that small SVO's should be removed from the database and incorporated into a summary SVO.  In the latter case, area and carbon may not be conserved.")
        ' Written as the enum's numeric value, so the digit follows the SmallAreaSVOMode
        ' definition rather than the stored option number.
        stb.AppendLine(Convert.ToInt32(SmallAreaSVOMode).ToString())

        stb.AppendLine("# How do you want to define and handle small area SVO's? The next line indicates the lower area limit of an SVO")
        ' Double.ToString uses the general format and the current culture, so 0.00001 is written
        ' as 1E-05 rather than in the fixed form the default file uses.
        stb.AppendLine(SmallAreaDefinition.ToString())

        stb.AppendLine("# How many SVO attributes must match to be considered for merging?")
        ' The count and the list below come from the same list, so they always agree; an empty
        ' list writes 0 and no attribute lines.
        stb.AppendLine(SVOMergingAttributes.Count.ToString())

        stb.AppendLine("# What are the SVO attributes that must match to be considered for merging? ")
        Dim SVOMergingAttribute As SVOMergingAttribute
        For Each SVOMergingAttribute In SVOMergingAttributes
            ' Five spaces follow the category and one follows the subcategory; for example,
            ' classifiers, - and 2 give "classifiers     - 2".
            stb.AppendLine(SVOMergingAttribute.CategoryName & "     " & SVOMergingAttribute.SubCategoryName & " " & SVOMergingAttribute.MergeFieldName)
        Next

        stb.AppendLine("# How many tolerance checks must candidate SVO's pass before being considered for merging? ")
        ' Count of the tolerance entries read from the database, unlike the default file's fixed
        ' 5.
        stb.AppendLine(Me.SVOMergingToleranceAttribute.Count.ToString())

        stb.AppendLine("# The list of tolerences:")
        Dim SVOMergingToleranceAttribute As SVOMergingToleranceAttribute
        For Each SVOMergingToleranceAttribute In Me.SVOMergingToleranceAttribute
            ' For example, lower 0.5 and upper 2 append " 0.5 2" after the field name, using the
            ' current culture's decimal separator.
            stb.AppendLine(SVOMergingToleranceAttribute.CategoryName & "     " & SVOMergingToleranceAttribute.SubCategoryName & " " & SVOMergingToleranceAttribute.MergeFieldName & " " & SVOMergingToleranceAttribute.LowerTolerance & " " & SVOMergingToleranceAttribute.UpperTolerance)
        Next

        stb.AppendLine("# How many levels (n) in the merge parameter hierarchy? ")
        '' This is already being interpreted as a bug by migration of the obtuse logic in set_mrg_param.cpp
        stb.AppendLine(Math.Min(MergeParameterHierachyLevels, SVOMergingAttributes.Count).ToString())

        stb.AppendLine("# What criteria should be used to judge tolerance in the binary tree? ")
        ' Unless a caller replaced it, this is the fixed judge set in the constructor, written as
        ' "species     softwood growthCurve 0 0".
        stb.AppendLine(ToleranceJudge.CategoryName & "     " & ToleranceJudge.SubCategoryName & " " & ToleranceJudge.MergeFieldName & " " & ToleranceJudge.LowerTolerance & " " & ToleranceJudge.UpperTolerance)

        Return stb.ToString
    End Function
End Class
