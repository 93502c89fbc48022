' Options of the toolbox (CBMToolbox.xml) and of each project file (*.cbmproj): one XML file, read by getInstance and written by save.
Imports System.IO
Imports System.Xml

Namespace [Global]

    Partial Public Class Options

        Public Enum ProjectTypeValues
            FOREST_ONLY = 0
            NON_FOREST_ONLY = 1
            BOTH_FOREST_AND_NONFOREST = 2
        End Enum

        Public Enum ProjectTypes
            FullAnalysisMonteCarlo = 2
            NonParallelAnalysisMonteCarlo = 3
            EPAMonteCarlo = 6
            EPANonParallelMonteCarlo = 7
        End Enum

        Public Class OptionDefaults
            Public tutorialsDirectory As String = "Tutorials\"
        End Class

        Public Shared Defaults As New OptionDefaults

        ''' <summary>
        ''' Only the file name is compared when ProjectFile decides whether an instance holds the
        ''' toolbox options, so a file of this name in any folder counts as the toolbox file.
        ''' </summary>
        Public Const ToolboxOptionsFileName As String = "CBMToolbox.xml"
        Public Const MakelistSubDirectory As String = "Makelist"
        Public Const CbmRunSubDirectory As String = "CBMRun"
        Public Const InputSubDirectory As String = "input"
        Public Const OutputSubDirectory As String = "output"
        Public Const TempSubDirectory As String = "temp"
        Public Const InputDbSubDirectory As String = "InputDB"
        Public Const OutputDbSubDirectory As String = "OutputDB"
        Public Const ProjectResultsDirectory As String = "Results"
        Public Const SVLWildcardFileName As String = "svl*.dat"
        Public Const MonteCarloSummaryResultsWildcardFileName As String = "*.sum"
        ''' <summary>
        ''' writerecent cuts the recent list to this many entries by dropping the last (oldest)
        ''' ones.
        ''' </summary>
        Private Const MaxRecent As Integer = 5

        ' values of one results-loading run (not saved)
        Public inputDBNameAndPath As String
        ''' <summary>
        ''' These plain fields live only in the instance that holds them. When getInstance switches
        ''' to another file, the new instance starts them over, and save does not write them.
        ''' </summary>
        Public conversionRulesDBNameAndPath As String
        Public templateDBNameAndPath As String
        Public resultsDBNameAndPath As String
        Public aIDBNameAndPath As String
        Public outputFilesPath As String
        Public simID As Integer
        Public ai_simID As Integer

        ' defaults of new archive-index records (not saved)
        Public standardImportAuthorName As String = Environment.UserName
        Public status As Integer = 2
        Public clientId As Integer = 1
        Public inputStandInitializationId As Integer = 0
        Public inputCbmRunId As Integer = 0
        Public inputSimulationId As Integer = 0
        Public inputPermArchId As Integer = 0
        Public makelistVersionId As Integer = 1
        Public cbmVersionId As Integer = 1
        Public resultsPermArchId As Integer = 0
        Public rulesVersionId As Integer = 4
        Public allSPUsProcessed As Boolean = False
        Public isArchived As Boolean = False
        Public isInCombinedArchive As Boolean = False
        Public yearsInTimestep As Integer = 1

        ''' <summary>
        ''' The current instance, shared by getInstance, DumpProjectOptionsAndReloadToolboxOptions
        ''' and the top-level Options class. It is replaced rather than updated when the file
        ''' changes.
        ''' </summary>
        Private Shared _instance As Options
        ''' <summary>
        ''' The path as given at creation. save writes back to it, and getInstance compares it after
        ''' GetFullPath.
        ''' </summary>
        Private _file As String
        ''' <summary>
        ''' The whole XML tree. Options are /CBM/Options/&lt;name value="..."/&gt; elements, while
        ''' RecentProjects and the project sections sit beside Options under /CBM.
        ''' </summary>
        Private _doc As XmlDocument

        Friend Sub New(ByVal file As String, Optional ByVal current As Options = Nothing)
            _file = file
            _doc = New XmlDocument
            ' An existing file is always read as it is, even when a current instance is passed.
            If IO.File.Exists(file) Then
                _doc.Load(file)
            ElseIf current IsNot Nothing Then
                _doc.LoadXml("<CBM/>")
                _doc.DocumentElement.AppendChild(_doc.ImportNode(current._doc.SelectSingleNode("/CBM/Options"), True))
            Else
                ' With neither a file nor a source, SetDefaults fills an empty Options element,
                ' still only in memory.
                _doc.LoadXml("<CBM><Options/></CBM>")
                SetDefaults()
            End If
        End Sub

        ''' <summary>
        ''' With no file, the current options (the toolbox options at first). With another file than the
        ''' current one, that file's options become current; a file not yet written starts from the current options.
        ''' </summary>
        Public Shared Function getInstance(Optional ByVal pathToProjectFile As String = "", Optional ByVal loadProjectOptions As Boolean = True) As Options
            ' Nothing and "" both mean the current instance. If there is none yet, the toolbox
            ' file is read.
            If pathToProjectFile Is Nothing OrElse pathToProjectFile = "" Then
                ' Global.Options here names the top-level subclass, so the CType in its
                ' getInstance succeeds on this instance.
                If _instance Is Nothing Then _instance = New Global.Options(ToolboxOptionsFile)
            ElseIf _instance Is Nothing OrElse _
                    Not String.Equals(Path.GetFullPath(_instance._file), Path.GetFullPath(pathToProjectFile), StringComparison.OrdinalIgnoreCase) Then
                ' The old instance is passed as the source, so a new project file inherits its
                ' options. When there was no instance at all, a missing file starts from
                ' SetDefaults.
                _instance = New Global.Options(pathToProjectFile, _instance)
            End If
            Return _instance
        End Function

        Public Shared ReadOnly Property StartupPath() As String
            Get
                ' This is the folder of the assembly that holds Options, not the working
                ' directory.
                Return Path.GetDirectoryName(GetType(Options).Assembly.Location)
            End Get
        End Property

        Public Shared ReadOnly Property DefaultProjectFilePath() As String
            Get
                Return StartupPath
            End Get
        End Property

        ''' <summary>
        ''' This resolves to the Projects folder under StartupPath, because DefaultProjectFilePath
        ''' is StartupPath itself.
        ''' </summary>
        Public Shared ReadOnly Property ProjectsPath() As String
            Get
                Return Path.Combine(DefaultProjectFilePath, "Projects")
            End Get
        End Property

        Private Shared ReadOnly Property ToolboxOptionsFile() As String
            Get
                Return Path.Combine(StartupPath, ToolboxOptionsFileName)
            End Get
        End Property

        ''' <summary>
        ''' SetDefaults runs only for a brand-new file with no source instance, and every path is
        ''' built under the program folder.
        ''' </summary>
        Private Sub SetDefaults()
            Dim dbs As String = Path.Combine(StartupPath, "Admin\DBs\")
            AiDbPath = dbs
            AiDbFileName = "ArchiveIndex_Beta_Install.mdb"
            InputDbTemplatePath = dbs
            InputDbTemplateFileName = "InputDB_Template.mdb"
            InputDbPath = dbs
            ' The input database starts out as the template file itself, since both pairs point at
            ' the same folder and name.
            InputDbFileName = "InputDB_Template.mdb"
            ' These options hold a full file path, unlike the Path/FileName pairs above. Both
            ' template options name the same file.
            RunResultsTemplateDbPath = Path.Combine(dbs, "RRDB_TemplateV4.mdb")
            LoaderTemplateDbPath = Path.Combine(dbs, "RRDB_TemplateV4.mdb")
            BVERulesDbPath = Path.Combine(dbs, "BVERules.mdb")
            PreMadeViewsNameAndPath = Path.Combine(Path.Combine(StartupPath, "Views\"), "iview.dat")
            SimulationSchedulerWorkingDirectory = Path.Combine(StartupPath, "Temp\")
        End Sub

#Region "stored values"

        ''' <summary>
        ''' The default is used only when the element is missing. An element without a value
        ''' attribute gives "" from GetAttribute, not the default. name is an XPath step under
        ''' /CBM/Options.
        ''' </summary>
        Private Function GetValue(ByVal name As String, ByVal defaultValue As String) As String
            Dim nd As XmlElement = CType(_doc.SelectSingleNode("/CBM/Options/" & name), XmlElement)
            If nd Is Nothing Then Return defaultValue
            Return nd.GetAttribute("value")
        End Function

        ''' <summary>
        ''' The element is created on first set. Values are written with the invariant culture, so
        ''' GetInt and GetBool read them back the same under any user culture. Nothing is stored as
        ''' "", and the change reaches disk only through save.
        ''' </summary>
        Private Sub SetValue(ByVal name As String, ByVal value As Object)
            Dim opts As XmlNode = _doc.SelectSingleNode("/CBM/Options")
            Dim nd As XmlElement = CType(opts.SelectSingleNode(name), XmlElement)
            If nd Is Nothing Then
                nd = _doc.CreateElement(name)
                opts.AppendChild(nd)
            End If
            nd.SetAttribute("value", If(value Is Nothing, "", Convert.ToString(value, Globalization.CultureInfo.InvariantCulture)))
        End Sub

        ''' <summary>
        ''' A missing, empty or non-numeric value gives defaultValue. For example, GPUChunkSize
        ''' stored as "abc" reads as 1000.
        ''' </summary>
        Private Function GetInt(ByVal name As String, ByVal defaultValue As Integer) As Integer
            Dim v As Integer
            If Integer.TryParse(GetValue(name, ""), v) Then Return v
            Return defaultValue
        End Function

        ''' <summary>
        ''' SetValue stores True as "True", which TryParse reads back. A value such as "1" does not
        ''' parse, so ShowDisclaimerAtStartup would read as True.
        ''' </summary>
        Private Function GetBool(ByVal name As String, ByVal defaultValue As Boolean) As Boolean
            Dim v As Boolean
            If Boolean.TryParse(GetValue(name, ""), v) Then Return v
            Return defaultValue
        End Function

        ''' <summary>Sets the option of that name; saved at once when saveNow is True.</summary>
        Public Sub setOption(ByVal name As String, ByVal value As Object, Optional ByVal saveNow As Boolean = False)
            ' name must be a writable public property or field of this object, such as
            ' "GPUChunkSize". The value is converted late-bound to that member's type, and any
            ' other name fails at run time.
            CallByName(Me, name, CallType.Let, value)
            If saveNow Then save()
        End Sub

        ''' <summary>The project file these options came from; "" for the toolbox options.</summary>
        Public ReadOnly Property ProjectFile() As String
            Get
                If String.Equals(Path.GetFileName(_file), ToolboxOptionsFileName, StringComparison.OrdinalIgnoreCase) Then Return ""
                Return _file
            End Get
        End Property

        ''' <summary>
        ''' This reads as 0 when no project id has been stored.
        ''' </summary>
        Public Property ProjectID() As Integer
            Get
                Return GetInt("ProjectID", 0)
            End Get
            Set(ByVal value As Integer)
                SetValue("ProjectID", value)
            End Set
        End Property

        Public Property InputDbPath() As String
            Get
                Return GetValue("InputDbPath", "")
            End Get
            Set(ByVal value As String)
                SetValue("InputDbPath", value)
            End Set
        End Property

        Public Property InputDbFileName() As String
            Get
                Return GetValue("InputDbFileName", "")
            End Get
            Set(ByVal value As String)
                SetValue("InputDbFileName", value)
            End Set
        End Property

        Public Property ArchiveIndexDbPath() As String
            Get
                Return GetValue("ArchiveIndexDbPath", "")
            End Get
            Set(ByVal value As String)
                SetValue("ArchiveIndexDbPath", value)
            End Set
        End Property

        Public Property ArchiveIndexDbFileName() As String
            Get
                Return GetValue("ArchiveIndexDbFileName", "")
            End Get
            Set(ByVal value As String)
                SetValue("ArchiveIndexDbFileName", value)
            End Set
        End Property

        ''' <summary>
        ''' AiDbPath is an alias for ArchiveIndexDbPath: both read and write the same element, so
        ''' setting either changes both.
        ''' </summary>
        Public Property AiDbPath() As String
            Get
                Return ArchiveIndexDbPath
            End Get
            Set(ByVal value As String)
                ArchiveIndexDbPath = value
            End Set
        End Property

        ''' <summary>
        ''' AiDbFileName is an alias for ArchiveIndexDbFileName and shares its element.
        ''' </summary>
        Public Property AiDbFileName() As String
            Get
                Return ArchiveIndexDbFileName
            End Get
            Set(ByVal value As String)
                ArchiveIndexDbFileName = value
            End Set
        End Property

        Public Property RunResultsDbPath() As String
            Get
                Return GetValue("RunResultsDbPath", "")
            End Get
            Set(ByVal value As String)
                SetValue("RunResultsDbPath", value)
            End Set
        End Property

        Public Property RunResultsDbFileName() As String
            Get
                Return GetValue("RunResultsDbFileName", "")
            End Get
            Set(ByVal value As String)
                SetValue("RunResultsDbFileName", value)
            End Set
        End Property

        Public Property RunResultsTemplateDbPath() As String
            Get
                Return GetValue("RunResultsTemplateDbPath", "")
            End Get
            Set(ByVal value As String)
                SetValue("RunResultsTemplateDbPath", value)
            End Set
        End Property

        Public Property LoaderTemplateDbPath() As String
            Get
                Return GetValue("LoaderTemplateDbPath", "")
            End Get
            Set(ByVal value As String)
                SetValue("LoaderTemplateDbPath", value)
            End Set
        End Property

        Public Property InputDbTemplatePath() As String
            Get
                Return GetValue("InputDbTemplatePath", "")
            End Get
            Set(ByVal value As String)
                SetValue("InputDbTemplatePath", value)
            End Set
        End Property

        ''' <summary>
        ''' Unlike the other names, this one falls back to the template file name when its element
        ''' is missing.
        ''' </summary>
        Public Property InputDbTemplateFileName() As String
            Get
                Return GetValue("InputDbTemplateFileName", "InputDB_Template.mdb")
            End Get
            Set(ByVal value As String)
                SetValue("InputDbTemplateFileName", value)
            End Set
        End Property

        Public Property BVERulesDbPath() As String
            Get
                Return GetValue("BVERulesDbPath", "")
            End Get
            Set(ByVal value As String)
                SetValue("BVERulesDbPath", value)
            End Set
        End Property

        ''' <summary>
        ''' BVERulesPath is an alias for BVERulesDbPath and shares its element.
        ''' </summary>
        Public Property BVERulesPath() As String
            Get
                Return BVERulesDbPath
            End Get
            Set(ByVal value As String)
                BVERulesDbPath = value
            End Set
        End Property

        Public Property PreMadeViewsNameAndPath() As String
            Get
                Return GetValue("PreMadeViewsNameAndPath", "")
            End Get
            Set(ByVal value As String)
                SetValue("PreMadeViewsNameAndPath", value)
            End Set
        End Property

        ''' <summary>The file-name part of PreMadeViewsNameAndPath.</summary>
        Public Property PreMadeViewsFileName() As String
            Get
                ' Backslashes become slashes first so either separator cuts the name. For example,
                ' "Views\iview.dat" gives "iview.dat".
                Return Path.GetFileName(PreMadeViewsNameAndPath.Replace("\"c, "/"c))
            End Get
            Set(ByVal value As String)
                Dim p As String = PreMadeViewsNameAndPath
                ' The setter keeps everything up to and including the last separator of either
                ' kind. For example, "Views/old.dat" set to "new.dat" gives "Views/new.dat". With
                ' no separator, including "", the file goes to the Views folder under StartupPath.
                Dim cut As Integer = Math.Max(p.LastIndexOf("\"c), p.LastIndexOf("/"c))
                If cut < 0 Then p = Path.Combine(StartupPath, "Views\") Else p = p.Substring(0, cut + 1)
                PreMadeViewsNameAndPath = p & value
            End Set
        End Property

        Public Property SimulationSchedulerWorkingDirectory() As String
            Get
                Return GetValue("SimulationSchedulerWorkingDirectory", "")
            End Get
            Set(ByVal value As String)
                SetValue("SimulationSchedulerWorkingDirectory", value)
            End Set
        End Property

        Public Property StartupLanguage() As String
            Get
                ' StringUtilities maps this word to a culture. Unknown words fall back to en-CA
                ' there.
                Return GetValue("StartupLanguage", "english")
            End Get
            Set(ByVal value As String)
                SetValue("StartupLanguage", value)
            End Set
        End Property

        Public Property ShowLanguageSelectionAtStartup() As Boolean
            Get
                Return GetBool("ShowLanguageSelectionAtStartup", True)
            End Get
            Set(ByVal value As Boolean)
                SetValue("ShowLanguageSelectionAtStartup", value)
            End Set
        End Property

        Public Property ShowDisclaimerAtStartup() As Boolean
            Get
                Return GetBool("ShowDisclaimerAtStartup", True)
            End Get
            Set(ByVal value As Boolean)
                SetValue("ShowDisclaimerAtStartup", value)
            End Set
        End Property

        Public Property LogAuto() As Boolean
            Get
                Return GetBool("LogAuto", True)
            End Get
            Set(ByVal value As Boolean)
                SetValue("LogAuto", value)
            End Set
        End Property

        Public Property ReportType() As Integer
            Get
                Return GetInt("ReportType", 0)
            End Get
            Set(ByVal value As Integer)
                SetValue("ReportType", value)
            End Set
        End Property

        Public Property ProjectType() As Integer
            Get
                ' The value is stored as a plain integer, and an absent or unparsable value reads
                ' as FOREST_ONLY (0).
                Return GetInt("ProjectType", ProjectTypeValues.FOREST_ONLY)
            End Get
            Set(ByVal value As Integer)
                SetValue("ProjectType", value)
            End Set
        End Property

        Public Property PreserveTempFiles() As Boolean
            Get
                Return GetBool("PreserveTempFiles", False)
            End Get
            Set(ByVal value As Boolean)
                SetValue("PreserveTempFiles", value)
            End Set
        End Property

        Public Property UseCUDAMakelist() As Boolean
            Get
                Return GetBool("UseCUDAMakelist", False)
            End Get
            Set(ByVal value As Boolean)
                SetValue("UseCUDAMakelist", value)
            End Set
        End Property

        Public Property GPUChunkSize() As Integer
            Get
                ' A missing or unparsable value gives chunks of 1000.
                Return GetInt("GPUChunkSize", 1000)
            End Get
            Set(ByVal value As Integer)
                SetValue("GPUChunkSize", value)
            End Set
        End Property

        Public ReadOnly Property ConnectionStringWithoutPath() As String
            Get
                ' This is a prefix only: the caller appends the database file after DBQ=.
                Return "Driver={Microsoft Access Driver (*.mdb)};DBQ="
            End Get
        End Property

#End Region

        ''' <summary>Writes the options to the file they came from.</summary>
        Public Sub save()
            ' GetFullPath comes first because a bare file name would give an empty directory name,
            ' which Directory.CreateDirectory rejects.
            Dim dir As String = Path.GetDirectoryName(Path.GetFullPath(_file))
            If Not Directory.Exists(dir) Then Directory.CreateDirectory(dir)
            ' The whole document is rewritten, including the project sections and, for the toolbox
            ' file, the recent list.
            _doc.Save(_file)
        End Sub

        ''' <summary>Reads the toolbox options again in place of the project's.</summary>
        Public Sub DumpProjectOptionsAndReloadToolboxOptions()
            ' The shared instance is replaced without saving, so unsaved project changes are
            ' dropped. This object stays usable but is no longer the current one.
            _instance = New Global.Options(ToolboxOptionsFile)
        End Sub

        Public Function GetBadOptionsFileWarning(ByVal optionNames As String) As String
            ' {0} receives the option names and {1} this instance's file. If the key is missing
            ' from the string table, the key itself becomes the format.
            Return String.Format(StringUtilities.GetStringResource("BadOptionsFileWarning"), optionNames, _file)
        End Function

        Public Function GetViewsRegistryPath() As String
            ' The company and product come from the application's assembly attributes.
            Return "Software\" & Application.CompanyName & "\" & Application.ProductName & "\Views"
        End Function

#Region "recent projects"

        ''' <summary>The recently opened project files, newest first, kept in the toolbox options file.</summary>
        Public Function getRecent() As String()
            ' For a project instance, RecentDocument rereads the toolbox file on every call.
            Dim list As New List(Of String)
            For Each nd As XmlElement In RecentDocument.SelectNodes("/CBM/RecentProjects/Project")
                list.Add(nd.GetAttribute("value"))
            Next
            Return list.ToArray
        End Function

        Public Sub writerecent(ByVal projectFile As String)
            Dim doc As XmlDocument = RecentDocument
            Dim recent As XmlNode = doc.SelectSingleNode("/CBM/RecentProjects")
            ' The first write creates the RecentProjects section beside Options.
            If recent Is Nothing Then recent = doc.DocumentElement.AppendChild(doc.CreateElement("RecentProjects"))
            ' Any earlier entry with the same text, ignoring case, is removed so the path appears
            ' only once. A relative and a full path to one file still count as different.
            For Each nd As XmlElement In recent.SelectNodes("Project")
                If String.Equals(nd.GetAttribute("value"), projectFile, StringComparison.OrdinalIgnoreCase) Then recent.RemoveChild(nd)
            Next
            Dim item As XmlElement = doc.CreateElement("Project")
            item.SetAttribute("value", projectFile)
            ' Prepending keeps the list newest first.
            recent.PrependChild(item)
            ' With five entries and a new path there are six, so the last one is removed.
            While recent.ChildNodes.Count > MaxRecent
                recent.RemoveChild(recent.LastChild)
            End While
            ' In the toolbox instance the list is part of _doc, so save also writes any unsaved
            ' option changes. Otherwise only the freshly read toolbox document is written.
            If doc Is _doc Then save() Else doc.Save(ToolboxOptionsFile)
        End Sub

        Private ReadOnly Property RecentDocument() As XmlDocument
            Get
                ' The toolbox instance uses its own tree. A project instance gets a fresh copy of
                ' the toolbox file, built by SetDefaults if that file is missing, and writerecent
                ' then writes it out.
                If ProjectFile = "" Then Return _doc
                Return New Options(ToolboxOptionsFile)._doc
            End Get
        End Property

#End Region

    End Class

End Namespace

''' <summary>Options under the top-level name that callers also use (Global.Options in VB, Options with no import); the one instance is of this class.</summary>
Public Class Options
    Inherits Global.Global.Options

    Friend Sub New(ByVal file As String, Optional ByVal current As Global.Global.Options = Nothing)
        MyBase.New(file, current)
    End Sub

    ''' <summary>
    ''' Shadows hides the base getInstance so callers of this name get the derived type. The cast
    ''' holds because all three places that set _instance create it through Global.Options, which is
    ''' this class.
    ''' </summary>
    Public Shared Shadows Function getInstance(Optional ByVal pathToProjectFile As String = "", Optional ByVal loadProjectOptions As Boolean = True) As Options
        Return CType(Global.Global.Options.getInstance(pathToProjectFile, loadProjectOptions), Options)
    End Function

End Class
