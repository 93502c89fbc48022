' What the VB test fixtures share (tests/Directory.Build.props compiles it into each VB test project):
' database files read and written on connections of their own, and windows driven as a user drives them.
Imports System.Data.OleDb

Public Module DatabaseFiles
    Public Sub Execute(ByVal file As String, ByVal ParamArray sql() As String)
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
            cn.Open()
            For Each s As String In sql
                Using cmd As New OleDbCommand(s, cn)
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using
    End Sub

    ''' <summary>Rows of a DB file as saved, read on a connection of its own.</summary>
    Public Function Query(ByVal file As String, ByVal sql As String) As DataTable
        Dim dt As New DataTable
        Using cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
            Using da As New OleDbDataAdapter(sql, cn)
                da.Fill(dt)
            End Using
        End Using
        Return dt
    End Function
End Module

Public Module WindowDriver
    ''' <summary>Texts of the message boxes answered by AnswerMessageBox.</summary>
    Public Messages As New List(Of String)

    Public Function Find(Of T As Control)(ByVal parent As Control, ByVal name As String) As T
        Return DirectCast(parent.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>A field or property of an object, private ones and those of its base classes included.</summary>
    Public Function Field(ByVal owner As Object, ByVal name As String) As Object
        Dim t As Type = owner.GetType()
        Do
            Dim f As Reflection.FieldInfo = t.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static)
            If f IsNot Nothing Then Return f.GetValue(owner)
            Dim p As Reflection.PropertyInfo = t.GetProperty(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Static Or Reflection.BindingFlags.DeclaredOnly)
            If p IsNot Nothing Then Return p.GetValue(owner, Nothing)
            t = t.BaseType
        Loop
    End Function

    Public Function AllControls(ByVal c As Control) As List(Of Control)
        Dim all As New List(Of Control)
        For Each child As Control In c.Controls
            all.Add(child)
            all.AddRange(AllControls(child))
        Next
        Return all
    End Function

    ''' <summary>Runs answer on the next modal window (message box or dialog) as soon as it opens.</summary>
    Public Sub WhenModalOpens(ByVal answer As Action(Of Form))
        Dim known As New ArrayList(Application.OpenForms)
        Dim t As New Timer
        t.Interval = 50
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If Not known.Contains(f) AndAlso f.Modal AndAlso f.Visible AndAlso f.Created Then
                                       t.Stop()
                                       t.Dispose()
                                       Try
                                           answer(f)
                                       Catch ex As Exception
                                           Console.WriteLine(ex)
                                           f.Close()
                                       End Try
                                       Exit Sub
                                   End If
                               Next
                           End Sub
        t.Start()
    End Sub

    Public Sub AnswerMessageBox(ByVal result As DialogResult)
        WhenModalOpens(Sub(f) Answer(f, result))
    End Sub

    ''' <summary>Answers an open message box as the user does, noting its text in Messages.</summary>
    Public Sub Answer(ByVal f As Form, ByVal result As DialogResult)
        Dim fld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Messages.Add(If(fld IsNot Nothing, CStr(fld.GetValue(f)), f.Text))
        For Each b As Button In AllControls(f).OfType(Of Button)()
            If b.DialogResult = result OrElse b.Text.Replace("&", "") = result.ToString() Then
                b.PerformClick()
                Exit Sub
            End If
        Next
        f.DialogResult = result
    End Sub
End Module
