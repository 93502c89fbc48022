Option Explicit On 
Option Strict On
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.Serialization.Formatters.Binary
Imports StringUtilities

Public Class ViewRestorer
    ''' <summary>
    ''' Picks the first free backup name by recursion. For base "C:\v\views" it tries
    ''' "C:\v\views.backup", then "C:\v\views1.backup", then "C:\v\views2.backup", and so on.
    ''' </summary>
    Private Shared Function NewBackupFileName(ByVal filePathnNameNoExt As String, Optional ByVal backupCounter As Integer = 0) As String
        Dim newName As String
        If backupCounter > 0 Then
            newName = filePathnNameNoExt & CStr(backupCounter) & ".backup"
        Else
            newName = filePathnNameNoExt & ".backup"
        End If
        If File.Exists(newName) = True Then
            newName = NewBackupFileName(filePathnNameNoExt, backupCounter + 1)
        End If
        Return newName
    End Function

    Private Shared Sub MakeABackupFile(ByVal srcFile As FileInfo)
        ' Strips the extension at its last occurrence, so "C:\d\a.dat" becomes "C:\d\a".
        Dim NameNoExt As String = srcFile.FullName.Remove(srcFile.FullName.LastIndexOf(srcFile.Extension), srcFile.Extension.Length)
        Dim newName As String = NewBackupFileName(NameNoExt)
        File.Copy(srcFile.FullName, newName)
    End Sub

    ''' <summary>
    ''' Serializes the shared ViewsCollection to a user-chosen .dat file. An existing file is first
    ''' copied to a backup. Returns True only when the file was written.
    ''' </summary>
    Public Shared Function SaveViews() As Boolean
        Dim fi As FileInfo
        Dim sd As SaveFileDialog = New SaveFileDialog
        sd.Filter = "Data files (*.dat)|*.dat"
        sd.AddExtension = True
        sd.DefaultExt = ".dat"
        ' Any dialog result other than Cancel counts as confirming the chosen name.
        If sd.ShowDialog <> DialogResult.Cancel Then
            fi = New FileInfo(sd.FileName)
            ' The backup copy must happen before the FileMode.Create below truncates the existing
            ' file.
            If File.Exists(sd.FileName) Then
                MakeABackupFile(fi)
            End If
            Dim buffer() As Byte
            Dim viewStream As MemoryStream = New MemoryStream
            Dim viewsBinary As System.Runtime.Serialization.IFormatter = New BinaryFormatter
            ' The whole collection is serialized to memory first, so the target file is opened
            ' only once the bytes are ready.
            viewsBinary.Serialize(viewStream, ViewsCollection.GetInstance)
            buffer = viewStream.ToArray

            Dim viewsFile As FileStream = New FileStream(fi.FullName, FileMode.Create)
            viewsFile.Write(buffer, 0, buffer.Length)
            viewsFile.Close()

            MsgBox(String.Format(StringUtilities.GetStringResource("viewsAreSaved"), fi.FullName), MsgBoxStyle.Information, StringUtilities.GetStringResource("viewsAreSavedTitle"))
            Return True
        Else
            MsgBox(StringUtilities.GetStringResource("viewsAreNOTSaved"), MsgBoxStyle.Exclamation)
            Return False
        End If
    End Function

    ''' <summary>
    ''' Accepts a non-blank name whose extension is ".dat" in any letter case. For example, "x.Dat"
    ''' passes and "x.txt" fails.
    ''' </summary>
    Private Shared Function FileIsValid(ByVal filePathAndName As String) As Boolean
        If filePathAndName IsNot Nothing AndAlso filePathAndName.Trim <> "" AndAlso _
                IO.Path.GetExtension(filePathAndName) IsNot Nothing AndAlso _
                (IO.Path.GetExtension(filePathAndName.ToUpper) = ".dat".ToUpper) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Reads the whole file into a buffer, then deserializes it through ViewsFileBinder. Any
    ''' deserialization error is shown as a corrupted-file message instead of being raised. Names
    ''' that fail FileIsValid raise an exception to the caller.
    ''' </summary>
    Private Shared Sub Open(ByVal filePathAndName As String)
        If FileIsValid(filePathAndName) Then
            Dim fs As FileStream = New FileStream(filePathAndName, FileMode.Open)
            Dim buffer() As Byte
            ' A VB upper bound of Length - 1 gives an array of exactly Length bytes; a 10-byte
            ' file gives buffer(9), which has 10 elements.
            ReDim buffer(CInt(Fix(fs.Length - 1)))
            ReDim buffer(CInt(Fix(fs.Length - 1)))
            Dim totalRead As Integer = 0
            ' Read may return fewer bytes than asked for, so the loop keeps reading until the
            ' buffer is full or the stream ends.
            Do While totalRead < buffer.Length
                Dim bytesRead As Integer = fs.Read(buffer, totalRead, buffer.Length - totalRead)
                If bytesRead = 0 Then Exit Do
                totalRead += bytesRead
            Loop

            fs.Close()

            Try
                Dim m As Runtime.Serialization.IFormatter = New BinaryFormatter
                ' The binder limits which types the formatter will build from the file's contents.
                m.Binder = New ViewsFileBinder
                Dim ms As MemoryStream = New MemoryStream(buffer)
                Dim vc As ViewsCollection = CType(m.Deserialize(ms), ViewsCollection)
            Catch ex As Exception
                MsgBox(StringUtilities.GetStringResource("corruptedViewFile") & StringUtilities.GetStringResource("corruptedViewFileException") & vbCrLf & ex.Message, _
                        MsgBoxStyle.Exclamation, StringUtilities.GetStringResource("corruptedViewFileTitle"))
            End Try
        Else
            Throw New Exception
        End If
    End Sub

    ''' <summary>
    ''' Uses the given path when it is non-blank. Otherwise it asks the user with an open-file
    ''' dialog and does nothing if the dialog is cancelled or no name is chosen.
    ''' </summary>
    Public Shared Sub OpenViews(Optional ByVal filePathAndName As String = Nothing)
        If filePathAndName IsNot Nothing AndAlso filePathAndName.Trim <> "" Then
            Open(filePathAndName)
        Else
            Dim od As New OpenFileDialog
            od.Filter = StringUtilities.GetStringResource("PostVisDataFiles")
            od.Title = StringUtilities.GetStringResource("PostVisLocatingViewFile")
            If od.ShowDialog <> DialogResult.Cancel AndAlso Not od.FileName Is Nothing AndAlso od.FileName <> "" Then
                Open(od.FileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Deletes the whole current-user registry subtree at the views path reported by Options.
    ''' </summary>
    Private Sub RemoveViewsFromRegistry()
        Dim regkey As Microsoft.Win32.RegistryKey = Registry.CurrentUser
        regkey.DeleteSubKeyTree(Global.Options.getInstance("", True).GetViewsRegistryPath)
    End Sub

    ''' <summary>
    ''' Builds only the types that SaveViews writes into a views file; any other type in the file stops the read.
    ''' </summary>
    Private Class ViewsFileBinder
        Inherits Runtime.Serialization.SerializationBinder
        ''' <summary>
        ''' Lists the types a views file may contain, matched by full name; their assemblies are
        ''' ignored.
        ''' </summary>
        Private Shared ReadOnly _viewsFileTypes() As Type = {GetType(ViewsCollectionSerializationHelper), GetType(IviewMaker), GetType(SqlObject), _
            GetType(QueryObject), GetType(QueryOperationTypes), GetType(AppliedFilter), GetType(GridColumnCollection), GetType(GridColumn), _
            GetType(SoftwareFX.ChartFX.Gallery), GetType(SoftwareFX.ChartFX.DataType), GetType(Hashtable), GetType(ArrayList), GetType(Guid), _
            GetType(DataTable), GetType(Version), GetType(IComparer), GetType(IHashCodeProvider)}

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            For Each t As Type In _viewsFileTypes
                If t.FullName = typeName Then Return t
            Next
            ' An unlisted type name aborts deserialization, which Open reports as a corrupted
            ' file.
            Throw New Runtime.Serialization.SerializationException(typeName)
        End Function
    End Class
End Class
