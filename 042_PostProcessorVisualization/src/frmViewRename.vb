''' <summary>
''' Dialog that shows an existing name beside an editable new name. Both properties read and write
''' the text boxes directly, so NewName returns whatever is typed at the moment it is read. The
''' one-argument constructor chains to the two-argument one with an empty new name, and the form
''' centres on its parent when it loads.
''' </summary>
<Welvevik.VB.Comments.VBXmlCommentAttribute("GUI to rename Queries.", "")> _
Public Class frmViewRename

    Public Sub New(ByVal oldName As String)
        MyClass.New(oldName, String.Empty)
        System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci
    End Sub
    Public Sub New(ByVal oldName As String, ByVal newName As String)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.OldName = oldName
        Me.NewName = newName
    End Sub

    ''' <summary>
    ''' Backed by txtOld, so it can be set only after InitializeComponent has created the box, as
    ''' the constructor does.
    ''' </summary>
    Public Property OldName() As String
        Get
            Return txtOld.Text
        End Get
        Set(ByVal Value As String)
            txtOld.Text = Value
        End Set
    End Property

    Public Property NewName() As String
        Get
            Return txtNew.Text
        End Get
        Set(ByVal Value As String)
            txtNew.Text = Value
        End Set
    End Property

    Private Sub frmQueryRename_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        MyClass.CenterToParent()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

    End Sub
End Class
