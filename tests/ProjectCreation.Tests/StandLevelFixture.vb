' A new project as the toolbox's New Project window makes it (template copy, project file, archive record) on copies of the shipped DBs, and helpers that work the wizard's screens.
Imports System.Data.OleDb
Imports System.IO
Imports NUnit.Framework

''' <summary>
''' Each test runs against a new project in its own temp directory, and the toolbox options file is
''' restored afterwards.
''' </summary>
Public MustInherit Class StandLevelFixture
    Protected dbDir As String
    Protected dbFile As String
    ''' <summary>
    ''' This holds the options file's bytes from before the test, or Nothing when the file did not
    ''' exist, so that teardown deletes a file the test created.
    ''' </summary>
    Private toolboxOptions As Byte()

    <SetUp()> Public Sub NewProject()
        toolboxOptions = If(File.Exists(ToolboxOptionsFile), File.ReadAllBytes(ToolboxOptionsFile), Nothing)
        Dim op As Global.Options = Global.Options.getInstance("", True)
        dbDir = Path.Combine(Path.GetTempPath(), "slpc" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(dbDir, "Stands"))
        ' The archive copy must be set in the options and refreshed before the project's archive
        ' record is written into it.
        File.Copy(Path.Combine(Global.Options.StartupPath, "Admin/DBs/ArchiveIndex_Beta_Install.mdb"), Path.Combine(dbDir, "Archive.mdb"))
        op.ArchiveIndexDbPath = dbDir
        op.ArchiveIndexDbFileName = "Archive.mdb"
        ArchiveIndexDataset.Utilities.DoRefreshAll()
        ' The project file sits in a Stands subfolder of the test directory.
        dbFile = Path.Combine(Path.Combine(dbDir, "Stands"), "Stands.mdb")
        File.Copy(Path.Combine(Global.Options.StartupPath, "Admin/DBs/InputDB_Template.mdb"), dbFile)
        Dim aiDb As New ProjectManager2.ArchiveIndexDB(op.ArchiveIndexDbPath, op.ArchiveIndexDbFileName)
        Dim newProject As New ProjectManager2.Project(aiDb, New ProjectManager2.InputDB(dbFile, False))
        ' This registers the new project file in the copied archive index.
        ProjectManager2.ProjectOperators.PerformOperation(newProject, ProjectManager2.ProjectOperators.ProjectOperationType.CreateArchiveIndexRecord, dbFile, aiDb)
        Messages.Clear()
    End Sub

    <TearDown()> Public Sub DropProject()
        For Each f As Form In New ArrayList(Application.OpenForms)
            f.Dispose()
        Next
        GeneratedDataset.Utilities.EnsureConnectionIsClosed()
        ' The options file is restored or removed, then the options are read from it again before
        ' the datasets refresh.
        If toolboxOptions Is Nothing Then File.Delete(ToolboxOptionsFile) Else File.WriteAllBytes(ToolboxOptionsFile, toolboxOptions)
        Global.Options.getInstance(ToolboxOptionsFile, True)
        GeneratedDataset.RefreshAll.DoRefreshAll()
        ArchiveIndexDataset.Utilities.DoRefreshAll()
        GeneratedDataset.Utilities.EnsureConnectionIsClosed()
        ArchiveIndexDataset.Utilities.EnsureConnectionIsClosed()
        Try
            Directory.Delete(dbDir, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' These values are read from the string resources and form the last classifier in forest type
    ''' strings such as "?,Spruce," &amp; ForestOnly.
    ''' </summary>
    Protected Shared ReadOnly ForestOnly As String = StringUtilities.GetStringResource("SLPCForestOnlyClassifierValue")
    Protected Shared ReadOnly NonForest As String = StringUtilities.GetStringResource("SLPCNonForestClassifierValue")

    ''' <summary>Step 5: Clearcut harvesting on stand 1's forest, from time step 5 every 10 steps, the given number of times.</summary>
    Protected Shared Sub AddClearcutEvents(ByVal s5 As Form, ByVal iterations As Integer)
        Pick(Find(Of ComboBox)(s5, "cbStand"), StringUtilities.GetStringResource("SLPCStandClassifierValue") & " 1")
        Pick(Find(Of ComboBox)(s5, "cbDistTYpe"), "Clearcut harvesting")
        Find(Of TextBox)(s5, "txtStartTiemStep").Text = "5"
        Find(Of TextBox)(s5, "txtInterval").Text = "10"
        Find(Of TextBox)(s5, "txtIterations").Text = CStr(iterations)
        Find(Of ucFTC.clucFTC)(s5, "clucFTC").selFT = "?,Spruce," & ForestOnly
        Click(s5, "btnAdd")
    End Sub

    ''' <summary>Steps 1 to 3: a location, Spruce, the Grassland pre-type, a forest stand (age 20, 100 ha) and a non-forest stand (50 ha).</summary>
    Protected Shared Sub Steps1To3(ByVal main As Form)
        Click(main, "btnNext")
        ' Each step is a separate form, found by name among the visible open forms after the
        ' previous step's button is pressed.
        Dim s1 As Form = WizardStep("frmStep1")
        Pick(Find(Of ListBox)(s1, "lbDefaultSpecies"), "Spruce")
        Click(s1, "btnSelectSpecies")
        Pick(Find(Of ListBox)(s1, "lbDefaultPreTypes"), "Grassland")
        Click(s1, "btnSelectPreType")
        Click(s1, "btnNextStep1")
        Dim s2 As Form = WizardStep("frmStep2")
        ' Two stands give list rows 0 and 1, which SetStand fills below.
        Find(Of NumericUpDown)(s2, "udNumberOfStands").Value = 2
        Click(s2, "btnNextStep2")
        Dim s3 As Form = WizardStep("frmStep3")
        SetStand(s3, 0, "?,Spruce," & ForestOnly, 20, 100)
        SetStand(s3, 1, "?," & NonForest & ",Grassland", 0, 50)
        Click(s3, "btnNextStep3")
    End Sub

    ''' <summary>
    ''' Selecting the index before deselecting the others leaves exactly that stand selected, even
    ''' when the list allows several selections.
    ''' </summary>
    Protected Shared Sub SetStand(ByVal s3 As Form, ByVal index As Integer, ByVal forestType As String, ByVal age As Integer, ByVal area As Integer)
        Dim stands As ListBox = Find(Of ListBox)(s3, "lstStands")
        stands.SetSelected(index, True)
        For i As Integer = 0 To stands.Items.Count - 1
            If i <> index Then stands.SetSelected(i, False)
        Next
        Find(Of ucFTC.clucFTC)(s3, "clucFTC").selFT = forestType
        Find(Of TextBox)(s3, "txtStandAge").Text = CStr(age)
        Find(Of TextBox)(s3, "txtStandArea").Text = CStr(area)
        Click(s3, "btnSetStand")
    End Sub

    ''' <summary>Step 4: wildfire (always there) as historic and last-pass type, then clearcut added.</summary>
    Protected Shared Sub Step4(ByVal s4 As Form)
        Pick(Find(Of ComboBox)(s4, "cbHistoricDistType"), "Wildfire")
        Pick(Find(Of ComboBox)(s4, "cbLastPassDistType"), "Wildfire")
        Pick(Find(Of ListBox)(s4, "lbDefaultDisturbanceTypes"), "Clearcut harvesting")
        Click(s4, "btnSelect")
        Click(s4, "btnNextStep4")
    End Sub

    Private Shared ReadOnly ToolboxOptionsFile As String = Path.Combine(Global.Options.StartupPath, Global.Options.ToolboxOptionsFileName)

    ''' <summary>The Stand Level Project Creator template as the New Project window finds and runs it.</summary>
    Protected Function RunTemplate() As Boolean
        Dim op As Global.Options = Global.Options.getInstance("", True)
        ' Only the plugin named "Stand Level Project Creator" among the IDBCreate plugins in the
        ' startup folder is run. Assert.Fail throws, so the final Return is not reached.
        For Each p As Interfaces.PluginServices.AvailablePlugin In Interfaces.PluginServices.FindPlugins(Global.Options.StartupPath, "Interfaces.IDBCreate")
            If p.Name = "Stand Level Project Creator" Then
                Dim template As Interfaces.IDBCreate = CType(Interfaces.PluginServices.CreateInstance(p), Interfaces.IDBCreate)
                Return template.Run(dbFile, Path.Combine(op.ArchiveIndexDbPath, op.ArchiveIndexDbFileName), Nothing)
            End If
        Next
        Assert.Fail("template not found")
        Return False
    End Function

    Protected Function Query(ByVal sql As String) As DataTable
        Return DatabaseFiles.Query(dbFile, sql)
    End Function

    ''' <summary>
    ''' Hidden forms are skipped, so an earlier step that is no longer visible cannot match. Nothing
    ''' is returned when no visible form has the name.
    ''' </summary>
    Protected Shared Function WizardStep(ByVal name As String) As Form
        For Each f As Form In Application.OpenForms
            If f.Name = name AndAlso f.Visible Then Return f
        Next
        Return Nothing
    End Function

    Protected Shared Sub Click(ByVal parent As Control, ByVal name As String)
        Find(Of Button)(parent, name).PerformClick()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' This works for a ListBox or a ComboBox and matches the displayed text exactly, taking the
    ''' first match. A ListBox is cleared first so only the match stays selected. For example,
    ''' Pick(cbHistoricDistType, "Wildfire") selects the first item shown as Wildfire.
    ''' </summary>
    Protected Shared Sub Pick(ByVal list As ListControl, ByVal text As String)
        Dim lb As ListBox = TryCast(list, ListBox)
        If lb IsNot Nothing Then lb.ClearSelected()
        For i As Integer = 0 To If(lb IsNot Nothing, lb.Items.Count, CType(list, ComboBox).Items.Count) - 1
            If list.GetItemText(If(lb IsNot Nothing, lb.Items(i), CType(list, ComboBox).Items(i))) = text Then
                list.SelectedIndex = i
                Exit Sub
            End If
        Next
        Assert.Fail(text & " not listed")
    End Sub

    ''' <summary>Texts of the message boxes answered by Answer.</summary>
    Protected Shared Messages As New List(Of String)

    ''' <summary>Answers the next message box with that button, as the user does, noting its text.</summary>
    Protected Shared Sub Answer(ByVal result As DialogResult)
        ' The private msgbox_text field is read when the form's type has one; otherwise the
        ' caption is noted. Setting DialogResult closes the modal form and returns that result to
        ' the code that opened it.
        WhenModalOpens(Sub(f)
                           Dim text = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                           Messages.Add(If(text IsNot Nothing, CStr(text.GetValue(f)), f.Text))
                           f.DialogResult = result
                       End Sub)
    End Sub

    ''' <summary>Cancels the wizard from a step: Cancel, then Yes to the question.</summary>
    Protected Shared Sub CancelWizard(ByVal stepForm As Form)
        ' The answer is queued before the click because the question opens modally during that
        ' click.
        Answer(DialogResult.Yes)
        Click(stepForm, "btnCancel")
    End Sub
End Class
