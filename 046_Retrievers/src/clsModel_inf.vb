' Assembles the text of the CBM model input file from fixed comment and value lines plus three
' values supplied for each run. The constructor concatenates the shared strLine fields in numeric
' order into one builder. It drops the run id, the number of timesteps and the classifier flags
' into the gaps in the numbering after strLine7, strLine17 and strLine42. pModel_inf hands the
' result back as a string. The file's reader depends on line order, so each value must follow its
' "# n//" header and description lines.
Imports System.Text

Public Class clsModel_inf

    Private i As Integer
    Private mystr As String

    ''' <summary>
    ''' Shared and publicly writable, so changing any of these lines alters the output of every
    ''' instance built afterwards.
    ''' </summary>
    Public Shared strLine1 As String = "#"
    Public Shared strLine2 As String = "# CBM MODEL INPUT FILE; ORDER IS IMPORTANT!"
    Public Shared strLine3 As String = "# (This is not a philosophical viewpoint ;)"
    Public Shared strLine4 As String = "#"
    Public Shared strLine5 As String = "# 0//"
    Public Shared strLine6 As String = "# Model Run Number (Input DB Simulation ID - long integer (<= 9 digits)) to tag results"
    Public Shared strLine7 As String = "#"
    Public Shared strLine9 As String = "#"
    Public Shared strLine10 As String = "# 1//"
    Public Shared strLine11 As String = "# model timestep size (years)"
    Public Shared strLine12 As String = "#"
    ''' <summary>
    ''' This is the timestep size value written under section 1; the other bare-number lines
    ''' (strLine23, 29, 49, 55 and 59) likewise hold fixed answers for sections 3, 4, 6, 7 and 8.
    ''' </summary>
    Public Shared strLine13 As String = "1"
    Public Shared strLine14 As String = "#"
    Public Shared strLine15 As String = "# 2//"
    Public Shared strLine16 As String = "# the number of simulation timesteps"
    Public Shared strLine17 As String = "#"
    Public Shared strLine19 As String = "#"
    Public Shared strLine20 As String = "# 3//"
    Public Shared strLine21 As String = "# 1= Use GC information from files; 0= not"
    Public Shared strLine22 As String = "#"
    Public Shared strLine23 As String = "1"
    Public Shared strLine24 As String = "#"
    Public Shared strLine25 As String = "# 4//"
    Public Shared strLine26 As String = "# 1= Save SVO data to disk every timestep; 0= not"
    Public Shared strLine27 As String = "# NB: output is always saved at end of model run"
    Public Shared strLine28 As String = "# "
    Public Shared strLine29 As String = "0"
    Public Shared strLine30 As String = "#"
    Public Shared strLine31 As String = "# 5//"
    Public Shared strLine32 As String = "# 2 flags indicating which, if any, of the classifers"
    Public Shared strLine33 As String = "# should be used to partition the output results"
    Public Shared strLine34 As String = "# In order, these are:"
    Public Shared strLine35 As String = "#" & vbTab & vbTab & "LandType"
    Public Shared strLine36 As String = "#" & vbTab & vbTab & "(defunct) ProductivityType"
    Public Shared strLine37 As String = "#" & vbTab & vbTab & "StockingType"
    Public Shared strLine38 As String = "#" & vbTab & vbTab & "(defunct) ForestType, and"
    Public Shared strLine39 As String = "#" & vbTab & vbTab & "(defunct) SiteType"
    Public Shared strLine40 As String = "# A 1 indicates that the classifier should be used; 0=not"
    Public Shared strLine41 As String = "# All 2 values must reside on one line"
    Public Shared strLine42 As String = "#"
    Public Shared strLine44 As String = "#"
    Public Shared strLine45 As String = "# 6//"
    Public Shared strLine46 As String = "# Type of growth curve information in the growth curve files"
    Public Shared strLine47 As String = "# 0=original, 2=volume over age"
    Public Shared strLine48 As String = "# "
    Public Shared strLine49 As String = "2"
    Public Shared strLine50 As String = "#"
    Public Shared strLine51 As String = "# 7//"
    Public Shared strLine52 As String = "# Flag for whether to print the memory information"
    Public Shared strLine53 As String = "# 0=no, 1=yes, anything else = no"
    Public Shared strLine54 As String = "# "
    Public Shared strLine55 As String = "0"
    Public Shared strLine56 As String = "# 8//"
    Public Shared strLine57 As String = "# Flag to print SVOs as 1 line or 4 lines"
    Public Shared strLine58 As String = "#  0 = 4 lines, 1 = 1 line"
    Public Shared strLine59 As String = "1"
    Public Shared strLine60 As String = "#"
    Public Shared strLine61 As String = "# 9//"
    Public Shared strLine62 As String = "# MonteCarloAssumptionID"
    ''' <summary>
    ''' Set once when the type is initialised from the enum, so the Monte Carlo assumption line
    ''' reads "1" unless the enum value changes.
    ''' </summary>
    Public Shared strLine63 As String = Convert.ToInt16(Numeric.MonteCarloAssumptionID).ToString
    Public Shared strLine64 As String = "#"
    Public Shared strLine65 As String = "#  Note that this file should have at least a newline at the end of the data."
    Public Shared strLine66 As String = "#  This comment will work."
    Private mySB As New StringBuilder()

    ''' <summary>
    ''' Each read rebuilds the string from mySB; assigning to the property has no effect because the
    ''' setter is empty.
    ''' </summary>
    Public Property pModel_inf() As String
        Get
            Return mySB.ToString()
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    ''' <summary>
    ''' The three arguments are written verbatim with no range checks, although the file's own
    ''' comment limits the run id to nine digits; a null ClassifiersTurnedOn throws when its
    ''' ToString is reached.
    ''' </summary>
    Public Sub New(ByVal cbmRunId As Integer, ByVal ClassifiersTurnedOn As StringBuilder, ByVal intNumStep As Integer)

        ' Sections are appended in batches of up to ten lines; the run id lands between strLine7
        ' and strLine9 as the value for section 0.
        mySB.Append(strLine1 & vbCrLf _
        & strLine2 & vbCrLf _
        & strLine3 & vbCrLf _
        & strLine4 & vbCrLf _
        & strLine5 & vbCrLf _
        & strLine6 & vbCrLf _
        & strLine7 & vbCrLf _
        & cbmRunId.ToString & vbCrLf _
        & strLine9 & vbCrLf _
        & strLine10 & vbCrLf)

        ' intNumStep is converted to its decimal text and fills the slot between strLine17 and
        ' strLine19 as the value for section 2.
        mySB.Append(strLine11 & vbCrLf _
        & strLine12 & vbCrLf _
        & strLine13 & vbCrLf _
        & strLine14 & vbCrLf _
        & strLine15 & vbCrLf _
        & strLine16 & vbCrLf _
        & strLine17 & vbCrLf _
         & intNumStep & vbCrLf _
        & strLine19 & vbCrLf _
        & strLine20 & vbCrLf)

        mySB.Append(strLine21 & vbCrLf _
        & strLine22 & vbCrLf _
        & strLine23 & vbCrLf _
        & strLine24 & vbCrLf _
        & strLine25 & vbCrLf _
        & strLine26 & vbCrLf _
        & strLine27 & vbCrLf _
        & strLine28 & vbCrLf _
        & strLine29 & vbCrLf _
        & strLine30 & vbCrLf)

        mySB.Append(strLine31 & vbCrLf _
        & strLine32 & vbCrLf _
        & strLine33 & vbCrLf _
        & strLine34 & vbCrLf _
        & strLine35 & vbCrLf _
        & strLine36 & vbCrLf _
        & strLine37 & vbCrLf _
        & strLine38 & vbCrLf _
        & strLine39 & vbCrLf _
        & strLine40 & vbCrLf)

        ' The classifier flags go between strLine42 and strLine44; the file text requires both
        ' flags on one line, so the builder passed in should hold no line break.
        mySB.Append(strLine41 & vbCrLf _
        & strLine42 & vbCrLf _
        & ClassifiersTurnedOn.ToString() & vbCrLf _
        & strLine44 & vbCrLf _
        & strLine45 & vbCrLf _
        & strLine46 & vbCrLf _
        & strLine47 & vbCrLf _
        & strLine48 & vbCrLf _
        & strLine49 & vbCrLf _
        & strLine50 & vbCrLf)

        mySB.Append(strLine51 & vbCrLf _
        & strLine52 & vbCrLf _
        & strLine53 & vbCrLf _
        & strLine54 & vbCrLf _
        & strLine55 & vbCrLf)

        mySB.Append(strLine56 & vbCrLf _
        & strLine57 & vbCrLf _
        & strLine58 & vbCrLf _
        & strLine59 & vbCrLf _
        & strLine60 & vbCrLf)

        mySB.Append(strLine61 & vbCrLf _
        & strLine62 & vbCrLf _
        & strLine63 & vbCrLf _
        & strLine64 & vbCrLf _
        & strLine65 & vbCrLf _
        & strLine66)

    End Sub

    ''' <summary>
    ''' Its only member supplies the Monte Carlo assumption id that strLine63 writes.
    ''' </summary>
    Public Enum Numeric As Integer
        MonteCarloAssumptionID = 1
    End Enum
End Class
