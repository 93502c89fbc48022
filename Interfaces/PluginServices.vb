' Finds the plug-ins (classes implementing a named interface) in the assemblies of a folder and creates them.
Imports System.IO
Imports System.Reflection

''' <summary>
''' FindPlugins and FindPreTools share FindTypes and Describe and differ only in the structure they
''' fill. The assembly path and full class name they store are what CreateInstance later uses to
''' load and construct the class.
''' </summary>
Public Class PluginServices

    ''' <summary>
    ''' This structure has the same fields as PreToolPlugin. The separate type picks the
    ''' CreateInstance overload, and only the PreToolPlugin overload casts its result to IPreTool.
    ''' </summary>
    Public Structure AvailablePlugin
        Public AssemblyPath As String
        Public ClassName As String
        Public Name As String
        Public Version As String
        Public ico As Icon
    End Structure

    Public Structure PreToolPlugin
        Public AssemblyPath As String
        Public ClassName As String
        Public Name As String
        Public Version As String
        Public ico As Icon
    End Structure

    ''' <summary>Every class in the folder's .dll files that implements the interface of that full name; Nothing when there is none.</summary>
    Public Shared Function FindPlugins(ByVal path As String, ByVal interfaceName As String) As AvailablePlugin()
        Dim found As New List(Of AvailablePlugin)
        For Each t As Type In FindTypes(path, interfaceName)
            Dim p As New AvailablePlugin
            p.AssemblyPath = t.Assembly.Location
            p.ClassName = t.FullName
            Describe(t, p.Name, p.Version, p.ico)
            found.Add(p)
        Next
        ' When nothing is found, the result is Nothing rather than an empty array, so callers must
        ' test for Nothing before they loop.
        If found.Count = 0 Then Return Nothing
        Return found.ToArray
    End Function

    Public Shared Function FindPreTools(ByVal path As String, ByVal interfaceName As String) As PreToolPlugin()
        Dim found As New List(Of PreToolPlugin)
        For Each t As Type In FindTypes(path, interfaceName)
            Dim p As New PreToolPlugin
            p.AssemblyPath = t.Assembly.Location
            p.ClassName = t.FullName
            Describe(t, p.Name, p.Version, p.ico)
            found.Add(p)
        Next
        If found.Count = 0 Then Return Nothing
        Return found.ToArray
    End Function

    Public Shared Function CreateInstance(ByVal plugin As AvailablePlugin) As Object
        Return Assembly.LoadFrom(plugin.AssemblyPath).CreateInstance(plugin.ClassName)
    End Function

    ''' <summary>
    ''' CType throws if the created object does not implement IPreTool. If Assembly.CreateInstance
    ''' finds no class of that name, it returns Nothing, and the cast passes Nothing on.
    ''' </summary>
    Public Shared Function CreateInstance(ByVal plugin As PreToolPlugin) As IPreTool
        Return CType(Assembly.LoadFrom(plugin.AssemblyPath).CreateInstance(plugin.ClassName), IPreTool)
    End Function

    Private Shared Function FindTypes(ByVal path As String, ByVal interfaceName As String) As List(Of Type)
        Dim types As New List(Of Type)
        ' Directory.GetFiles with a pattern and no search option looks only in the folder itself,
        ' not in its subfolders.
        For Each file As String In Directory.GetFiles(path, "*.dll")
            Dim asm As Assembly
            ' A file that fails to load, or whose exported types cannot be listed, is skipped, and
            ' the search goes on with the next file.
            Try
                asm = Assembly.LoadFrom(file)
                For Each t As Type In asm.GetExportedTypes
                    ' Only non-abstract classes pass, since they must be constructed later.
                    ' GetInterface matches the interface by its name string.
                    If t.IsClass AndAlso Not t.IsAbstract AndAlso t.GetInterface(interfaceName) IsNot Nothing Then types.Add(t)
                Next
            Catch ex As Exception
            End Try
        Next
        Return types
    End Function

    Private Shared Sub Describe(ByVal t As Type, ByRef name As String, ByRef version As String, ByRef ico As Icon)
        ' The type's short name is the default. With no DBCAttribute, version and icon keep
        ' whatever the caller passed in.
        name = t.Name
        Dim attrs() As Object = t.GetCustomAttributes(GetType(DBCAttribute), False)
        ' Only the first DBCAttribute is read.
        If attrs.Length = 0 Then Return
        Dim a As DBCAttribute = CType(attrs(0), DBCAttribute)
        name = a.Name
        version = a.Version
        If a.Icon IsNot Nothing Then
            Dim s As Stream = t.Assembly.GetManifestResourceStream(a.Icon)
            ' When the named resource is not in the assembly, ico is left unchanged.
            If s IsNot Nothing Then ico = New Icon(s)
        End If
    End Sub

End Class
