' Shared set-up of the toolbox tests: options and archive DB on scratch copies, projects made from the input DB template, dialogs answered, menus clicked.
Imports System.IO
Imports System.Reflection
Imports NUnit.Framework

''' <summary>
''' Outside any namespace, an NUnit SetUpFixture runs its one-time set-up before every fixture in
''' the assembly and its tear-down after them.
''' </summary>
<SetUpFixture>
Public Class TestBed
    Public Shared Work As String
    Private Shared _optionsFile As String
    Private Shared _savedOptions As String

    <OneTimeSetUp>
    Public Sub SetUp()
        Dim bin As String = [Global].Options.StartupPath
        _optionsFile = Path.Combine(bin, "CBMToolbox.xml")
        ' The existing options file is kept as text so that TearDown can put it back exactly; if
        ' there was none, TearDown deletes the one written here.
        If File.Exists(_optionsFile) Then _savedOptions = File.ReadAllText(_optionsFile)
        ' A fresh GUID folder keeps one run's archive and databases apart from any other run's.
        Work = Path.Combine(Path.GetTempPath(), "ToolboxTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Work)
        File.Copy(Path.Combine(bin, "Admin/DBs/ArchiveIndex_Beta_Install.mdb"), Path.Combine(Work, "ArchiveIndex_Beta_Install.mdb"))
        Dim op As [Global].Options = [Global].Options.getInstance("", True)
        op.ArchiveIndexDbPath = Work
        op.ArchiveIndexDbFileName = "ArchiveIndex_Beta_Install.mdb"
        op.ShowDisclaimerAtStartup = False
        op.ShowLanguageSelectionAtStartup = False
        ' The archive index is redirected to the scratch copy, and the startup prompts are turned
        ' off so that toolbox windows open without waiting for input.
        op.save()
    End Sub

    <OneTimeTearDown>
    Public Sub TearDown()
        If _savedOptions Is Nothing Then File.Delete(_optionsFile) Else File.WriteAllText(_optionsFile, _savedOptions)
        ' The restored options are reloaded into the shared Options instance.
        [Global].Options.getInstance("", True).DumpProjectOptionsAndReloadToolboxOptions()
        Try
            ' Errors from the delete are ignored, so leftover locked files do not fail the run.
            Directory.Delete(Work, True)
        Catch
        End Try
    End Sub

    Public Shared Function NewInputDb(ByVal name As String) As String
        ' The six-character suffix lets tests reuse a name, while the file itself keeps the bare
        ' name that the tests look projects up by.
        Dim folder As String = Path.Combine(Work, name & "_" & Guid.NewGuid().ToString("N").Substring(0, 6))
        Directory.CreateDirectory(folder)
        Dim db As String = Path.Combine(folder, name & ".mdb")
        File.Copy(Path.Combine([Global].Options.StartupPath, "Admin/DBs/InputDB_Template.mdb"), db)
        Return db
    End Function

    ''' <summary>
    ''' Properties are checked before fields at each level, walking up base types to reach private
    ''' members declared in a parent class; a missing name throws.
    ''' </summary>
    Public Shared Function Member(ByVal owner As Object, ByVal name As String) As Object
        Dim flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim t As Type = owner.GetType()
        While t IsNot Nothing
            Dim p As PropertyInfo = t.GetProperty(name, flags)
            If p IsNot Nothing Then Return p.GetValue(owner, Nothing)
            Dim f As FieldInfo = t.GetField(name, flags)
            If f IsNot Nothing Then Return f.GetValue(owner)
            t = t.BaseType
        End While
        Throw New MissingMemberException(owner.GetType().Name, name)
    End Function

    Public Shared Sub Click(ByVal owner As Object, ByVal itemName As String)
        Dim item As Object = Member(owner, itemName)
        ' Menu items are reached through their Strip member, and PerformClick on it raises the
        ' item's click.
        CType(Member(item, "Strip"), ToolStripItem).PerformClick()
    End Sub

    ''' <summary>Clicks the dialog's buttons whose text, without its access-key ampersand, is one of the answers.</summary>
    Public Shared Sub Press(ByVal dialog As Form, ByVal ParamArray answers() As String)
        For Each b As Button In dialog.Controls.OfType(Of Button)()
            If Array.IndexOf(answers, b.Text.Replace("&", "")) >= 0 Then b.PerformClick()
        Next
    End Sub

    Public Shared Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        ' The search covers all descendants; if nothing matches, indexing the empty result throws.
        Return CType(parent.Controls.Find(name, True)(0), T)
    End Function

    Public Class DialogDriver
        Implements IDisposable
        ''' <summary>
        ''' The Tick signature with EventArgs makes this the Windows Forms timer, so it fires on the
        ''' UI thread, including inside a modal dialog's message loop.
        ''' </summary>
        Private ReadOnly _timer As New Timer With {.Interval = 200}
        Private ReadOnly _answer As Action(Of Form)
        Private ReadOnly _seen As New List(Of Form)
        Public ReadOnly Opened As New List(Of String)

        Public Sub New(ByVal answer As Action(Of Form), ParamArray ByVal ignore() As Form)
            _answer = answer
            _seen.AddRange(ignore)
            AddHandler _timer.Tick, AddressOf Tick
            _timer.Start()
        End Sub

        Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
            ' The forms are copied to a list first because answering one can open or close others
            ' while the loop runs.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                ' Each visible form is handed to the answer once; the forms passed as ignore count
                ' as already seen.
                If _seen.Contains(f) OrElse Not f.Visible Then Continue For
                _seen.Add(f)
                Opened.Add(f.GetType().Name)
                _answer(f)
            Next
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            _timer.Stop()
            _timer.Dispose()
        End Sub
    End Class
End Class

Public Module InputRows
    Public Sub Insert(ByVal db As String, ByVal table As String, ByVal columns() As String, ParamArray ByVal values() As Object)
        Using cn As New System.Data.OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & db)
            cn.Open()
            ' Each column gets a positional "?" placeholder; OleDb binds parameters by order, so
            ' the values must match the columns in number and order.
            Dim sql As String = "INSERT INTO " & table & " (" & String.Join(", ", columns) & ") VALUES (" & String.Join(", ", columns.Select(Function(c) "?")) & ")"
            Using cmd As New System.Data.OleDb.OleDbCommand(sql, cn)
                For Each v As Object In values
                    cmd.Parameters.AddWithValue("p" & cmd.Parameters.Count, v)
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub
End Module
