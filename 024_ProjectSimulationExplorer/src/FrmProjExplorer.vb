' Shows a project file as a tree and reports which assumption or inventory item the user picked.
' The constructor loads the project XML and builds the tree from its Assumption and Item elements.
' Each selection change works out an EditEvent from the selected node's depth and parent names. A
' double-click raises EditItemEvent with that stored event, so AfterSelect must run before the
' double-click is useful.
Imports System.IO
Imports System.Xml
Imports System.Threading
Imports DbXmlUtilities

Partial Public Class FrmProjExplorer
    Inherits FrmExp

    ''' <summary>
    ''' Holds the event for the current selection, or Nothing when the selected node has nothing to
    ''' edit. It is rewritten on every AfterSelect.
    ''' </summary>
    Public editAsumEvent As EditEvent

    Public Sub New(Optional ByVal projFilePath As String = "C:\Global.cbmproj")
        MyBase.New()

        ' The UI culture is set before InitializeComponent so designer resources and the
        ' GetStringResource lookups below use that culture.
        Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        'Project Manager Window Resource
        Me.Text = "Project Explorer"
        ' When the file is missing, only an error box is shown and the tree stays empty, so later
        ' selections produce no event.
        If (File.Exists(projFilePath)) Then
            cbmProjPath = projFilePath
            loadCbmProjXml()
            ' The root node's caption is the project text with the input database name appended.
            cbmProj = cbmProj + inputDBName()
            buildProjectTree()
        Else
            MessageBox.Show(StringUtilities.GetStringResource("NoProjectFile"), _
            StringUtilities.GetStringResource("FileNotFoundTiltle"), MessageBoxButtons.OK, _
            MessageBoxIcon.Error)
        End If
    End Sub

#Region "Public Event"
    Public Event EditItemEvent(ByVal sender As Object, ByVal e As EditEvent)
    Public ReadOnly Property ContainerCtrl() As System.Windows.Forms.ContainerControl
        Get
            Return Me.ContainerControl1
        End Get
    End Property

#End Region


    Private Sub buildProjectTree()

        Dim node As System.Windows.Forms.TreeNode

        Dim xmlNode, explorerNode As System.Xml.XmlNode
        Dim xmlNodeList, explorerChildNodes As System.Xml.XmlNodeList
        Dim i As Integer
        Dim tempStr As String

        ' BeginUpdate holds off repainting while many nodes are added. Clear keeps a rebuild from
        ' duplicating the nodes.
        trvPro.BeginUpdate()
        trvPro.Nodes.Clear()

        'Add Project Database as the root of the tree
        node = New TreeNode(cbmProj)
        node.ImageIndex = 0
        trvPro.Nodes.Add(node)

        'Add the Assumptions as a node below "Project Database"
        node = New TreeNode("Assumptions")
        ' Assumptions is always child 0 of the root and Inventory Definitions child 1; the index
        ' lookups below depend on this order.
        trvPro.Nodes.Item(0).Nodes.Add(node)
        node.ImageIndex = 1

        'Initial
        xmlNodeList = Nothing
        xmlNode = Nothing
        explorerNode = Nothing
        tempStr = Nothing
        i = 0

        'Get Nodes by Tag name Assumption
        xmlNodeList = XmlUtil.getNodesByTagName(xmlDoc, "Assumption")

        'Add Assumption categories below the Assumptions node
        For i = 0 To xmlNodeList.Count - 1
            xmlNode = xmlNodeList.Item(i)
            ' The first child of an Assumption element is read as its text and used as the
            ' category caption. The leaf loop below skips it because it adds only element
            ' children.
            tempStr = xmlNode.FirstChild.Value.Trim()
            node = New TreeNode(tempStr)
            node.ImageIndex = 2
            trvPro.Nodes.Item(0).Nodes.Item(0).Nodes.Add(node)

            'Add the leaf nodes of the category nodes
            explorerChildNodes = xmlNode.ChildNodes
            For Each explorerNode In explorerChildNodes
                If TypeOf explorerNode Is XmlElement Then
                    node = New TreeNode(explorerNode.InnerText.Trim())
                    ' Index i matches the category node added in this same iteration, since each
                    ' pass adds exactly one category under Assumptions.
                    trvPro.Nodes(0).Nodes(0).Nodes(i).Nodes.Add(node)
                End If
            Next
        Next

        'Add the Inventory Definitions
        node = New TreeNode("Inventory Definitions")
        node.ImageIndex = 1
        trvPro.Nodes.Item(0).Nodes.Add(node)

        xmlNodeList = XmlUtil.getNodesByTagName(xmlDoc, "Item")
        For Each xmlNode In xmlNodeList
            tempStr = xmlNode.FirstChild.Value.Trim()
            node = New TreeNode(tempStr)
            trvPro.Nodes.Item(0).Nodes(1).Nodes.Add(node)
        Next

        'Add Raw Inventory Node
        node = New TreeNode("Raw Inventory")
        node.ImageIndex = 1
        trvPro.Nodes.Item(0).Nodes.Add(node)

        trvPro.EndUpdate()
        trvPro.ExpandAll()

    End Sub

