' Shared properties gather database locations and the Jet connection-string prefix, mostly reading
' them from the Options instance returned by getInstance("", True). The conversion-rules version
' is parsed from the file name of the run-results template database.
Imports StringUtilities

''' <summary>Some kinda options storage center.</summary>
<Serializable()> Public Class PostOptions
    Public Shared ReadOnly Property CbmOutputFileConversionRulesVersion() As Integer
        Get
            Dim templateDb As String = IO.Path.GetFileName(TemplateDBNameAndPath)
            ' Cuts the extension off the file name, so "Template_v12.mdb" becomes "Template_v12".
            templateDb = templateDb.Remove(templateDb.Length - IO.Path.GetExtension(templateDb).Length, IO.Path.GetExtension(templateDb).Length)
            ' Parses everything after the last V, in either case, so "Template_v12" yields 12;
            ' with no V the index is -1, the whole name is parsed, and CInt throws unless it is
            ' numeric.
            Return CInt(templateDb.Substring(templateDb.ToUpper.LastIndexOf("V") + 1))
        End Get
    End Property

    Public Shared Property TemplateDBNameAndPath() As String
        Get
            Return Options.getInstance("", True).RunResultsTemplateDbPath
        End Get

        Set(ByVal Value As String)
            Options.getInstance("", True).RunResultsTemplateDbPath = Value
        End Set
    End Property

    ''' <summary>Read the name.</summary>
    Public Shared Property ConnectionStringWithoutPath() As String
        Get
            ' Callers append a database path to this prefix, and CopyTable strips its length back
            ' off ConnectionString to recover the source path.
            Return "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
        End Get

        Set(ByVal Value As String)
            Return
        End Set
    End Property
    ''' <summary>Read the name.</summary>
    Public Shared Property ArchiveIndexNameAndPath() As String
        Get
            Return System.IO.Path.Combine(Options.getInstance("", True).AiDbPath, Options.getInstance("", True).AiDbFileName)
        End Get

        Set(ByVal Value As String)
            Return
        End Set
    End Property
    ''' <summary>Read the name.</summary>
    Public Shared Property ConversionRulesDBNameAndPath() As String
        Get
            ' Gives the same combined path as ArchiveIndexNameAndPath.
            Return System.IO.Path.Combine(Options.getInstance("", True).AiDbPath, Options.getInstance("", True).AiDbFileName)
        End Get

        Set(ByVal Value As String)
            Return
        End Set
    End Property

End Class
