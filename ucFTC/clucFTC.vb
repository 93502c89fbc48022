' Forest-type picker: one value per classifier (wildcard "?" by default); selFT is the classifier set name.
Imports ucFTC.Database

''' <summary>
''' Each root node stands for a classifier and holds that classifier's chosen value name and ID,
''' which the two public properties read in tree order.
''' </summary>
Public Class clucFTC
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents lblCaption As System.Windows.Forms.Label
    Friend WithEvents tvFT As System.Windows.Forms.TreeView

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        LoadClassifiers()
    End Sub

    Private Sub InitializeComponent()
        Me.lblCaption = New System.Windows.Forms.Label
        Me.tvFT = New System.Windows.Forms.TreeView
        Me.SuspendLayout()
        Me.lblCaption.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.lblCaption.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.lblCaption.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblCaption.Name = "lblCaption"
        Me.lblCaption.Size = New System.Drawing.Size(200, 18)
        Me.lblCaption.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.tvFT.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvFT.HideSelection = False
        Me.tvFT.Name = "tvFT"
        Me.Controls.Add(Me.tvFT)
        Me.Controls.Add(Me.lblCaption)
        Me.Name = "clucFTC"
        Me.Size = New System.Drawing.Size(200, 150)
        Me.ResumeLayout(False)
    End Sub

    Private Sub LoadClassifiers()
        tvFT.BeginUpdate()
        tvFT.Nodes.Clear()
        For Each c As DataRow In FTData.Classifiers()
            ' Starts the root with value ID 0 and the wildcard, and SelectValue below overwrites
            ' both.
            Dim root As New clsFTNode(CShort(c("ClassifierID")), 0, FTData.WILDCARD)
            ' SelectValue uses Name as the label prefix, so it must be set before that call.
            root.Name = CStr(c("Name"))
            For Each v As DataRow In FTData.ClassifierValues(root.ClassifierID)
                root.Nodes.Add(New clsFTNode(root.ClassifierID, CShort(v("ClassifierValueID")), CStr(v("Name"))))
            Next
            tvFT.Nodes.Add(root)
            SelectValue(root, FTData.WILDCARD)
        Next
        tvFT.EndUpdate()
    End Sub

    Private Sub SelectValue(ByVal root As clsFTNode, ByVal valueName As String)
        root.ValueName = valueName
        ' Resetting first means a name matching no child leaves UN_DEFINED, and if several
        ' children share the name, the last match wins.
        root.ClassifierValueID = GeneratedDataset.Utilities.UN_DEFINED
        For Each v As clsFTNode In root.Nodes
            If v.ValueName = valueName Then root.ClassifierValueID = v.ClassifierValueID
        Next
        ' For example, Name "Species" with value "Pine" shows "Species: Pine".
        root.Text = root.Name & ": " & valueName
    End Sub

    Private Sub tvFT_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles tvFT.AfterSelect
        Dim node As clsFTNode = TryCast(e.Node, clsFTNode)
        ' Clicking a classifier root changes nothing, because only value nodes set the selection.
        If node Is Nothing OrElse node.IsClassifier Then Exit Sub
        SelectValue(CType(node.Parent, clsFTNode), node.ValueName)
    End Sub

    Public Sub SetGridCaptionText(ByVal caption As String)
        lblCaption.Text = caption
    End Sub

    Public Property selFT() As String
        Get
            Dim names As New List(Of String)
            For Each root As clsFTNode In tvFT.Nodes
                names.Add(root.ValueName)
            Next
            ' Gives one name per classifier in ClassifierID order, e.g. "Pine,?,Mature".
            Return String.Join(",", names.ToArray())
        End Get
        Set(ByVal value As String)
            Dim names As String() = New String() {}
            ' Names beyond the classifier count are ignored, and missing names, or a null value,
            ' fall back to the wildcard.
            If Not value Is Nothing Then names = value.Split(","c)
            For i As Integer = 0 To tvFT.Nodes.Count - 1
                If i < names.Length Then
                    SelectValue(CType(tvFT.Nodes(i), clsFTNode), names(i))
                Else
                    SelectValue(CType(tvFT.Nodes(i), clsFTNode), FTData.WILDCARD)
                End If
            Next
        End Set
    End Property

    Public ReadOnly Property selFTClassifierValueIDs() As String
        Get
            Dim ids As New List(Of String)
            For Each root As clsFTNode In tvFT.Nodes
                ' Uses the same order as selFT, and a name with no matching value gives
                ' UN_DEFINED.
                ids.Add(CStr(root.ClassifierValueID))
            Next
            Return String.Join(",", ids.ToArray())
        End Get
    End Property
End Class
