Imports System.IO
Imports System.Threading

Public Class ucRRDBofOptionsManager
#Region "ucRRDBofOptionsManager members"
    ''' <summary>
    ''' One shared control whose label shows the results database path saved in the options.
    ''' </summary>
    Private Shared _instance As ucRRDBofOptionsManager
#End Region

#Region "ucRRDBofOptionsManager constructors"
    ''' <summary>
    ''' The UI culture is set before InitializeComponent so the designer resources load in that
    ''' culture.
    ''' </summary>
    Private Sub New()
        Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci
        Me.InitializeComponent()
    End Sub

    ''' <summary>
    ''' Every call refreshes the label from the options, not just the first; the path is shown only
    ''' if both parts are non-blank and the file exists, otherwise the label is cleared.
    ''' </summary>
    Public Shared Function GetInstance() As ucRRDBofOptionsManager
        If _instance Is Nothing Then
            _instance = New ucRRDBofOptionsManager
        End If

        With [Global].Options.getInstance("", True)
            If .RunResultsDbPath IsNot Nothing AndAlso .RunResultsDbPath.Trim <> "" AndAlso _
                    .RunResultsDbFileName IsNot Nothing AndAlso .RunResultsDbFileName.Trim <> "" Then
                If File.Exists(Path.Combine(.RunResultsDbPath, .RunResultsDbFileName)) Then
                    _instance.llblRRDBPathnName.Text = Path.Combine(.RunResultsDbPath, .RunResultsDbFileName)
                    ' The link area spans the whole text, so a click anywhere on the path opens
                    ' the selector.
                    _instance.llblRRDBPathnName.LinkArea = New LinkArea(0, _instance.llblRRDBPathnName.Text.Length)
                Else
                    _instance.llblRRDBPathnName.Text = ""
                End If
            Else
                _instance.llblRRDBPathnName.Text = ""
            End If
        End With

        Return _instance
    End Function

#End Region

#Region "ucRRDBofOptionsManager properties"
    ''' <summary>
    ''' Derived from the label text, so "C:\runs\r.mdb" gives "C:\runs" here and "r.mdb" from
    ''' rrdbFileNameOnly.
    ''' </summary>
    Public ReadOnly Property rrdbPathOnly() As String
        Get
            If Me.llblRRDBPathnName.Text IsNot Nothing AndAlso Me.llblRRDBPathnName.Text.Trim <> "" Then
                Return Path.GetDirectoryName(Me.llblRRDBPathnName.Text)
            End If
            Return ""
        End Get
    End Property

    Public ReadOnly Property rrdbFileNameOnly() As String
        Get
            If Me.llblRRDBPathnName.Text IsNot Nothing AndAlso Me.llblRRDBPathnName.Text.Trim <> "" Then
                Return Path.GetFileName(Me.llblRRDBPathnName.Text)
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Both parts must be non-blank, so a label holding a bare file name gives an empty result.
    ''' </summary>
    Public ReadOnly Property rrdbFullPathnName() As String
        Get
            If Me.rrdbPathOnly IsNot Nothing AndAlso Me.rrdbPathOnly.Trim <> "" AndAlso _
                    Me.rrdbFileNameOnly IsNot Nothing AndAlso Me.rrdbFileNameOnly.Trim <> "" Then
                Return Path.Combine(Me.rrdbPathOnly, Me.rrdbFileNameOnly)
            End If
            Return ""
        End Get
    End Property
#End Region

#Region "ucRRDBofOptionsManager methods"
    ''' <summary>
    ''' Keeps the label and both saved option values in step with the database chosen in the dialog.
    ''' </summary>
    Private Sub RRDBChangedHandler(ByVal rrdb As DBDesc)
        Me.llblRRDBPathnName.Text = Path.Combine(rrdb.DBFilePath, rrdb.DBFileName)
        [Global].Options.getInstance("", True).RunResultsDbPath = rrdb.DBFilePath
        [Global].Options.getInstance("", True).RunResultsDbFileName = rrdb.DBFileName
    End Sub

    Private Sub picDBSelector_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles picDBSelector.MouseHover
        Me.Cursor = Cursors.Hand
    End Sub

    Private Sub picDBSelector_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles picDBSelector.MouseLeave
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub picDBSelector_Click(ByVal sender As Object, ByVal e As EventArgs) Handles picDBSelector.Click
        Me.ChangeCurrentRRDB()
    End Sub

    Private Sub llblRRDBPathnName_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblRRDBPathnName.LinkClicked
        Me.ChangeCurrentRRDB()
    End Sub

    ''' <summary>
    ''' The dialog is modal, and rrdbInOptionsIsChanged is raised once it closes whether or not a
    ''' different database was chosen.
    ''' </summary>
    Public Sub ChangeCurrentRRDB()
        AddHandler frmRRDBs4Analysis.GetInstance(Me.llblRRDBPathnName.Text).CurrentResultsForAnalysisIsModified, _
                    AddressOf RRDBChangedHandler
        frmRRDBs4Analysis.GetInstance(Me.llblRRDBPathnName.Text).ShowDialog()

        ' Raise an event to notfy the parent of change.
        RaiseEvent rrdbInOptionsIsChanged()
    End Sub
#End Region

#Region "Events and delegates"
    Public Delegate Sub rrdbInOptionsIsChangedEventHandler()
    Public Event rrdbInOptionsIsChanged As rrdbInOptionsIsChangedEventHandler
#End Region
End Class
