' Produces a query name that is at most 50 characters long and matches no name in a supplied list,
' ignoring case and surrounding spaces. QueryNameValidifier.GetValidQueryName stores the list in
' shared fields and clears the stored result, then checks the name. A failing name opens
' frmQueryName, whose Validate button raises eventValidifyRequested with the edited text. That
' event is handled by the same check, so the prompt repeats until a name passes. Because this
' state is shared, only one validation can run at a time.
Imports [Global]
Imports Welvevik.VB.Comments

Public Class frmQueryName

    Public Sub New(ByVal problematicQueryName As String)
        MyBase.New()
        ' The UI culture is set before InitializeComponent, so any culture-specific resources the
        ' designer code loads use StringUtilities.ci.
        Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        txtOrigQueryName.Text = problematicQueryName
        txtNewQueryName.Text = problematicQueryName
        ' The edited name starts fully selected, so typing replaces it at once.
        txtNewQueryName.SelectAll()
    End Sub

#Region " Custom Events "
    Delegate Sub validifyRequestedHandler(ByVal qryName As String)
    Public Event eventValidifyRequested As validifyRequestedHandler
#End Region

    Private Sub txtNewQueryName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewQueryName.TextChanged
        ' Keeping Validate disabled for empty text matters: an empty name passes both checks, and
        ' reading ValidatedQueryName with an empty stored value throws.
        If txtNewQueryName.Text <> "" Then
            btnValidate.Enabled = True
        Else
            btnValidate.Enabled = False
        End If
    End Sub

    Private Sub btnValidate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnValidate.Click
        Me.Close()
        ' The event is raised from inside this click handler, and its handler may open another
        ' frmQueryName if the new name still fails.
        RaiseEvent eventValidifyRequested(txtNewQueryName.Text)
    End Sub

    Private Sub frmQueryName_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CenterToScreen()
    End Sub

End Class

Public Class QueryNameValidifier
    Private _problematicQueryName As String
    Private Shared _listOfUnAcceptableNames As ArrayList
    Private Shared _validQueryName As String

    <VBXmlComment("The following constructor is private so that only the public helper function can call it...")> _
    Private Sub New(ByVal problematicQueryName As String, ByVal listOfUnAcceptableQueryNames As ArrayList)
        _problematicQueryName = problematicQueryName
        _listOfUnAcceptableNames = listOfUnAcceptableQueryNames
        ' Clearing the shared result here stops a name accepted by an earlier call from leaking
        ' into this one.
        _validQueryName = ""
    End Sub

    Private Shared Property ValidatedQueryName() As String
        Get
            ' An empty stored value means no name was ever accepted, for example when the dialog
            ' was closed without pressing Validate, so the read throws instead of returning an
            ' empty name.
            If _validQueryName = "" Then
                Throw New Exception(String.Format(StringUtilities.GetStringResource("ErrorWhileValidatingQuery"), "QueryNameValidifier.ValidifyMyQueryName", "QueryNameValidifier.GetValidatedQueryName"))
            End If
            Return _validQueryName
        End Get
        Set(ByVal Value As String)
            _validQueryName = Value
        End Set
    End Property

    Public Shared Function GetValidQueryName(ByVal qryName As String, ByVal listOfUnwantedQuerynames As ArrayList, ByVal maxCharInQueryname As Integer) As String
        Dim myQueryNameValidifier As New QueryNameValidifier(qryName, listOfUnwantedQuerynames)
        _listOfUnAcceptableNames = listOfUnwantedQuerynames
        validifyRequested(qryName)
        Return ValidatedQueryName
    End Function

    Private Shared Sub validifyRequested(ByVal qryName As String)
        ' Length is checked first, and uniqueness only for names of 50 characters or fewer.
        If NumberOfCharsIsValid(qryName) AndAlso NameIsUnique(qryName) Then
            ValidatedQueryName = qryName
        Else
            Dim frmQueryName As New frmQueryName(qryName)
            ' This handler is this same method, so each edited name goes through the full check
            ' again and may open a further dialog.
            AddHandler frmQueryName.eventValidifyRequested, AddressOf validifyRequested
            frmQueryName.ShowDialog()
            frmQueryName.Dispose()
        End If
    End Sub

    Private Shared Function NumberOfCharsIsValid(ByVal qryName As String) As Boolean
        If qryName.Length <= 50 Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Shared Function NameIsUnique(ByVal qryName As String) As Boolean
        Dim aName As String
        If _listOfUnAcceptableNames IsNot Nothing AndAlso _listOfUnAcceptableNames.Count > 0 Then
            For Each aName In _listOfUnAcceptableNames
                ' Both sides are trimmed and upper-cased, so " Carbon " matches "CARBON" and is
                ' rejected.
                If qryName.Trim.ToUpper = aName.Trim.ToUpper Then
                    Return False
                End If
            Next
        End If
        Return True
    End Function

    Private Shared Function ThereAreNoInvalidCharacter(ByVal qryName As String) As Boolean
        ' Returns False as soon as IndexOf finds one of the listed symbols past the start of the
        ' name, otherwise True.
        If qryName.IndexOf("(") > 0 OrElse qryName.IndexOf(")") > 0 OrElse qryName.IndexOf("[") > 0 OrElse qryName.IndexOf("]") > 0 OrElse qryName.IndexOf("!") > 0 OrElse qryName.IndexOf("@") > 0 OrElse qryName.IndexOf("#") > 0 OrElse qryName.IndexOf("$") > 0 OrElse qryName.IndexOf("%") > 0 OrElse qryName.IndexOf("^") > 0 OrElse qryName.IndexOf("&") > 0 OrElse qryName.IndexOf("*") > 0 OrElse qryName.IndexOf("?") > 0 OrElse qryName.IndexOf("~") > 0 OrElse qryName.IndexOf("`") > 0 Then
            Return False
        End If
        Return True
    End Function


End Class
