Imports StringUtilities

Public Class frmViewRenameTV

    Private _newName As String
    Private _oldName As String
    Private _listOfUnacceptableChars() As Char

    ''' <summary>
    ''' Set only when OK is accepted with a changed, valid name; otherwise it stays Nothing.
    ''' </summary>
    Public ReadOnly Property NewName() As String
        Get
            Return _newName
        End Get
    End Property

    Public Sub New(ByVal NameToBeRenamed As String, ByVal listOfUnacceptableChars() As Char)
        MyBase.New()
        'This is required by Windows Forms Designer
        System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci
        InitializeComponent()
        _oldName = NameToBeRenamed
        Me.txtName.Text = NameToBeRenamed
        _listOfUnacceptableChars = listOfUnacceptableChars
    End Sub

    ''' <summary>
    ''' Fails as soon as any character from the list passed to the constructor appears in the
    ''' string.
    ''' </summary>
    Private Function Valid(ByVal str As String) As Boolean

        For Each c As Char In _listOfUnacceptableChars
            If str.IndexOf(c) >= 0 Then Return False
        Next

        Return True
    End Function

    'formated as a string
    Private Function ListOfInvalidCharAsString() As String
        ' For the list {'\', '+'} the loop builds "'\', '+', " and the trailing ", " is then
        ' removed, giving "'\', '+'".
        Dim returnString As String = ""
        For Each c As Char In _listOfUnacceptableChars
            returnString &= "'" & c & "', "
        Next
        If Not returnString Is Nothing AndAlso returnString.Length > 0 Then
            returnString = returnString.Remove(returnString.Length - 2, 2)
        End If

        Return returnString
    End Function

    Private Sub frmQueryRename_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MyClass.CenterToParent()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' A name equal to the old one after trimming, ignoring case, counts as no change. For
        ' example, " sales" against "Sales" ends with Cancel.
        If Me.txtName.Text.Trim.ToUpper = _oldName.Trim.ToUpper Then
            Me.DialogResult = DialogResult.Cancel
        ElseIf Me.txtName.Text = "" Then
            MsgBox(GetStringResource("ViewMustHaveName"), MsgBoxStyle.Exclamation, GetStringResource("ViewMustHaveNameTitle"))
            ' After the empty-name warning, the old name is restored and the dialog stays open.
            Me.txtName.Text = _oldName
        ElseIf Not PostProcessorVisualization.viewName.Valid(Me.txtName.Text) Then
            ' DialogResult is left unset here, so the form stays open for the user to correct the
            ' name.
            MsgBox(PostProcessorVisualization.viewName.InvalidNameErrorMessage(Me.txtName.Text))
        Else
            ' Setting DialogResult on a modal form closes it; the caller then reads NewName.
            Me.DialogResult = DialogResult.OK
            _newName = txtName.Text
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
