Imports System.IO
Imports [Global]
Imports Logger.Log
Imports Logger.EnumModule


''' <summary>
''' ProjectManagerForm
''' 
''' Form that gives the user choices in the AI screen.
''' </summary>
Public Class frmProjectManager
    '################################################################################
    '################# Declarations for UI controls #################################

    Public HeightWithoutFindMoreProjects As Integer = -1
    ''' <summary>
    ''' Both heights stay -1 until InitializeGUI sets them, so the view toggle must not run before
    ''' that.
    ''' </summary>
    Public HeightWithFindMoreProjects As Integer = -1

    ''' <summary>
    ''' Cleared while InitializeGUI sets the height and raises ProjectManagerHeightChanged, then set
    ''' back to True.
    ''' </summary>
    Public EnableSizeChangeEvent As Boolean = False
    '################################################################################
    '################# Declarations for dealing with projects #######################
    Private _projRoot As String
    ''' <summary>
    ''' Holds the folders of recently opened projects, one per recent entry, so the same folder can
    ''' appear more than once.
    ''' </summary>
    Private _listOfProjRoots As ArrayList
    ''' <summary>
    ''' Stays Nothing until a path passes IsCBMArchiveIndexDB. Until then LoadProjectsFromAI leaves
    ''' all three lists empty.
    ''' </summary>
    Private _aiDB As ArchiveIndexDB
    Private _stillInitializing As Boolean
    ''' <summary>
    ''' Nothing until one of the three lists first gets focus. cmuDelete_Activate does nothing while
    ''' it is Nothing.
    ''' </summary>
    Private _lastBoxClicked As ListBox
    '################################################################################
    '################# Events that trigger project manager events ###################
    Public Event Open(ByVal FullPathnNameToProjectFile As String)
    Public Event NewProject()
    Public Event HideProjectManager()
    Public Event ProjectManagerHeightChanged(ByVal yHeight As Integer)
    '################################################################################

    '***************************************************************************
    ' Declarations for strings to be used in tooltips
    Dim TTTtxtAIPathnName As String = StringUtilities.GetStringResource("ToolTipForAIDBTextbox")
    Dim TTTPathFinder As String = StringUtilities.GetStringResource("ToolTipForProjectPathTextBox")
    Dim TTTbtnBrowseProj As String = StringUtilities.GetStringResource("ToolTipForProjectBrowserButton")
    Dim TTTbtnBrowseAI As String = StringUtilities.GetStringResource("ToolTipForAIDBBrowserButton")
    Dim TTTlstConnected As String = StringUtilities.GetStringResource("TooltipForConnectedPRojects")
    Dim TTTlstDisconnected As String = StringUtilities.GetStringResource("TooltipForDisconnectedProjects")
    Dim TTTlstInvalids As String = StringUtilities.GetStringResource("TooltipForInvalidProjects")
    Dim TTTbtnNew As String = StringUtilities.GetStringResource("ttNewButton")
    Dim TTTbtnOpen As String = StringUtilities.GetStringResource("ttOpenButton")
    Dim TTTbtnDelete As String = StringUtilities.GetStringResource("ttDeleteButton")
    Dim TTTbtnMove As String = StringUtilities.GetStringResource("ttMoveButton")
    Dim TTTbtnCopy As String = StringUtilities.GetStringResource("ttCopyButton")
    Dim TTTbtnRename As String = StringUtilities.GetStringResource("ttRenameButton")
    Dim TTTbtnConnect As String = StringUtilities.GetStringResource("ttConnectButton")
    Dim TTTbtnDisconnect As String = StringUtilities.GetStringResource("ttDisconnectButton")
    Dim TTTtxtInputDBInfo As String
    Dim TTTcmbSim As String
    Dim TTTtxtStaindInit As String
    Dim TTTtxtCBMRun As String
    Dim TTTlstRRDB As String
    Dim TTTlblConnected As String
    Dim TTTlblDisconnected As String

    '***************************************************************************


    Public Sub New()
        ' This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci 'Sets CultureInfo of currently excecuting thread
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' Set before anything fills cmbProjPath, so its SelectedValueChanged handler loads no
            ' folder while setup runs. txtArchiveIndexPathnName_TextChanged is not guarded by this
            ' flag.
            _stillInitializing = True
            ' Assigning Text raises TextChanged, which checks the file, saves it to the options,
            ' opens the archive index database and fills the three lists, all before the
            ' constructor goes on.
            txtArchiveIndexPathnName.Text = System.IO.Path.Combine( _
                                Options.getInstance(Options.getInstance("", True).ProjectFile, True).AiDbPath, _
                                Options.getInstance(Options.getInstance("", True).ProjectFile, True).AiDbFileName)
            ' Must be filled before InitializeGUI, because LoadComboPath walks this list to seed
            ' the folder combo.
            _listOfProjRoots = GetListOfRecentlyOpenProjects()
            Me.InitializeGUI()
            _stillInitializing = False

        Catch ex As Exception
            ' The control is still created but may be only partly set up. If the failure came
            ' before the flag was cleared, _stillInitializing stays True and the folder combo
            ' loads nothing.
            MessageBox.Show("The following error occured: " + ex.ToString)
        End Try

    End Sub

    Private Sub txtArchiveIndexPathnName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtArchiveIndexPathnName.TextChanged
        Me.Cursor = Cursors.WaitCursor
        ' An empty or missing path is replaced by the saved options path. Reassigning Text
        ' re-enters this handler only when the saved path differs from the current text, since an
        ' unchanged Text raises no TextChanged.
        If Not txtArchiveIndexPathnName Is Nothing AndAlso _
           Not txtArchiveIndexPathnName.Text.Trim = "" AndAlso _
           IO.File.Exists(txtArchiveIndexPathnName.Text.Trim) Then
            If ArchiveIndexDB.IsCBMArchiveIndexDB(txtArchiveIndexPathnName.Text) Then
                ' The options are saved before the database is opened, so a file that passes
                ' IsCBMArchiveIndexDB becomes the stored default at this point.
                Options.getInstance("", True).ArchiveIndexDbPath = IO.Path.GetDirectoryName(txtArchiveIndexPathnName.Text)
                Options.getInstance("", True).ArchiveIndexDbFileName = IO.Path.GetFileName(txtArchiveIndexPathnName.Text)
                Options.getInstance("", True).save()
                _aiDB = New ArchiveIndexDB(txtArchiveIndexPathnName.Text)
                'Set connected label tool tip to be the archive index database name
                TTTlblConnected = txtArchiveIndexPathnName.Text
                TTTlblDisconnected = txtArchiveIndexPathnName.Text
                LoadProjectsFromAI()
                'Enable the grbProjRoot Group.
                grbProjRoot.Enabled = True
            Else
                ' Reverting to the saved path re-enters this handler whenever that path differs
                ' from the rejected text.
                txtArchiveIndexPathnName.Text = IO.Path.Combine(Options.getInstance("", True).ArchiveIndexDbPath, Options.getInstance("", True).ArchiveIndexDbFileName)
                grbProjRoot.Enabled = False
                MsgBox(StringUtilities.GetStringResource("NotAnArchiveIndexDB"), MsgBoxStyle.Exclamation, _
                    StringUtilities.GetStringResource("NotAnArchiveIndexDBTitle"))
            End If
        Else
            grbProjRoot.Enabled = False
            txtArchiveIndexPathnName.Text = IO.Path.Combine(Options.getInstance("", True).ArchiveIndexDbPath, Options.getInstance("", True).ArchiveIndexDbFileName)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmbProjPath_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbProjPath.SelectedValueChanged
        If Not _stillInitializing Then
            Me.Cursor = Cursors.WaitCursor
            If Not cmbProjPath.SelectedItem Is Nothing AndAlso _
                Not cmbProjPath.SelectedItem.ToString Is Nothing AndAlso _
                cmbProjPath.SelectedItem.ToString = StringUtilities.GetStringResource("PM_SearchTextForCombobox") Then
                btnBrowseProjRoot_Click(Nothing, Nothing)
            ElseIf Not cmbProjPath.SelectedItem Is Nothing AndAlso _
                Directory.Exists(cmbProjPath.SelectedItem.ToString) Then
                _projRoot = cmbProjPath.SelectedItem.ToString
                LoadProjectsUnderSelectedDir()
            End If
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub llblAdvanceViewToggle_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles llblAdvanceViewToggle.LinkClicked
        ' The current mode is read from the link text, so that text must always come from the same
        ' resources.
        If llblAdvanceViewToggle.Text = StringUtilities.GetStringResource("PM_ShowAdvanceView") Then
            pnlProjects.Visible = True
            llblAdvanceViewToggle.Text = StringUtilities.GetStringResource("PM_HideAdvanceView")
            Me.Height = Me.HeightWithFindMoreProjects
            ' Raised so the host can resize itself to match.
            RaiseEvent ProjectManagerHeightChanged(Me.HeightWithFindMoreProjects)
        Else
            pnlProjects.Visible = False
            llblAdvanceViewToggle.Text = StringUtilities.GetStringResource("PM_ShowAdvanceView")
            Me.Height = Me.HeightWithoutFindMoreProjects
            RaiseEvent ProjectManagerHeightChanged(Me.HeightWithoutFindMoreProjects)
        End If
    End Sub

    'Added this function to simply work around frmProjMgr
    'not raising resize events.
    Private Sub me_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
    End Sub

    ''' <summary>
    ''' Event handler for selected item changed in connected projects list box.
    ''' Updates the enabled commands and, if an item is selected, handles that
    ''' item as the currently selected project.
    ''' </summary>
    Private Sub lstConnecteds_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConnecteds.SelectedIndexChanged
        ' Buttons are refreshed before the details. With several items selected, only
        ' SelectedItem, the first, is shown.
        EnableEnableables()
        If Not lstConnecteds.SelectedItems Is Nothing AndAlso _
           lstConnecteds.SelectedItems.Count > 0 Then
            DisplaySelectedProjInfo(CType(lstConnecteds.SelectedItem, Project))
        End If
    End Sub

    ''' <summary>
    ''' Event handler for selected item changed in disconnected projects list box.
    ''' Updates the enabled commands and, if an item is selected, handles that
    ''' item as the currently selected project.
    ''' </summary>
    Private Sub lstDisconnecteds_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDisconnecteds.SelectedIndexChanged
        EnableEnableables()
        If Not lstDisconnecteds.SelectedItems Is Nothing AndAlso _
           lstDisconnecteds.SelectedItems.Count > 0 Then
            DisplaySelectedProjInfo(CType(lstDisconnecteds.SelectedItem, Project))
        End If
    End Sub

    ''' <summary>
    ''' Event handler for selected item changed in invalid projects list box.
    ''' Updates the enabled commands and, if an item is selected, handles that
    ''' item as the currently selected project.
    ''' </summary>
    Private Sub lstInvalids_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstInvalids.SelectedIndexChanged
        EnableEnableables()
        If Not lstInvalids.SelectedItems Is Nothing AndAlso _
           lstInvalids.SelectedItems.Count > 0 Then
            DisplaySelectedProjInfo(CType(lstInvalids.SelectedItem, Project))
        End If
    End Sub

    Private Sub lstConnecteds_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConnecteds.LostFocus
        ' Button states depend on which list has focus, so they are recomputed when a list loses
        ' focus as well as when it gains it.
        EnableEnableables()
    End Sub

    Private Sub lstDisconnecteds_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDisconnecteds.LostFocus
        EnableEnableables()
    End Sub

    Private Sub lstInvalids_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstInvalids.LostFocus
        EnableEnableables()
    End Sub

    ''' <summary>
    ''' Event handler for selected item box in FindMoreProjects group box.
    ''' When this event is triggered, set the _lastBoxClicked variable to this lstbox
    ''' </summary>
    Private Sub lstConnecteds_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstConnecteds.GotFocus
        ' Delete acts on the list recorded here, so the last list to receive focus decides which
        ' selection is deleted.
        _lastBoxClicked = lstConnecteds
        EnableEnableables()
    End Sub

    ''' <summary>
    ''' Event handler for selected item box in FindMoreProjects group box.
    ''' When this event is triggered, set the _lastBoxClicked variable to this lstbox
    ''' </summary>
    Private Sub lstDisconnecteds_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstDisconnecteds.GotFocus
        _lastBoxClicked = lstDisconnecteds
        EnableEnableables()
    End Sub

    ''' <summary>
    ''' Event handler for selected item box in FindMoreProjects group box.
    ''' When this event is triggered, set the _lastBoxClicked variable to this lstbox
    ''' </summary>
    Private Sub lstInvalids_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstInvalids.GotFocus
        _lastBoxClicked = lstInvalids
        EnableEnableables()
    End Sub

    ''' <summary>
    ''' Event handler for mouse down for list boxes.  Checks if right mouse
    ''' click occured.  If so, sets the current selected item as a project so
    ''' context menu can operate on it
    ''' </summary>
    Private Sub lstConnecteds_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstConnecteds.MouseDown
        ' Right-click collapses the selection to the item under the pointer before focus moves, so
        ' the GotFocus refresh sees the new selection.
        SelectOnRightClick(lstConnecteds, e)
        lstConnecteds.Focus()
        'Double Click
        If e.Clicks = 2 Then
            ' e.Clicks = 2 on MouseDown marks the double-click. cmuOpen_Activate reads only the
            ' selection, so Nothing is passed as its arguments.
            cmuOpen_Activate(sender, Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Event handler for mouse down for list boxes.  Checks if right mouse
    ''' click occured.  If so, sets the current selected item as a project so
    ''' context menu can operate on it
    ''' </summary>
    Private Sub lstDisconnecteds_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstDisconnecteds.MouseDown
        Me.Cursor = Cursors.WaitCursor
        SelectOnRightClick(lstDisconnecteds, e)
        lstDisconnecteds.Focus()
        'Double Click
        If e.Clicks = 2 Then
            ' Double-click runs the full connect command, which also connects whatever is selected
            ' in the connected list.
            cmuConnect_Activate(sender, e)
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Event handler for mouse down for list boxes.  Checks if right mouse
    ''' click occured.  If so, sets the current selected item as a project so
    ''' context menu can operate on it
    ''' </summary>
    Private Sub lstInvalids_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstInvalids.MouseDown
        SelectOnRightClick(lstInvalids, e)
        lstInvalids.Focus()
        'Double Click
        If e.Clicks = 2 Then

            Dim selectedInvalidProjects As New ArrayList
            Dim proj As Project

            For Each proj In lstInvalids.SelectedItems
                selectedInvalidProjects.Add(proj)
            Next proj

            ' Double-click connects every selected invalid project and moves it to the connected
            ' list.
            PerformOperation(ProjectOperators.ProjectOperationType.Connect, lstInvalids, lstConnecteds, selectedInvalidProjects)

        End If
    End Sub

    ''' <summary>
    ''' Event handler for button that presents OpenFileDialog for user to
    ''' select a path to a new archive index db
    ''' </summary>
    Private Sub btnBrowseArchiveIndexPathnName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseArchiveIndexPathnName.Click
        Dim ofd As New OpenFileDialog
        ofd.Title = StringUtilities.GetStringResource("PM_BrowseToAIDB")
        ofd.DefaultExt = ".mdb"
        ofd.Filter = "Access DB|*.mdb|All|*.*"
        If ofd.ShowDialog() = DialogResult.OK Then
            If Not ofd.FileName Is Nothing AndAlso _
               Not ofd.FileName.Trim = "" Then
                ' Assigning the text triggers the database check and list reload in TextChanged.
                Me.txtArchiveIndexPathnName.Text = ofd.FileName
            End If
        End If
    End Sub

    ''' <summary>
    ''' Event handler for button that presents FolderBrowserDialog for user
    ''' to select the directory that contains CBM Projects that user wants
    ''' to add to the Project Manager.
    ''' </summary>
    Private Sub btnBrowseProjRoot_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseProjRoot.Click
        Dim folderBrowser As New FolderBrowserDialog
        folderBrowser.Description = StringUtilities.GetStringResource("DirBrowserSelectpathToProject")
        ' When no folder entries exist, item 0 is the search entry text, which then becomes the
        ' starting path.
        If Not cmbProjPath.Items Is Nothing AndAlso _
          cmbProjPath.Items.Count > 0 AndAlso _
          Not cmbProjPath.Items.Item(0).ToString Is Nothing Then
            folderBrowser.SelectedPath = cmbProjPath.Items.Item(0).ToString
        End If
        If folderBrowser.ShowDialog() = DialogResult.OK Then
            ' AddPathToComboBox selects the folder, and that selection triggers the project
            ' search.
            AddPathToComboBox(folderBrowser.SelectedPath)
        End If
    End Sub

    Private Sub btnNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNew.Click
        cmuNew_Activate(sender, e)
    End Sub

    Private Sub btnOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpen.Click
        cmuOpen_Activate(sender, e)
    End Sub

    Private Sub btnDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        cmuDelete_Activate(sender, e)
    End Sub

    Private Sub btnMove_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMove.Click
        cmuRelocate_Activate(sender, e)
    End Sub

    Private Sub btnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCopy.Click
        cmuCopy_Activate(sender, e)
    End Sub

    Private Sub btnRename_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRename.Click
        cmuRename_Activate(sender, e)
    End Sub

    Private Sub btnConnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnConnect.Click
        cmuConnect_Activate(sender, e)
    End Sub

    Private Sub btnDisconnect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDisconnect.Click
        cmuDisconnect_Activate(sender, e)
    End Sub

    ''' <summary>
    ''' Event handler for pop out menu when New item is selected.
    ''' Raises the events that hide the project manager and start a new project.
    ''' </summary>
    Private Sub cmuNew_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuNew.Activate
        ' Handlers run synchronously, so the reload afterwards sees any project the NewProject
        ' handler recorded.
        RaiseEvent HideProjectManager()
        RaiseEvent NewProject()
        LoadProjectsFromAI()
    End Sub

    ''' <summary>
    ''' Event handler for pop out menu when open is selected.  Opens the
    ''' selected connected project.  If selected project is not valid, the
    ''' user is asked to connect the project before it is opened.
    ''' </summary>
    Private Sub cmuOpen_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuOpen.Activate
        If Not lstConnecteds.SelectedItems Is Nothing AndAlso _
            lstConnecteds.SelectedItems.Count = 1 Then
            ' Raised before the validity check, so the manager stays hidden when the user declines
            ' the connect prompt or connecting throws.
            RaiseEvent HideProjectManager()
            Dim proj As Project = CType(lstConnecteds.SelectedItem, Project)
            If Not proj.IsValid Then
                Try
                    If MsgBox(StringUtilities.GetStringResource("ProjectNotConnected"), MsgBoxStyle.YesNo, StringUtilities.GetStringResource("ProjectNotConnectedTitle")) = MsgBoxResult.Yes Then
                        cmuConnect_Activate(sender, e)
                        Dim selectedInvalidProjects As New ArrayList
                        selectedInvalidProjects.Add(proj)
                        PerformOperation(ProjectOperators.ProjectOperationType.Connect, lstConnecteds, lstConnecteds, selectedInvalidProjects)
                    Else
                        Exit Sub
                    End If
                Catch ex As Exception
                    MsgBox(StringUtilities.GetStringResource("CannotOpenInvalidProject"), MsgBoxStyle.Exclamation, StringUtilities.GetStringResource("CannotOpenInvalidProjectTitle"))
                    Exit Sub
                End Try
            End If
            ' Reached only when exactly one connected project is selected and it was valid, or the
            ' connect steps did not throw.
            RaiseEvent Open(proj.CBMProjFilePathnName)
        End If
    End Sub

    ''' <summary>
    ''' Event handler for pop out menu when rename is selected.  If only
    ''' one connected project is selected, the project is renamed.
    ''' </summary>
    Private Sub cmuRename_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuRename.Activate
        Me.Cursor = Cursors.WaitCursor
        If Not lstConnecteds.SelectedItems Is Nothing AndAlso _
           lstConnecteds.SelectedItems.Count = 1 Then
            Try
                Dim proj As Project = CType(lstConnecteds.SelectedItem, Project)
                If Not proj.IsValid Then
                    ' An invalid project is connected first; that call's return value is not used.
                    ProjectOperators.PerformOperation(proj, ProjectOperators.ProjectOperationType.Connect, "", Nothing)
                End If
                ' A Nothing result leaves the list unchanged.
                Dim renamedProj As Project = ProjectOperators.PerformOperation(proj, ProjectOperators.ProjectOperationType.Rename, "", Nothing)
                If Not renamedProj Is Nothing Then
                    ' The renamed project replaces the old entry and goes to the end of the list.
                    lstConnecteds.Items.Remove(lstConnecteds.SelectedItem)
                    lstConnecteds.Items.Add(renamedProj)
                End If
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Event handler for option in context menu that moves projects.  If
    ''' selected project is not connected, it connects it then moves it.
    ''' </summary>
    Private Sub cmuRelocate_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuRelocate.Activate
        Me.Cursor = Cursors.WaitCursor
        If Not lstConnecteds.SelectedItems Is Nothing AndAlso _
           lstConnecteds.SelectedItems.Count = 1 Then
            Dim proj As Project = CType(lstConnecteds.SelectedItem, Project)
            If Not proj.IsValid Then
                ProjectOperators.PerformOperation(proj, ProjectOperators.ProjectOperationType.Connect, "", Nothing)
            End If
            Dim title, labeltext, labeltext1, labeltext2 As String
            title = StringUtilities.GetStringResource("PM_RelocateProjectTitle")
            labeltext = StringUtilities.GetStringResource("PM_RelocateProjectLabel")
            labeltext1 = StringUtilities.GetStringResource("PM_RelocateProjectFromLabel")
            labeltext2 = StringUtilities.GetStringResource("PM_RelocateProjectToLabel")
            Dim fcp As New frmCopy(proj.CBMProjFilePathnName, title, labeltext, labeltext1, labeltext2)
            If fcp.ShowDialog = DialogResult.OK AndAlso _
                Not fcp.txtTo.Text Is Nothing AndAlso _
                Not fcp.txtTo.Text.Trim = "" Then
                Dim dir As String = fcp.txtTo.Text
                Dim relocatedProj As Project = ProjectOperators.PerformOperation(proj, ProjectOperators.ProjectOperationType.Relocate, dir, _aiDB)
                ' The relocated project replaces the old entry and goes to the end of the list. A
                ' Nothing result (the copy failed and showed its error) leaves the list unchanged.
                If Not relocatedProj Is Nothing Then
                    lstConnecteds.Items.Remove(lstConnecteds.SelectedItem)
                    lstConnecteds.Items.Add(relocatedProj)
                End If
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Event handler for context menu option that copies projects.  If
    ''' selected project is not connected, it connects it then copies it.
    ''' Copied project is connected.
    ''' </summary>
    Private Sub cmuCopy_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuCopyTo.Activate
        Me.Cursor = Cursors.WaitCursor
        ' Several selected projects pass this check, but only SelectedItem, the first selected, is
        ' copied.
        If Not lstConnecteds.SelectedItems Is Nothing AndAlso _
           lstConnecteds.SelectedItems.Count > 0 Then
            Dim proj As Project = CType(lstConnecteds.SelectedItem, Project)
            If Not proj.IsValid Then
                ProjectOperators.PerformOperation(proj, ProjectOperators.ProjectOperationType.Connect, "", Nothing)
            End If
            Dim title, label, labeltext1, labeltext2 As String
            title = StringUtilities.GetStringResource("PM_CopyProjectToTitle")
            label = StringUtilities.GetStringResource("PM_CopyProjectLabel")
            labeltext1 = StringUtilities.GetStringResource("PM_CopyProjectFromLabel")
            labeltext2 = StringUtilities.GetStringResource("PM_CopyProjectToLabel")
            Dim fcp As New frmCopy _
            (CType(lstConnecteds.SelectedItem, Project).CBMProjFilePathnName, title, label, labeltext1, labeltext2)
            If fcp.ShowDialog() = DialogResult.OK AndAlso _
               Not fcp.txtTo.Text Is Nothing AndAlso _
               Not fcp.txtTo.Text.Trim = "" Then
                Dim dir As String = fcp.txtTo.Text
                Dim copiedProj As Project = ProjectOperators.PerformOperation(CType(lstConnecteds.SelectedItem, Project), ProjectOperators.ProjectOperationType.Copy, dir, _aiDB)
                ' The source stays in the list and the copy, unless it failed, is appended.
                If Not copiedProj Is Nothing Then lstConnecteds.Items.Add(copiedProj)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Event handler for option in context menu that deletes project.
    ''' Given warning before confirming deletion.  Connected and
    ''' disconnected projects can be deleted.  If a project is disconnected,
    ''' it is deleted without connecting it.
    ''' </summary>
    Private Sub cmuDelete_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuDelete.Activate
        Me.Cursor = Cursors.WaitCursor
        ' AndAlso skips the confirmation entirely while no list has had focus.
        If _lastBoxClicked IsNot Nothing AndAlso _
           MsgBox(StringUtilities.GetStringResource("ConfirmProjectDeletion"), MsgBoxStyle.YesNo, StringUtilities.GetStringResource("ConfirmProjectDeletionTitle")) = MsgBoxResult.Yes Then
            Dim selectedProjects As New ArrayList
            Dim proj As Project
            ' Names are compared, and only one of the three checks can match, so only one list's
            ' selection is deleted.
            If _lastBoxClicked.Name = lstConnecteds.Name Then
                For Each proj In lstConnecteds.SelectedItems
                    selectedProjects.Add(proj)
                Next proj
                ' A Nothing target list means deleted projects are only removed from their list.
                PerformOperation(ProjectOperators.ProjectOperationType.Delete, lstConnecteds, Nothing, selectedProjects)
            End If

            If _lastBoxClicked.Name = lstDisconnecteds.Name Then
                For Each proj In lstDisconnecteds.SelectedItems
                    selectedProjects.Add(proj)
                Next proj
                PerformOperation(ProjectOperators.ProjectOperationType.Delete, lstDisconnecteds, Nothing, selectedProjects)
            End If
            If _lastBoxClicked.Name = lstInvalids.Name Then
                For Each proj In lstInvalids.SelectedItems
                    selectedProjects.Add(proj)
                Next proj
                PerformOperation(ProjectOperators.ProjectOperationType.Delete, lstInvalids, Nothing, selectedProjects)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Event handler for option in context menu that connects project.
    ''' Disconnected projects can be connected
    ''' </summary>
    Private Sub cmuConnect_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuConnect.Activate
        Me.Cursor = Cursors.WaitCursor

        'Connect the projects that are highlighted in the connected list
        Dim selectedProjects As New ArrayList
        ' Selections in both lists are connected. Connected-list items are removed and re-appended
        ' at the end of that list.
        For Each proj As Project In lstConnecteds.SelectedItems
            selectedProjects.Add(proj)
        Next proj
        PerformOperation(ProjectOperators.ProjectOperationType.Connect, lstConnecteds, lstConnecteds, selectedProjects)

        'Move the disconnected projects that are highlighted to the connected list
        selectedProjects = New ArrayList
        For Each proj As Project In lstDisconnecteds.SelectedItems
            selectedProjects.Add(proj)
        Next proj
        PerformOperation(ProjectOperators.ProjectOperationType.Connect, lstDisconnecteds, lstConnecteds, selectedProjects)
        cmuValidate_Activate(sender, e)

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Event handler for option in context menu that disconnects project.
    ''' Connected projects can be disconnected.
    ''' </summary>
    Private Sub cmuDisconnect_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuDisconnect.Activate
        Me.Cursor = Cursors.WaitCursor
        Dim selectedProjects As New ArrayList
        For Each proj As Project In lstConnecteds.SelectedItems
            selectedProjects.Add(proj)
        Next proj
        PerformOperation(ProjectOperators.ProjectOperationType.Disconnect, lstConnecteds, lstDisconnecteds, selectedProjects)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub cmuValidate_Activate(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim selectedInvalidProjects As New ArrayList
        For Each proj As Project In lstInvalids.SelectedItems
            selectedInvalidProjects.Add(proj)
        Next proj
        PerformOperation(ProjectOperators.ProjectOperationType.Validate, lstInvalids, lstConnecteds, selectedInvalidProjects)
    End Sub

    Private Sub cmuProjInfo_Activate(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmuProjectInfo.Activate
        ' Decided by which list has focus. A selection in the invalid list always gets the
        ' message.
        If lstConnecteds.Focused AndAlso _
            Not lstConnecteds.SelectedItems Is Nothing AndAlso _
            lstConnecteds.SelectedItems.Count = 1 Then
            Dim proj As Project = CType(lstConnecteds.SelectedItem, Project)
            Dim frmpi As New frmProjInfo(proj)
            frmpi.ShowDialog()
        ElseIf lstDisconnecteds.Focused AndAlso _
                Not lstDisconnecteds.SelectedItems Is Nothing AndAlso _
                lstDisconnecteds.SelectedItems.Count = 1 Then
            Dim proj As Project = CType(lstDisconnecteds.SelectedItem, Project)
            Dim frmpi As New frmProjInfo(proj)
            frmpi.ShowDialog()
        Else
            MsgBox(StringUtilities.GetStringResource("SelectProjectBeforeRequestingInfo"), MsgBoxStyle.Exclamation, StringUtilities.GetStringResource("SelectProjectBeforeRequestingInfoTitle"))
        End If
    End Sub

    ''' <summary>
    ''' Entries go in this order: recent project folders, then the default Projects and Tutorials
    ''' folders, then the search entry last. Folders that no longer exist are left out, and repeats
    ''' are not removed.
    ''' </summary>
    Private Sub LoadComboPath()
        Try
            For Each path As String In _listOfProjRoots
                If IO.Directory.Exists(path) Then
                    cmbProjPath.Items.Add(path)
                End If
            Next path

            Dim defaultProjPath As String = IO.Path.Combine(Options.DefaultProjectFilePath, "Projects")
            Dim tuterialProjPath As String = IO.Path.Combine(Options.DefaultProjectFilePath, "Tutorials")

            If IO.Directory.Exists(defaultProjPath) Then
                cmbProjPath.Items.Add(defaultProjPath)
            End If

            If IO.Directory.Exists(tuterialProjPath) Then
                cmbProjPath.Items.Add(tuterialProjPath)
            End If

            ' Selecting this entry opens the folder browser instead of loading projects.
            cmbProjPath.Items.Add(StringUtilities.GetStringResource("PM_SearchTextForCombobox"))

        Catch ex As Exception
            ' A failure is only logged, and entries added before it stay in the combo.
            Logger.Log.WriteLine(StringUtilities.GetStringResource("couldNotAddDefaultProjPath") + ex.Message, LogIcons.WARNING)
        End Try
    End Sub

    ''' <summary>
    ''' Sets up the toolips that provide short descriptions of functionality for the controls
    ''' </summary>
    Private Sub SetupToolTips()
        tt.SetToolTip(txtArchiveIndexPathnName, TTTtxtAIPathnName)
        tt.SetToolTip(cmbProjPath, TTTPathFinder)
        tt.SetToolTip(btnBrowseArchiveIndexPathnName, TTTbtnBrowseAI)
        tt.SetToolTip(btnBrowseProjRoot, TTTbtnBrowseProj)

        'Set tool tips for all 3 list boxes
        tt.SetToolTip(lstConnecteds, TTTlstConnected)
        tt.SetToolTip(lstDisconnecteds, TTTlstDisconnected)
        tt.SetToolTip(lstInvalids, TTTlstInvalids)

        'Setting the ToolTips for the Group Boxes.
        'This allows the toolips to pick up when the mouse hovers over the labels as well
        tt.SetToolTip(grbConnecteds, TTTlstConnected)
        tt.SetToolTip(grbDisconnecteds, TTTlstDisconnected)
        tt.SetToolTip(grbInvalids, TTTlstInvalids)

        'Set the Tooltips for the command buttons.
        tt.SetToolTip(btnNew, TTTbtnNew)
        tt.SetToolTip(btnOpen, TTTbtnOpen)
        tt.SetToolTip(btnDelete, TTTbtnDelete)
        tt.SetToolTip(btnMove, TTTbtnMove)
        tt.SetToolTip(btnCopy, TTTbtnCopy)
        tt.SetToolTip(btnRename, TTTbtnRename)
        tt.SetToolTip(btnConnect, TTTbtnConnect)
        tt.SetToolTip(btnDisconnect, TTTbtnDisconnect)

    End Sub

    ''' <summary>
    ''' Hides the findMoreProjects panel.
    ''' Sets the label text accordingly
    ''' </summary>
    Private Sub InitializeGUI()
        Me.pnlProjects.Visible = False
        EnableSizeChangeEvent = False
        ' 662 is the full height with the panel shown. The collapsed height leaves out the panel,
        ' e.g. a 300 pixel panel gives 662 - 300 = 362.
        HeightWithFindMoreProjects = 662
        ' Reads the panel size applied by InitializeComponent, so a layout change to pnlProjects
        ' changes the collapsed height.
        HeightWithoutFindMoreProjects = (HeightWithFindMoreProjects - Me.pnlProjects.Height)

        Me.Height = HeightWithFindMoreProjects

        RaiseEvent ProjectManagerHeightChanged(HeightWithFindMoreProjects)

        EnableSizeChangeEvent = True 'Set it back to true so that the resize events are enabled again
        llblAdvanceViewToggle.Text = StringUtilities.GetStringResource("PM_ShowAdvanceView")

        ' LoadComboPath needs _listOfProjRoots, which the constructor sets before this call.
        Call LoadComboPath()
        Call SetupToolTips()
    End Sub

    ''' <summary>
    ''' Returns a list of previously connected projects that were
    ''' stored in user options
    ''' </summary>
    Private Function GetListOfRecentlyOpenProjects() As ArrayList
        ' Returns directory, file path strings for previously connected projects

        Dim recentlyOpenProjectsPathnNames() As String = Options.getInstance("", True).getRecent
        Dim recentlyOpenProjects As New ArrayList

        For Each projPathnName As String In recentlyOpenProjectsPathnNames
            If Not projPathnName Is Nothing AndAlso _
            Not projPathnName.Trim = "" Then
                ' Keeps the folder, not the file: a recent entry Alpha\alpha.prj adds Alpha.
                ' Several recent projects in one folder add that folder several times.
                recentlyOpenProjects.Add(Path.GetDirectoryName(projPathnName))
            End If
        Next projPathnName
        Return recentlyOpenProjects
    End Function

    ''' <summary>
    ''' Adds a given path to the combobox and 
    ''' sets it as the project path location
    ''' </summary>
    ''' <param name="path">the path to be added to ComboBox</param>
    Private Sub AddPathToComboBox(ByVal path As String)
        If Not path Is Nothing AndAlso _
          Not path.Trim = "" Then
            ' Contains compares the exact string, so a path that differs only in case or a
            ' trailing separator becomes a second entry.
            If Not cmbProjPath.Items.Contains(path) Then
                cmbProjPath.Items.Add(path)
                cmbProjPath.Text = path
                ' Changing SelectedIndex raises SelectedValueChanged, which loads the projects
                ' under this folder.
                cmbProjPath.SelectedIndex = cmbProjPath.Items.IndexOf(path)
            Else
                ' If the path is already the selected entry, the index does not change, no event
                ' fires and nothing reloads.
                cmbProjPath.SelectedIndex = cmbProjPath.Items.IndexOf(path)
            End If
        End If
    End Sub

    Private Sub EnableEnableables()
        SetButtonsEnability()
        SetCMUItemsEnability()
    End Sub

    Private Sub SetCMUItemsEnability()
        cmuNew.Enabled = True
        cmuNew.Enabled = btnNew.Enabled

        cmuOpen.Enabled = btnOpen.Enabled

        cmuDelete.Enabled = btnDelete.Enabled

        cmuRelocate.Enabled = btnMove.Enabled

        cmuCopyTo.Enabled = btnCopy.Enabled

        cmuRename.Enabled = btnRename.Enabled

        cmuConnect.Enabled = btnConnect.Enabled


        cmuDisconnect.Enabled = btnDisconnect.Enabled

    End Sub


    Private Sub SetButtonsEnability()
        'Enable the New Button.
        btnNew.Enabled = True

        'Enable the Open Button.
        btnOpen.Enabled = If(lstConnecteds.SelectedItems _
         IsNot Nothing AndAlso lstConnecteds.SelectedItems.Count = 1 _
         AndAlso Not lstDisconnecteds.Focused AndAlso Not lstInvalids.Focused, 1, 0)

        'Enable the Delete Button.
        btnDelete.Enabled = True

        'The commands (having the same enabled status as their buttons)
        'that are attached to context menu item handlers are able to react to a list
        'box selection change

        btnMove.Enabled = btnOpen.Enabled
        ' Move, Copy and Rename share Open's rule: exactly one connected project selected, and
        ' neither the disconnected nor the invalid list focused.
        btnCopy.Enabled = btnOpen.Enabled
        btnRename.Enabled = btnOpen.Enabled
        ' If returns 0 or 1, which converts to False or True. Connect is off whenever the
        ' connected or invalid list has focus. Otherwise it is on when anything is selected in the
        ' connected or disconnected list.
        btnConnect.Enabled = If(Not btnOpen.Enabled AndAlso ((lstConnecteds.SelectedItems Is Nothing OrElse lstConnecteds.SelectedItems.Count <= 0) AndAlso (lstDisconnecteds.SelectedItems Is Nothing OrElse lstDisconnecteds.SelectedItems.Count <= 0 OrElse lstInvalids.Focused)) OrElse lstConnecteds.Focused OrElse lstInvalids.Focused, 0, 1)
        ' Disconnect needs at least one connected selection, with neither of the other two lists
        ' focused.
        btnDisconnect.Enabled = If(lstConnecteds.SelectedItems Is Nothing OrElse lstConnecteds.SelectedItems.Count <= 0 OrElse lstDisconnecteds.Focused OrElse lstInvalids.Focused, 0, 1)
    End Sub

    ''' <summary>
    ''' When new project is selected, sets the selected project on which the
    ''' context menu operation will occur
    ''' </summary>
    Private Sub SelectOnRightClick(ByVal lst As ListBox, ByVal e As MouseEventArgs)
        Dim lstbox As ListBox = lst
        'The idx of item that's selected when user right clicks.
        Dim idxOfItemUserRightClicked As Integer = lstbox.IndexFromPoint(New Point(e.X, e.Y))

        'If right click is used inside items, then select the item
        If e.Button = MouseButtons.Right AndAlso idxOfItemUserRightClicked >= 0 Then
            For idx As Integer = 0 To lstbox.Items.Count - 1
                ' Every other item is deselected, so a multi-selection becomes the single clicked
                ' item.
                lstbox.SetSelected(idx, idx = idxOfItemUserRightClicked)
            Next idx
        End If

        'When done, set it to nothing, destroy it.
        lstbox = Nothing
    End Sub

    ''' <summary>
    ''' Loads the project info for the selected project to the Options after backing up
    ''' the existing options. This info can be used by the other main forms to update their
    ''' respective gui controls
    ''' </summary>
    ''' <param name="proj">The selected project whose info needs to be loaded to options</param>

    Private Sub DisplaySelectedProjInfo(ByVal proj As Project)
        ' The input database settings are backed up here and restored in Finally. Options
        ' therefore hold their entry values again when this returns, even after an error.
        Dim bakPath, bakFileName As String
        bakPath = Options.getInstance("", True).InputDbPath
        bakFileName = Options.getInstance("", True).InputDbFileName
        Try
            Me.Cursor = Cursors.WaitCursor
            If Not proj Is Nothing Then
                If Not proj.inputDBOwner Is Nothing AndAlso _
                Not proj.inputDBOwner.PathnName Is Nothing AndAlso _
                Not proj.inputDBOwner.PathnName.Trim = "" Then
                    With proj
                        Options.getInstance("", True).InputDbPath = .inputDBOwner.Path
                        Options.getInstance("", True).InputDbFileName = .inputDBOwner.name
                    End With
                End If

            End If
        Catch ex As Exception
            'do nothing because an atempt was made to display the information in Project Info
            'and there is not much return if Project Info fails
        Finally
            'The Options file is set back to its original settings so that the other forms are unaffected
            'this is done to ensure that main forms can be switched indep of the current project
            Options.getInstance("", True).InputDbPath = bakPath
            Options.getInstance("", True).InputDbFileName = bakFileName
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' The same Project object is moved, and ProjectOperators.PerformOperation's result is not
    ''' used. When source and target are the same list, the item is removed and appended again at
    ''' the end. Items are added to the target without a duplicate check.
    ''' </summary>
    Private Sub PerformOperation( _
      ByVal operation As ProjectOperators.ProjectOperationType, _
      ByRef lstBoxFrom As ListBox, ByRef lstboxTo As ListBox, ByVal listOfProjects As ArrayList)
        For Each proj As Project In listOfProjects
            ProjectOperators.PerformOperation(proj, operation, "", Nothing)
            If Not lstBoxFrom Is Nothing AndAlso _
               lstBoxFrom.Items.Contains(proj) Then
                lstBoxFrom.Items.Remove(proj)
            End If
            If Not lstboxTo Is Nothing Then
                lstboxTo.Items.Add(proj)
            End If
        Next proj
    End Sub

    ''' <summary>
    ''' Returns a snapshot, so later changes to the list box do not affect it.
    ''' </summary>
    Private Function GetListOfProjects(ByVal lstProjContainer As ListBox) As ArrayList
        Dim projectList As New ArrayList
        For Each proj As Project In lstProjContainer.Items
            projectList.Add(proj)
        Next proj
        Return projectList
    End Function

    Private Function ProjectAlreadyInList(ByVal listOfProjects As ArrayList, _
                       ByVal proj As Project) As Boolean
        For Each listedProj As Project In listOfProjects
            ' Projects match by exact cbmProjFullPathnName text, so a difference only in case
            ' counts as a different project.
            If listedProj.cbmProjFullPathnName = proj.cbmProjFullPathnName Then
                Return True
            End If
        Next listedProj
        Return False
    End Function

    Public Sub LoadProjectsFromAI()
        ' All three lists are cleared first, so a reload drops any project added by a folder
        ' search.
        lstConnecteds.Items.Clear()
        lstDisconnecteds.Items.Clear()
        lstInvalids.Items.Clear()
        If _aiDB IsNot Nothing Then

            Dim listOfProjects As ArrayList = _aiDB.GetProjects()
            Dim proj As Project

            If listOfProjects.Count > 0 Then
                For Each proj In listOfProjects
                    ' A project whose status is none of the three is not listed.
                    If proj.projStatus = Project.ProjectStatus.connected Then
                        lstConnecteds.Items.Add(proj)
                    ElseIf proj.projStatus = Project.ProjectStatus.disConnected Then
                        lstDisconnecteds.Items.Add(proj)
                    ElseIf proj.projStatus = Project.ProjectStatus.invalid Then
                        lstInvalids.Items.Add(proj)
                    End If
                Next proj
            End If
        End If
    End Sub

    Private Sub LoadProjectsUnderSelectedDir()
        ' Lists are rebuilt from the database first, so folder results are merged against fresh
        ' entries.
        LoadProjectsFromAI()
        Dim projectsUnderSelectedDirs As New ArrayList
        projectsUnderSelectedDirs = ProjectFetcher.GetProjectsAsList(cmbProjPath.Text, _aiDB, Me)

        pBar.Minimum = 0
        ' Maximum is the project count. With no projects the loop is skipped and the bar stays at
        ' 0.
        pBar.Maximum = projectsUnderSelectedDirs.Count
        pBar.Value = 0
        pBar.Step = 1

        Dim connected, disconnected, invalid As Boolean
        For Each proj As Project In projectsUnderSelectedDirs
            grbPBar.Text = String.Format(StringUtilities.GetStringResource("PM_SettingStatusOf"), proj._projName)
            pBar.PerformStep()
            ' The loop runs on the UI thread, so Refresh is needed for the caption and bar to
            ' repaint at each step.
            Me.Refresh()
            ' Each list is copied and scanned for every found project. For example, 50 found
            ' projects against 200 connected ones cost 10,000 comparisons for that list alone.
            connected = ProjectAlreadyInList(GetListOfProjects(lstConnecteds), proj)
            disconnected = ProjectAlreadyInList(GetListOfProjects(lstDisconnecteds), proj)
            invalid = ProjectAlreadyInList(GetListOfProjects(lstInvalids), proj)

            ' A project already listed keeps its place; only new paths are sorted by their own
            ' status.
            If Not connected AndAlso Not disconnected AndAlso Not invalid Then
                If proj.projStatus = Project.ProjectStatus.connected Then
                    lstConnecteds.Items.Add(proj)
                ElseIf proj.projStatus = Project.ProjectStatus.disConnected Then
                    lstDisconnecteds.Items.Add(proj)
                ElseIf proj.projStatus = Project.ProjectStatus.invalid Then
                    lstInvalids.Items.Add(proj)
                End If
            End If
        Next proj
        grbPBar.Text = StringUtilities.GetStringResource("PM_Done")
        pBar.Value = 0
    End Sub

End Class