#Region "Handling Assumptino nodes events"
    Private Sub trvPro_AfterSelect(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.TreeViewEventArgs) _
            Handles trvPro.AfterSelect
        Try
            'Reset the editAsumEvent
            editAsumEvent = Nothing

            Dim selectedNode As TreeNode
            selectedNode = trvPro.SelectedNode
            Dim tempPath As String

            ' FullPath joins the captions from the root down with the default separator. For
            ' example, root, Assumptions, a category and a leaf split into four parts.
            tempPath = selectedNode.FullPath.Trim()
            Dim delimStr As String = "\"
            Dim delimiters() As Char = delimStr.ToCharArray()
            Dim splitPath() As String = tempPath.Split(delimiters)
            Dim pathLength As Integer = splitPath.Length

            ' Three parts means the node sits two levels below the root: either an assumption
            ' category or an item under Inventory Definitions. Item nodes take their own caption
            ' as the table name.
            If pathLength = 3 Then
                Dim tempNode As TreeNode
                Dim parentNodeText As String
                tempNode = selectedNode.Parent
                parentNodeText = tempNode.Text.Trim()

                'If the parent node of the selected node is the category node
                If parentNodeText = "Assumptions" Then
                    findCategoryTblName(selectedNode.Text.Trim, tblName)
                    ' Category and inventory events always use key 1.
                    editAsumEvent = New EditEvent(tblName, 1)
                Else
                    editAsumEvent = New EditEvent(selectedNode.Text.Trim, 1)
                End If
            ElseIf pathLength = 4 Then
                'If the Assumption node
                'Get the id by searching in the xmlDoc
                'And pass the tblName and id into editAsumEvent constructor
                Dim grandParentNodeText As String
                Dim parentNode As String
                grandParentNodeText = selectedNode.Parent.Parent.Text.Trim()
                parentNode = selectedNode.Parent.Text.Trim()


                ' Only leaves under an assumption category get an event; a four-part path under
                ' another branch leaves the event as Nothing.
                If (grandParentNodeText = "Assumptions") Then
                    findAssumptionTblName(parentNode, tblName)
                    keyId = findNodeKeyId(selectedNode)
                    editAsumEvent = New EditEvent(tblName, keyId)
                End If
            Else
                'If the Inventory Definition node
                editAsumEvent = Nothing
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub trvPro_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles trvPro.DoubleClick
        ' The event may be Nothing (root, group nodes, Raw Inventory), so handlers must allow for
        ' that.
        RaiseEvent EditItemEvent(sender, editAsumEvent)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click

        'Expand Menu Item

        trvPro.ExpandAll()

    End Sub

    Private Sub mnuCollapse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCollapse.Click
        'Collapse Menu Item
        trvPro.CollapseAll()

    End Sub
#End Region

    Public Event hasFocus()
    ''' <summary>
    ''' hasFocus is raised when the mouse enters the tree, whether or not the tree actually gets
    ''' keyboard focus.
    ''' </summary>
    Private Sub trvPro_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvPro.MouseEnter
        RaiseEvent hasFocus()
    End Sub

End Class
