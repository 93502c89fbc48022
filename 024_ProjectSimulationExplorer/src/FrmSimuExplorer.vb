#Region "Imports"

Imports StringUtilities
Imports DbXmlUtilities

#End Region

Public Class FrmSimuExplorer
    Inherits FrmExp

    ' declare events
    Public Event EditItemEvent(ByVal sender As Object, ByVal e As EditEvent)

    ' declare an object EditEvent
    Private editAsumEvent As EditEvent


#Region "Constructors/Load"

    ''' <summary>
    ''' Constructor for the Simulation tree on the left
    ''' </summary>
    ''' <param name="projFilePath">Path to a cbmproj file</param>
    ''' <remarks></remarks>
    Public Sub New(Optional ByVal projFilePath As String = _
                   "C:\Global.cbmproj")
        ' The UI culture is set before InitializeComponent so the ResourceManager lookups there
        ' pick up the localized resources.
        Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci

        'initialize controls and variables
        InitializeComponent()

        ' If the file is missing, no XML is loaded and the tree stays empty. Later selections then
        ' see an empty tree.
        If IO.File.Exists(projFilePath) Then
            cbmProjPath = projFilePath
            MyBase.loadCbmProjXml()

            'add database path.
            ' database name is treated completely differently than the project dir and name
            cbmProj = cbmProj + MyBase.inputDBName()
            ' Add the simulation tree
            buildSimulationTree()
            '******************** end database name ************************

            'Alter the title of the window
            Me.Text = "Simulation Explorer"
        Else
            MessageBox.Show(GetStringResource("NoProjectFile"), _
            GetStringResource("FileNotFoundTiltle"), _
            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

    End Sub

#End Region

#Region "Simulation Tree"

    Private Sub buildSimulationTree()
        ' start with an empty tree
        Me.trvSim.Nodes.Clear()
        ' Updates are batched until EndUpdate. An exception outside the per-simulation Try would
        ' skip EndUpdate.
        trvSim.BeginUpdate()

        ' hard code some stuff
        ' add the root node for this project
        Dim rootNode As New TreeNode(Me.cbmProj)
        ' The indexes point into simImages: 0 root, 5 Simulations, 1 simulation, 2 stands or runs
        ' folder. Entry and options nodes set none, so they use the tree's ImageIndex.
        rootNode.ImageIndex = 0
        Me.trvSim.Nodes.Add(rootNode)

        ' create the top node 
        Dim simtreeTop As New TreeNode("Simulations")
        simtreeTop.ImageIndex = 5
        ' assume the simulations folder is first in the list
        Me.trvSim.Nodes(0).Nodes.Add(simtreeTop)

        ' create a list of all the simulations
        Dim simList As Xml.XmlNodeList = Nothing
        simList = XmlUtil.getNodesByTagName(xmlDoc, _
        "Simulation_Assumption")
        ' create some nodes to hold the temp information
        Dim simNode As Xml.XmlNode = Nothing
        Dim standRefNode As Xml.XmlNode = Nothing
        Dim runRefNode As Xml.XmlNode = Nothing
        Dim tblStands As Xml.XmlNode
        Dim tblRuns As Xml.XmlNode

        Dim simName As String
        Dim simNameNode As TreeNode = Nothing
        Dim simFolderNode As TreeNode = Nothing
        Dim standSectionNode As TreeNode = Nothing
        Dim runSectionNode As TreeNode = Nothing
        Dim standNodes As Xml.XmlNodeList = Nothing
        Dim runNodes As Xml.XmlNodeList = Nothing
        Dim standNode As Xml.XmlNode = Nothing
        Dim runNode As Xml.XmlNode = Nothing
        Dim standNo As Integer = Nothing
        Dim runNo As Integer = Nothing

        Dim stand_OptionsNode As TreeNode = Nothing
        Dim run_OptionsNode As TreeNode = Nothing

        Dim standRef As Integer
        Dim runRef As Integer

        Dim ex As Exception
        ' The Try covers one simulation. On a failure, nodes already added for it stay in the
        ' tree. For example, a missing stand reference leaves a stands folder with no children and
        ' no runs folder. The loop then goes on to the next simulation.
        For Each simNode In simList
            Try

                ' Build a simulation folder
                ' create the node for the simulation and
                ' add it to the simulations folder

                simName = simNode.ChildNodes(0).Value.Trim
                simNameNode = New TreeNode(simName)
                simNameNode.ImageIndex = 1
                simtreeTop.Nodes.Add(simNameNode)

                ' create the stands folder
                simFolderNode = New TreeNode(simNode.ChildNodes(1).InnerText.Trim)
                simFolderNode.ImageIndex = 2
                simNameNode.Nodes.Add(simFolderNode)
                ' Move to the stand section from the simulation node
                standRef = CInt(simNode.ChildNodes(1).Attributes(0).Value)
                ' create the tblStands node
                tblStands = xmlDoc.SelectSingleNode("/CBM/Stands")
                ' Find the stand section
                standRefNode = XmlUtil.getNodeByTypeAndKey(tblStands, _
                    standRef)
                ' move to the stands
                standNodes = standRefNode.ChildNodes
                ' skip the node for this stand because we already have it
                For standNo = 1 To standNodes.Count - 2
                    ' Children 0 and Count-1 are never listed. With fewer than three children the
                    ' loop body never runs, and only the options node is added.
                    standNode = standNodes(standNo)
                    standSectionNode = New TreeNode(standNode.InnerText.Trim)
                    simFolderNode.Nodes.Add(standSectionNode)
                Next standNo
                ' create the Stand_Options after the stand list is completed
                stand_OptionsNode = New TreeNode("Stand Options")
                simFolderNode.Nodes.Add(stand_OptionsNode)

                ' create the runsNode
                simFolderNode = New TreeNode(simNode.ChildNodes(2).InnerText.Trim)
                simFolderNode.ImageIndex = 2
                simNameNode.Nodes.Add(simFolderNode)
                ' Move to the run section from the simulation node
                runRef = CInt(simNode.ChildNodes(2).Attributes(0).Value)
                ' create the tblRuns node
                tblRuns = xmlDoc.SelectSingleNode("/CBM/Runs")
                ' Find the run section
                runRefNode = XmlUtil.getNodeByTypeAndKey(tblRuns, _
                    runRef)
                ' move to the runs
                runNodes = runRefNode.ChildNodes
                ' skip the node for this run because we already have it
                For runNo = 1 To runNodes.Count - 2
                    ' Runs use the same bounds as stands: the first and last children are skipped.
                    runNode = runNodes(runNo)
                    runSectionNode = New TreeNode(runNode.InnerText.Trim)
                    simFolderNode.Nodes.Add(runSectionNode)
                Next runNo
                ' create the Run_Options after the runs are completed
                run_OptionsNode = New TreeNode("Run Options")
                simFolderNode.Nodes.Add(run_OptionsNode)

            Catch ex
            End Try
        Next simNode

        ' end updating this tree
        trvSim.EndUpdate()
        trvSim.ExpandAll()

    End Sub

    Private Sub trvSim_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles trvSim.AfterSelect
        'Sets the tblName private variable, so that we can get at the data 
        'when the user "doubleclicks" on a node.
        Try
            ' null out the edit item
            editAsumEvent = Nothing

            ' find the selected node and which kind of node it is
            Dim selNode As TreeNode = trvSim.SelectedNode
            ' FullPath joins node texts with the tree's PathSeparator, a backslash by default. A
            ' backslash inside any node text, including the root's project and database text, adds
            ' levels and shifts the mapping below.
            Dim selPath As String = selNode.FullPath.Trim
            Dim pathNames As String() = selPath.Split("\")
            ' The levels follow the tree buildSimulationTree makes: root 1, "Simulations" 2,
            ' simulation 3, stands or runs folder 4, entry 5. For example,
            ' "Proj\Simulations\SimA\Stands\S1" gives 5.
            Dim pathLevels As Integer = pathNames.Length

            ' Set the appropriate table name
            ' check for simulation project
            If pathLevels = 3 Then
                tblName = DbXmlUtilities.DBName.TBL_SIMULATION_INPUT
                ' check for simulation entry
            ElseIf pathLevels = 4 Then
                'Run string is automatically updated by name of simulation
                If selNode.Index = 0 Then
                    tblName = DbXmlUtilities.DBName.TBL_STAND_INPUT
                ElseIf selNode.Index = 1 Then
                    tblName = DbXmlUtilities.DBName.TBL_RUN_INPUT
                End If
                ' check for individual runs
            ElseIf pathLevels = 5 Then
                Dim runIndex As Integer = selNode.Index
                ' Parent.Index 0 is the stands folder. Index counts listed entries first, then the
                ' options node, so with 3 listed stands "Stand Options" has index 3.
                If selNode.Parent.Index = 0 Then
                    Select Case runIndex
                        Case 0
                            tblName = DBName.TBL_RUN_GROWTH_SCENARIO
                        Case 1
                            tblName = DBName.TBL_RUN_CLIMATE_SCENARIO
                        Case 2
                            tblName = DBName.TBL_RUN_BIO_CONV_SCENARIO
                        Case 3
                            tblName = DBName.TBL_RUN_BIO_TURN_SCENARIO
                        Case 4
                            tblName = DBName.TBL_RUN_DOM_TURN_SCENARIO
                        Case 5
                            tblName = DBName.TBL_RUN_DM_SCENARIO
                        Case Else

                    End Select
                Else
                    ' The runs folder uses the same tables as the branch above, shifted down one
                    ' slot, with the disturbance table at index 0.
                    Select Case runIndex
                        Case 0
                            tblName = DBName.TBL_RUN_DIST_MAN_SCENARIO
                        Case 1
                            tblName = DBName.TBL_RUN_GROWTH_SCENARIO
                        Case 2
                            tblName = DBName.TBL_RUN_CLIMATE_SCENARIO
                        Case 3
                            tblName = DBName.TBL_RUN_BIO_CONV_SCENARIO
                        Case 4
                            tblName = DBName.TBL_RUN_BIO_TURN_SCENARIO
                        Case 5
                            tblName = DBName.TBL_RUN_DOM_TURN_SCENARIO
                        Case 6
                            tblName = DBName.TBL_RUN_DM_SCENARIO
                    End Select
                End If
            Else
                editAsumEvent = Nothing
            End If

            ' This runs only for a level and index matched above. Levels 1 and 2, or an unmatched
            ' index, leave the edit item empty.
            If pathLevels = 3 OrElse (pathLevels = 4 AndAlso selNode.Index <= 1) OrElse _
                (pathLevels = 5 AndAlso selNode.Index <= If(selNode.Parent.Index = 0, 5, 6)) Then
                editAsumEvent = New EditEvent(tblName, 1)
            End If
        Catch ex As Exception
            'This usually happens when the tree is being destroyed
            ' in this control.
        End Try
    End Sub

    Private Sub trvSim_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvSim.DoubleClick
        'When this happens, the data grid in the form to the right 
        'will be populated with data from the node selected on the treeview.
        RaiseEvent EditItemEvent(sender, editAsumEvent)
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles MenuItem2.Click
        'Expand the tree to show all the data.
        trvSim.ExpandAll()
    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, _
            ByVal e As System.EventArgs) Handles MenuItem3.Click
        'Collapse the tree.
        trvSim.CollapseAll()
    End Sub

    Public Event hasFocus()
    ''' <summary>
    ''' This is raised on mouse entry only. Keyboard focus is not changed here.
    ''' </summary>
    Private Sub trvSim_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles trvSim.MouseEnter
        RaiseEvent hasFocus()
    End Sub

#End Region

End Class
