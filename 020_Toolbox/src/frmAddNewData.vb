' Lets the user pick a data-import plugin and run it against the current project's input and
' archive index databases. The constructor loads plugins for the Interfaces.IDBCreate interface
' into `creators` and lists only the standard import tool, under its localized name. The OK
' handler maps the selected list text back to a plugin by rebuilding that same name, creates an
' instance and calls its Run. After a successful run, a stand initialization, a run assumption and
' a simulation record are written to the archive index dataset. Options.getInstance supplies all
' paths and default values.
Imports [Global]

Public Class frmAddNewData
    Inherits System.Windows.Forms.Form
    Dim ForestTreeNode As New TreeNode
    Dim _ProjectTypeImages As System.Windows.Forms.ImageList = Nothing
    Dim _PluginImages As New ImageList
    Private creators As Interfaces.PluginServices.AvailablePlugin()
    Public LVItems As ListView.ListViewItemCollection
    Dim _host As frmToolbox
    Dim dbConnetionStr As String = "Driver={Microsoft Access Driver (*.mdb)};DBQ="

    Public Sub New()
        ' The UI culture is assigned before InitializeComponent so that the form's resources load
        ' under that culture.
        MyBase.New()

        'This call is required by the Windows Form Designer.
        System.Threading.Thread.CurrentThread.CurrentUICulture = StringUtilities.ci

        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Public Sub New(ByRef host As frmToolbox)
        Me.New()
        ' The dialog starts with no result; neither button sets one, and both simply close the
        ' form.
        Me.DialogResult = DialogResult.None
        ' LVItems is the list view's own item collection, not a copy, so adding to it adds rows to
        ' the list.
        LVItems = Me.lvProjectTemplates.Items
        ' Both views share _PluginImages, so one image index works in small and large icon modes.
        lvProjectTemplates.SmallImageList = _PluginImages
        lvProjectTemplates.LargeImageList = _PluginImages
        Dim imgIndex As Int16
        Dim LVItem As ListViewItem
        Dim creator As Interfaces.PluginServices.AvailablePlugin
        Dim className As String
        Try
            ' If the plugin search throws, the error is logged and `creators` stays Nothing, which
            ' leaves the list empty.
            creators = Interfaces.PluginServices.FindPlugins(IO.Path.GetDirectoryName(Application.ExecutablePath), "Interfaces.IDBCreate")
        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBerrorSearchingForAvailableImportToolPlugins"), Logger.EnumModule.LogIcons.ERROR)
            Logger.Log.WriteLine(ex.ToString(), Logger.EnumModule.LogIcons.WARNING)
        End Try

        _host = host

        imgIndex = 0

        If Not creators Is Nothing Then
            For Each creator In creators
                ' Add image to Image list if there is an icon designated
                If Not creator.ico Is Nothing Then
                    Me._PluginImages.Images.Add(creator.ico)
                    className = creator.Name
                    ' Only the plugin with this exact name is shown, under a localized display
                    ' text. btnOK_Click must rebuild the same text to find the plugin again.
                    If className = "CBM Standard Import Tool" Then
                        className = StringUtilities.GetStringResource("Universal_CBMstandardImportTool")
                        LVItem = LVItems.Add(New ListViewItem(className, imgIndex))
                    End If
                    imgIndex += 1
                    ' if there is no image just add the item with out the image
                Else
                    className = creator.Name
                    If className = "CBM Standard Import Tool" Then
                        className = StringUtilities.GetStringResource("Universal_CBMstandardImportTool")
                        LVItem = LVItems.Add(New ListViewItem(className))
                    End If
                End If
            Next
        End If

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Dim count As Integer = 0
        Dim importToolIndex As Integer = 0
        Dim className As String
        Dim creator As Interfaces.PluginServices.AvailablePlugin
        Dim selectedImportTool As Interfaces.IDBCreate

        ' With nothing selected, OK does nothing and the form stays open.
        If Me.lvProjectTemplates.SelectedItems.Count = 0 Then
            Exit Sub
        End If

        Dim success As Boolean

        Try

            If Not creators Is Nothing Then
                ' The display name is rebuilt for each plugin and compared with the selected text,
                ' and the last match sets the index. For example, if the standard tool is the
                ' third of three plugins, importToolIndex becomes 2.
                For Each creator In creators
                    className = creator.Name
                    If className = "CBM Standard Import Tool" Then className = StringUtilities.GetStringResource("Universal_CBMstandardImportTool")
                    If className = Me.lvProjectTemplates.SelectedItems(0).Text Then
                        importToolIndex = count
                    End If
                    count += 1
                Next
                selectedImportTool = CType(Interfaces.PluginServices.CreateInstance(creators(importToolIndex)), Interfaces.IDBCreate)
                ' Run receives the full input database path, the full archive index database path,
                ' the host form and the mode string "AddDataMode". Its Boolean result decides
                ' whether default records are added.
                success = selectedImportTool.Run(System.IO.Path.Combine(Options.getInstance.InputDbPath, Options.getInstance.InputDbFileName), System.IO.Path.Combine(Options.getInstance.ArchiveIndexDbPath, Options.getInstance.ArchiveIndexDbFileName), _host, "AddDataMode")
                If success Then
                    ' Default records are written only when the import reports success. Any
                    ' exception raised there is caught below, logged and shown to the user.
                    Call AddOneDefaultRecordInArchiveIndexDb(Options.getInstance.InputDbPath)
                End If
            End If

        Catch ex As Exception
            Logger.Log.WriteLine(StringUtilities.GetStringResource("TBerrorAddingNewDataToCurrentProject"), Logger.EnumModule.LogIcons.ERROR)
            Logger.Log.getInstance.showMessage(ex)
        End Try

        ' The form closes whatever the outcome, including after an exception has been reported.
        Me.Close()

    End Sub
    ''' <summary>
    ''' if succesful then write one default record across input and index databases and 
    ''' set option values
    ''' </summary>
    ''' <param name="inputDbPath"></param>
    ''' <remarks></remarks>
    Private Sub AddOneDefaultRecordInArchiveIndexDb(ByVal inputDbPath As String)
        ' A new Date holds the type's default value. It is used for both date arguments of every
        ' row added below.
        Dim defaultDate As New Date
        Dim success As Boolean = False
        Dim simulationId As Integer
        Dim standInitId As Integer
        Dim cbmRunId As Integer
        Dim name As String = ""
        Dim description As String = ""

        ' setting simulation option values
        Dim optn As Options = Options.getInstance
        Dim inputDbFileName As String = optn.InputDbFileName
        ' The last four characters of the file name are dropped to form baseName, so "Forest.mdb"
        ' gives "Forest". A name shorter than four characters makes Substring throw.
        Dim baseName As String = inputDbFileName.Substring(0, inputDbFileName.Length - 4)

        Dim standInitStatus As Integer = optn.status   ' status of the new stand initialization record, from the options
        Dim runStatus As Integer = optn.status  'status of the new run record, from the options
        Dim simulationStatus As Integer = optn.status ' status of the new simulation record, from the options
        description = "Added on " & System.DateTime.Now.ToShortDateString()
        ' Single quotes are doubled so the path is safe inside the Select filter string, so
        ' "O'Hara" becomes "O''Hara". Indexing (0) throws if no input database row has this path.
        Dim dr As DataRow = ArchiveIndexDataset.InputDBForm.Table.Select("Path = '" & Replace(inputDbPath, "'", "''") & "'")(0)
        Dim projectId As Integer = Convert.ToInt32(dr("InputDBID"))
        ' tmpIndex starts at 0 and is passed to AddRow. Afterwards its value becomes standInitId.
        Dim tmpIndex As Integer = 0
        ' The same formatted string, built from baseName and an empty second argument, is used as
        ' both name and description. The new row's id value is one more than
        ' optn.inputStandInitializationId.
        success = ArchiveIndexDataset.StandInitController.AddRow(tmpIndex, String.Format(StringUtilities.GetStringResource("StandInitScenario"), baseName, ""), String.Format(StringUtilities.GetStringResource("StandInitScenario"), baseName, ""), optn.standardImportAuthorName, _
                    standInitStatus, defaultDate, defaultDate, optn.clientId, _
                    projectId, optn.inputStandInitializationId + 1, optn.makelistVersionId)
        ' ProjectID is stored in the options whether or not the stand initialization row was
        ' added.
        Options.getInstance.setOption("ProjectID", projectId)
        standInitId = tmpIndex
        Dim standInitAdded As Boolean = success

        ' The run id is taken before the row is added so it can appear in the name. If
        ' GetNextIndex returns 5 for "Forest", the name is "Forest Default Run Assumption 5".
        cbmRunId = ArchiveIndexDataset.Utilities.GetNextIndex(ArchiveIndexDataset.CbmRunController.Table)
        name = baseName & " Default Run Assumption " & CStr(cbmRunId)
        description = "This is the " & baseName & " default run assumption built on " & _
                    System.DateTime.Now.ToShortDateString()
        success = ArchiveIndexDataset.CbmRunController.AddRow(cbmRunId, _
            name, description, optn.standardImportAuthorName, optn.inputCbmRunId + 1, projectId, _
            runStatus, optn.cbmVersionId, optn.clientId, defaultDate, defaultDate)
        ' The simulation refers to both standInitId and cbmRunId, so it is added only after the
        ' stand-init and run-assumption rows succeed.
        If success AndAlso standInitAdded Then
            ' The simulation id is taken the same way and links standInitId, cbmRunId and
            ' projectId. Any failure leaves success False, but the method does not return it.
            simulationId = ArchiveIndexDataset.Utilities.GetNextIndex(ArchiveIndexDataset.SimulationController.Table)
            name = baseName & " Default Simulation " & CStr(simulationId)
            description = "This is the " & baseName & " default simulation built on " &
                          System.DateTime.Now.ToShortDateString()
            success = ArchiveIndexDataset.SimulationController.AddRow(simulationId, _
                name, description, optn.standardImportAuthorName, _
                standInitId, cbmRunId, projectId, optn.inputSimulationId + 1, _
                " ", " ", " ", " ", optn.resultsPermArchId, optn.rulesVersionId, _
                optn.allSPUsProcessed, optn.isArchived, optn.isInCombinedArchive, _
                defaultDate, defaultDate, simulationStatus, optn.yearsInTimestep)
        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub lvProjectTemplates_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lvProjectTemplates.SelectedIndexChanged
        Dim i As Integer
        Dim sItemText As String

        If lvProjectTemplates.SelectedItems.Count > 1 Then Exit Sub

        For i = 0 To lvProjectTemplates.Items.Count - 1
            If lvProjectTemplates.Items(i).Selected Then
                sItemText = lvProjectTemplates.Items(i).Text
                Select Case sItemText
                    Case "CBM Standard Import Tool", StringUtilities.GetStringResource("Universal_CBMstandardImportTool")
                        Me.HelpProvider1.SetHelpKeyword(Me.lvProjectTemplates, "html\hs500.htm")
                        Exit For
                    Case "SFMM Import Tool"
                        Me.HelpProvider1.SetHelpKeyword(Me.lvProjectTemplates, "html\hs520.htm")
                        Exit For
                    Case "Stand Level Project Creator"
                        Me.HelpProvider1.SetHelpKeyword(Me.lvProjectTemplates, "html\hs490.htm")
                        Exit For
                    Case "Woodstock Import Tool"
                        Me.HelpProvider1.SetHelpKeyword(Me.lvProjectTemplates, "html\hs510.htm")
                        Exit For
                    Case Else
                        Me.HelpProvider1.SetHelpKeyword(Me.lvProjectTemplates, "html\hs110.htm")
                        Exit For
                End Select
            End If
        Next i

    End Sub
End Class
