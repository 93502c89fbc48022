' Description of one results DB (one simulation's run results), as the archive index lists it.
Imports System.IO

<Serializable()> _
Public Class DBDesc
    Public simID As Integer
    Public simName As String = ""
    Public Author As String = ""
    Public Description As String = ""
    Public ProjectName As String = ""
    Public ProjectPath As String = ""
    Public ProjectID As Integer
    Public ProjectDescription As String = ""
    Private _dbFilePath As String = ""
    Private _dbFileName As String = ""
    Private _dateTicks As Long

    Public Sub New()
    End Sub

    Public Sub New(ByVal simulationID As Integer, ByVal completedAt As Date, ByVal simDescription As String, ByVal name As String, _
                   ByVal simAuthor As String, ByVal projName As String, ByVal projPath As String, ByVal projID As Integer, _
                   ByVal projDesc As String, ByVal resultsDBPath As String, ByVal resultsDBName As String)
        simID = simulationID
        [Date] = completedAt
        Description = simDescription
        simName = name
        Author = simAuthor
        ProjectName = projName
        ProjectPath = projPath
        ProjectID = projID
        ProjectDescription = projDesc
        _dbFilePath = resultsDBPath
        _dbFileName = resultsDBName
    End Sub

    ' Kept as ticks: Mono's SoapFormatter cannot read a DateTime field back (Current_ResultsList_UnderAnalysis.xml).
    Public Property [Date]() As Date
        Get
            ' Ticks of 0, meaning no date was ever set, read back as 1/1/0001.
            Return New Date(_dateTicks)
        End Get
        Set(ByVal value As Date)
            _dateTicks = value.Ticks
        End Set
    End Property

    Public Property DBFile() As FileInfo
        Get
            ' With no file name set, there is no FileInfo, even if a directory is stored.
            If DBFileName = "" Then Return Nothing
            Return New FileInfo(Path.Combine(DBFilePath, DBFileName))
        End Get
        Set(ByVal value As FileInfo)
            ' The setter needs a non-null FileInfo and splits it into directory and name.
            _dbFilePath = value.DirectoryName
            _dbFileName = value.Name
        End Set
    End Property

    Public ReadOnly Property DBFilePath() As String
        Get
            ' A null field reads as an empty string, so Path.Combine, Trim and ToUpper below never
            ' receive Nothing.
            Return If(_dbFilePath, "")
        End Get
    End Property

    Public ReadOnly Property DBFileName() As String
        Get
            Return If(_dbFileName, "")
        End Get
    End Property

    Public Function Valid() As Boolean
        ' Needs a non-blank file name and a file that currently exists at the combined path.
        Return DBFileName.Trim <> "" AndAlso File.Exists(Path.Combine(DBFilePath, DBFileName))
    End Function

    Public Function SameDBPathnName(ByVal fullPathAndName As String) As Boolean
        If fullPathAndName Is Nothing Then Return False
        ' The comparison ignores case and surrounding spaces but does not normalize paths.
        ' "C:\a\..\b.mdb" and "C:\b.mdb" are therefore unequal.
        Return Path.Combine(DBFilePath, DBFileName).Trim.ToUpper = fullPathAndName.Trim.ToUpper
    End Function

    Public Function SameDBPathnName(ByVal other As DBDesc) As Boolean
        Return other IsNot Nothing AndAlso SameDBPathnName(Path.Combine(other.DBFilePath, other.DBFileName))
    End Function

    Public Sub RichDisplay_boldHeaders(ByVal rtb As RichTextBox)
        rtb.Clear()
        AppendPair(rtb, "Simulation #: ", CStr(simID))
        AppendPair(rtb, "Name: ", simName)
        AppendPair(rtb, "Completed: ", [Date].ToString)
        AppendPair(rtb, "Author: ", Author)
        AppendPair(rtb, "Description: ", Description)
        AppendPair(rtb, "Project: ", ProjectName)
        AppendPair(rtb, "Results database: ", Path.Combine(DBFilePath, DBFileName))
    End Sub

    Private Shared Sub AppendPair(ByVal rtb As RichTextBox, ByVal header As String, ByVal value As String)
        ' Each part is appended, then selected, and its font is set: bold for the header, regular
        ' for the value. The last Select leaves an empty selection at the end, ready for the next
        ' pair.
        Dim start As Integer = rtb.TextLength
        rtb.AppendText(header)
        rtb.Select(start, rtb.TextLength - start)
        rtb.SelectionFont = New Font(rtb.Font, FontStyle.Bold)
        start = rtb.TextLength
        rtb.AppendText(value & ControlChars.NewLine)
        rtb.Select(start, rtb.TextLength - start)
        rtb.SelectionFont = New Font(rtb.Font, FontStyle.Regular)
        rtb.Select(rtb.TextLength, 0)
    End Sub

    Public Overrides Function ToString() As String
        ' Gives "name (id)", such as "Base (3)", which is the text DBCollection lists.
        Return simName & " (" & CStr(simID) & ")"
    End Function
End Class
