' Dialog that proposes and validates a name for a copy of an existing view. Setting OldName fills
' the old-name box and derives a free clone name by probing the shared ViewsCollection, which a
' caller-supplied name can then replace. OK closes the dialog with DialogResult.OK only once the
' trimmed name is non-empty and not already a view.
Imports System.Resources
Imports System.Threading

Imports Welvevik.VB.Comments
Imports PostProcessorVisualization.Global

''' <summary>
''' GUI to rename Queries.
''' </summary>
<VBXmlComment("GUI to rename Queries.", "")> Public Class frmViewClone

    Public Sub New(ByVal oldName As String)
        ' Chains to the two-argument constructor with an empty clone name, so the name generated
        ' from oldName is kept.
        Me.New(oldName, String.Empty)

        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci
    End Sub

    Public Sub New(ByVal oldName As String, ByVal cloneName As String)

        MyBase.New()

        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        '
        ' Configure.
        '
        Me.OldName = oldName

        ' An explicit clone name overrides the generated one only when it is non-empty; otherwise
        ' the name derived by the OldName setter stays.
        If cloneName IsNot Nothing AndAlso Not String.Empty.Equals(cloneName) Then
            Me.CloneName = cloneName
        End If
    End Sub

    Public Property OldName() As String
        Get
            Return txtOld.Text
        End Get
        Set(ByVal Value As String)
            txtOld.Text = Value

            '
            ' Set the clone name.
            '
            Dim postfix As Integer
            Dim name As String = "Clone" & Value

            ' Tries "Clone" plus the name first, then appends 0, 1, 2 and so on until the name is
            ' unused; e.g. for "A" with CloneA and CloneA0 taken, the loop tests CloneA0 and stops
            ' at CloneA1.
            postfix = 0
            While ViewsCollection.GetInstance.ContainsView(name)
                name = "Clone" & Value & CType(postfix, String)
                postfix = postfix + 1
            End While

            CloneName = name
        End Set
    End Property

    Public Property CloneName() As String
        Get
            Return txtClone.Text
        End Get
        Set(ByVal Value As String)
            txtClone.Text = Value
        End Set
    End Property

    Private Sub frmQueryRename_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        ' Center this form.
        '
        Me.CenterToParent()

        'remove the standard picture from the form
        'because it simply does not fit...
        Me.Icon = Nothing
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        '
        ' Trim.
        '
        txtClone.Text = txtClone.Text.Trim

        '
        ' Check empty.
        '
        If String.Empty.Equals(txtClone.Text) Then
            MessageBox.Show(StringUtilities.GetStringResource("PostVisEnterViewName"), _
                            StringUtilities.GetStringResource("Error"), _
                            MessageBoxButtons.OK, _
                            MessageBoxIcon.Exclamation)
        Else
            '
            ' Check name in queries.
            '
            If ViewsCollection.GetInstance.ContainsView(txtClone.Text) Then
                MessageBox.Show(StringUtilities.GetStringResource("PostVisViewNameExists"), _
                                StringUtilities.GetStringResource("Error"), _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            Else
                ' Setting DialogResult closes the modal dialog; on either error branch it stays
                ' open so the user can correct the name.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        End If
    End Sub

End Class
