Imports System
Imports System.IO


''' <summary>
''' Holds one run's paths and simulation ID in a single shared instance. Loader.Initialize fills
''' it, and the SQL builders read the input database path from it.
''' </summary>
Public Class Options

    ' NOTE Most of these variables have to be public, since SBW reads/writes them directly.
    '      Most of these variables have to be non-static because some variables vary from
    '      project to project and other variables vary by translator dataset, and
    '      SBW class instances and instances of translator classes are instantiated on
    '      a per-project and per-translator-dataset basis respectively.
    Public inputDBNameAndPath As String ' generically 'tblRunTable' legacy name 'inputDBNameAndPath' 
    Public conversionRulesDBNameAndPath As String 'unchanged left over from results-db
    Public templateDBNameAndPath As String 'results db template (with blank tables ready to be written into)
    Public resultsDBNameAndPath As String 'name of the results-db were are loading (writing into) This is currently called results LoadingDB.mdf in earlier version of sbw
    Public aIDBNameAndPath As String 'archive index (you can find runs, scenarios, translation information here
    Public outputFilesPath As String ' this is the path to the .gcbm.csv outputfiles, this will vary depending on the follow up scenario/run paths from the archive index (.cbm project file)
    Public simID As Integer ' this is the id of the follow up scenario/runs' simulationid in the archive index (.cbm project file)

    ''' <summary>
    ''' The instance is created lazily on the first getInstance call.
    ''' </summary>
    Private Shared _instance As Options = Nothing 'declared empty (as nothing) causes cast error without first comparing to nothing
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Every call returns the same instance. It is created on the first call, and the fields
    ''' keep whatever was last written to them.
    ''' </summary>
    Public Shared Function getInstance(Optional ByVal pathToProjectFile As String = "", Optional ByVal loadProjectOptions As Boolean = True) As Options
        If (_instance Is Nothing) Then
            _instance = New Options()
        End If
        Return _instance
    End Function

End Class
