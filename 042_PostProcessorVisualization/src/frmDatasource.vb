Imports System.IO
Imports System.Data.OleDb
Imports Microsoft.Data.Odbc
Imports System.Threading
Imports [Global]
Imports [Global].StringUtilities
Imports Logger
Imports System.ComponentModel

''' <summary>
''' GUI for choosing the datasource.
''' </summary>
<Welvevik.VB.Comments.VBXmlComment("GUI for choosing the datasource.", "")> _
Public Class frmDatasource

    ''' <summary>
    ''' The UI culture is set before InitializeComponent, because ApplyResources reads
    ''' CurrentUICulture to choose the localized form text and layout.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'set current cultures
        Thread.CurrentThread.CurrentUICulture = ci

        ' InitializeComponent must run first, because RefreshDBList fills lstDB, which is created
        ' there.
        Me.InitializeComponent()
        Me.RefreshDBList()
    End Sub

    ''' <summary>
    ''' General purpose collection of DBDesc types.
    ''' </summary>
    ''' <remarks>This holds the information that will be shown in lstDB.</remarks>
    Dim _dbc As New DBCollection

    ''' <summary>
    ''' The options instance holding the database locations.
    ''' </summary>
    Dim _myOptions As Options = Options.getInstance("", True)

    ''' <summary>
    ''' Runnumber/resultDB of the database selected as the data source.
    ''' </summary>
    Public _runNumber As Integer
    ''' <summary>
    ''' 0 when nothing is selected or the dialog was cancelled.
    ''' </summary>
    Public ReadOnly Property RunNumber() As Integer
        Get
            Return Me._runNumber
        End Get
    End Property

    ''' <summary>
    ''' Database selected by user as the data source.  
    ''' </summary>
    Private _databasePathAndName As String
    ''' <summary>
    ''' Nothing after the selection is cleared and String.Empty after Cancel, so callers should test
    ''' for both.
    ''' </summary>
    Public ReadOnly Property Database() As String
        Get
            Return Me._databasePathAndName
        End Get
    End Property

    ' ****************************************************************************
    ' Refresh button:
    ' This simply refreshes the database list from AIDB in case new runs were made
    ' while this form was open.
    ' ****************************************************************************
    Private Sub llRefresh_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llRefresh.LinkClicked
        Me.RefreshDBList()
    End Sub

    ' ****************************************************************************
    ' Center this form to the parent form when it gets loaded.
    ' ****************************************************************************
    Private Sub frmDatasource_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MyBase.CenterToParent()
    End Sub

    ' ****************************************************************************
    ' When the user selects an entry on the database list, ensure the description
    ' box is updated with a hopefully-informative message.
    ' ****************************************************************************
    Private Sub lstDB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstDB.SelectedIndexChanged
        ' If nothing is selected (stays at -1), we're done.
        If Me.lstDB.SelectedIndex = -1 Then
            ' Cleared so a previous selection is not returned once the list loses its selection.
            _runNumber = 0
            _databasePathAndName = Nothing

            Exit Sub
        End If

        RTBClear()
        Dim dbd As DBDesc
        Dim tempInt As String
        Dim tempChar As Integer
        ' The _dbc key is read from the end of the item text, because sorting makes SelectedIndex
        ' differ from the order of _dbc.
        Dim stemp As String = lstDB.Text ' string of DB name
        stemp.Trim()

        ' The item text must end in a space, one wrapper character, digits and one closing
        ' character, or CInt throws.
        tempChar = stemp.LastIndexOf(CChar(" "))

        tempInt = stemp.Substring(tempChar, stemp.Length - tempChar)
        ' Drops the space and the next character and the final character; for a tail of " (12)"
        ' this leaves "12".
        tempInt = (tempInt.Substring(2, tempInt.Length - 3))
        stemp = Nothing
        dbd = _dbc(CInt(tempInt))

        ' Layout is suspended while the five label/value pairs are appended.
        rtbInfo.SuspendLayout()

        RTBAppendPair("Run #: ", CStr(dbd.simID))
        RTBAppendPair("Run Name: ", dbd.simName)
        RTBAppendPair("Run Date: ", dbd.Date.ToString)
        RTBAppendPair("Run Author: ", dbd.Author)
        RTBAppendPair("Description: ", dbd.Description)

        'Set the global appropriately.
        _runNumber = dbd.simID
        ' Every selection gives the same results database from Options; only _runNumber changes
        ' with the selected run.
        _databasePathAndName = Path.Combine(Options.getInstance("", True).RunResultsDbPath, Options.getInstance("", True).RunResultsDbFileName)

        rtbInfo.ResumeLayout()
    End Sub

    ' ****************************************************************************
    ' Refreshes the list of DBs with some values from AIDB.
    ' ****************************************************************************
    Private Sub RefreshDBList()
        Dim PathName As String = Path.Combine(_myOptions.AiDbPath, _myOptions.AiDbFileName)
        ' Empty UID and PWD are sent explicitly; QueryCache rewrites a trailing ";UID=;" to this
        ' form when building keys.
        Dim ConnAI As New OdbcConnection("Driver={Microsoft Access Driver (*.mdb)};DBQ=" & PathName & ";UID=;PWD=;")
        Dim CmdAI As OdbcCommand
        Dim ReaderAI As OdbcDataReader

        ' Only non-archived runs with a non-empty ResultsDBPath are listed. The loop below reads
        ' columns by ordinal 0 to 6, so the column order must not change.
        Dim SQLAI As String = "SELECT " & _
                            "tblCBMRun.CBMRunID, " & _
                            "tblCBMRun.Author, " & _
                            "tblCBMRun.StartedAt, " & _
                            "tblCBMRun.Description, " & _
                            "tblCBMRun.ResultsDBPath, " & _
                            "tblCBMRun.ResultsDBName, " & _
                            "tblCBMRun.Name " & _
                          "FROM " & _
                            "tblCBMRun " & _
                          "WHERE (tblCBMRun.IsArchived=False AND tblCBMRun.ResultsDBPath <> '')"

        CmdAI = New OdbcCommand(SQLAI, ConnAI)

        Try
            ' If the open or the query fails, the error is shown and lstDB keeps its previous
            ' items.
            ConnAI.Open()
        Catch e As OdbcException
            MessageBox.Show(e.ToString, GetStringResource("Error"), _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try


        Try
            ReaderAI = CmdAI.ExecuteReader()
        Catch e As OdbcException
            ConnAI.Close()
            MessageBox.Show(e.ToString, GetStringResource("Error"), _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End Try

        _dbc.Clear()

        Try
        While (ReaderAI.Read())
            Dim dbd As New DBDesc
            ' Set values in the DBDesc
            dbd.simID = ReaderAI.GetInt32(0)

            If Not IsDBNull(ReaderAI.Item(1)) Then
                dbd.Author = CType(ReaderAI.Item(1), String)
            Else
                dbd.Author = "<Unknown Author>"
            End If

            ' A null StartedAt leaves dbd.Date at its default value.
            If Not IsDBNull(ReaderAI.Item(2)) Then
                dbd.Date = ReaderAI.GetDateTime(2)
            End If

            If Not IsDBNull(ReaderAI.Item(3)) Then
                dbd.Description = ReaderAI.GetString(3)
            Else
                dbd.Description = "<No Description>"
            End If

            ' If only one of path and name is null, GetString throws. The catch logs it, and the
            ' run is still added without a DBFile.
            If Not IsDBNull(ReaderAI.Item(4)) OrElse Not IsDBNull(ReaderAI.Item(5)) Then
                ' has a database...
                Try
                    dbd.DBFile = New FileInfo(ReaderAI.GetString(4) & "\" & ReaderAI.GetString(5))
                Catch e As Exception
                    Log.WriteLine(GetStringResource("ProblemReadingDbPathnNameFromAI"), Logger.EnumModule.LogIcons.AttentionError)
                    Log.Show(Nothing)
                End Try
            End If

            If Not IsDBNull(ReaderAI.Item(6)) Then
                dbd.simName = CType(ReaderAI.Item(6), String)
            Else
                dbd.simName = "<Unknown run-name/simulation name>"
            End If

            ' Runs whose file path could not be read are still listed.
            _dbc.Add(dbd)
        End While
        Finally
            ' done w/ connection to DB.
            ConnAI.Close()
        End Try

        ' display
        lstDB.Items.Clear()
        lstDB.Items.AddRange(_dbc.ListItemCollection.ToArray)
        ' Sorting reorders the items after they are added; the selection handler does not depend
        ' on their position.
        lstDB.Sorted = True
    End Sub

    ''' <summary>Clears the rtbInfo text box.</summary>
    Public Sub RTBClear()
        rtbInfo.Text = String.Empty
    End Sub

    ''' <summary>Appends text to rtbInfo in Verdana, 8, Regular.</summary>
    Public Sub RTBAppend(ByVal str As String)
        ' Only the newly appended span is given the font. The caret then goes to the end with no
        ' selection, so the next append starts unformatted.
        Dim start As Integer = Me.rtbInfo.Text.Length
        rtbInfo.AppendText(str)
        Dim [end] As Integer = Me.rtbInfo.Text.Length

        With Me.rtbInfo
            .SelectionStart = start
            .SelectionLength = [end] - start
            .SelectionFont = New Font("Verdana", 8, FontStyle.Regular)
            .SelectionStart = [end]
            .SelectionLength = 0
        End With
    End Sub

    ''' <summary>Appends text to rtbInfo, in Verdana, 8, Bold.</summary>
    Public Sub RTBAppendBold(ByVal str As String)
        Dim start As Integer = Me.rtbInfo.Text.Length
        rtbInfo.AppendText(str)
        Dim [end] As Integer = Me.rtbInfo.Text.Length

        With Me.rtbInfo
            .SelectionStart = start
            .SelectionLength = [end] - start
            .SelectionFont = New Font("Verdana", 8, FontStyle.Bold)
            .SelectionStart = [end]
            .SelectionLength = 0
        End With
    End Sub

    ''' <summary>Appends text to rtbInfo, in the format: str1 str2 followed by a line break</summary>
    ''' <remarks>
    '''    text will be added like so: 'str1' in Bold and 'str2' in Regular.
    ''' </remarks>
    Public Sub RTBAppendPair(ByVal str1 As String, ByVal str2 As String)
        RTBAppendBold(str1)
        RTBAppend(str2)
        RTBAppend(ControlChars.CrLf)
    End Sub

    ' ****************************************************************************
    ' When the user clicks OK, ensure that one of the members of the listbox has
    ' been selected.  If not, warn them to do so.  If they have selected a database
    ' Close the form so that control can be returned to the function that called this
    ' form.
    ' ****************************************************************************
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' OK is accepted only with a selection; RunNumber and Database are set by the selection
        ' handler.
        If lstDB.SelectedIndex = -1 Then
            MessageBox.Show(GetStringResource("PostVisPleaseSelectDB"), GetStringResource("Error"), _
                MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1)
            Exit Sub
        End If

        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ' ****************************************************************************
    ' if the user hits cancel... put everything back to its original state and close
    ' the form.  
    ' ****************************************************************************
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' DialogResult.Cancel comes from btnCancel.DialogResult, set in the designer.
        _runNumber = 0
        _databasePathAndName = String.Empty
        Me.Close()
    End Sub

End Class
