' Copies of the shipped archive DB and input DB template, the latter holding a small project (classifiers, forest type, one SPU in one group, inventory), and helpers to drive the editors' screens.
Imports System.Data.OleDb
Imports System.IO
Imports NUnit.Framework

''' <summary>
''' Each test gets its own temporary copies of both databases. The options point at these copies for
''' the length of the test and are put back afterwards.
''' </summary>
Public MustInherit Class InventoryFixture
    ''' <summary>
    ''' This is a fresh directory for each test, deleted in teardown.
    ''' </summary>
    Protected dbDir As String
    Protected dbFile As String
    ''' <summary>
    ''' Index 0 holds a path and index 1 a file name, taken from the options in setup and written
    ''' back in teardown.
    ''' </summary>
    Private savedArchive(1), savedInput(1) As String

    <SetUp()> Public Sub CopyTemplate()
        Dim options As Global.Options = Global.Options.getInstance("", True)
        ' GUID format "N" gives 32 hex digits with no dashes, so each test's directory name is
        ' unique.
        dbDir = Path.Combine(Path.GetTempPath(), "invtest" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dbDir)
        dbFile = Path.Combine(dbDir, "Project.mdb")
        File.Copy(Path.Combine(Global.Options.StartupPath, "Admin/DBs/InputDB_Template.mdb"), dbFile)
        ' Seed data goes straight into the copied file, before the options point at it. It holds
        ' classifiers Species (Spruce 101, Pine 102) and Status (Forest 101), each also with a
        ' value -1 named "?", plus set 1 Spruce,Forest and SPU 1 in SPU group 1. It also holds
        ' records 1 (age 30, 100 ha) and 2 (age 60, 50 ha).
        Execute("INSERT INTO tblClassifiers (ClassifierID, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs) VALUES (1, 'Species', 1, 1, 1)",
                "INSERT INTO tblClassifiers (ClassifierID, Name, RepdOrderDist, RepdOrderInd, RepdOrderSVOs) VALUES (2, 'Status', 2, 2, 2)",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (1, -1, 'any', '?')",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (1, 101, 'Spruce', 'Spruce')",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (1, 102, 'Pine', 'Pine')",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (2, -1, 'any', '?')",
                "INSERT INTO tblClassifierValues (ClassifierID, ClassifierValueID, Description, Name) VALUES (2, 101, 'Forest', 'Forest')",
                "INSERT INTO tblClassifierSets (ClassifierSetID, HasGrowthCurve, Name) VALUES (1, 1, 'Spruce,Forest')",
                "INSERT INTO tblClassifierSetValues (ClassifierID, ClassifierSetID, ClassifierValueID) VALUES (1, 1, 101)",
                "INSERT INTO tblClassifierSetValues (ClassifierID, ClassifierSetID, ClassifierValueID) VALUES (2, 1, 101)",
                "INSERT INTO tblAdminBoundary (AdminBoundaryID, AdminBoundaryName, DefaultAdminBoundaryID) VALUES (1, 'Admin Boundary 1', 1)",
                "INSERT INTO tblEcoBoundary (EcoBoundaryID, EcoBoundaryName, DefaultEcoBoundaryID) VALUES (1, 'Eco Boundary 1', 1)",
                "INSERT INTO tblSPU (SPUID, AdminBoundaryID, EcoBoundaryID, DefaultSPUID, MapsheetID) VALUES (1, 1, 1, 1, -1)",
                "INSERT INTO tblSPUGroup (SPUGroupID, Description) VALUES (1, 'SPU group 1')",
                "INSERT INTO tblSPUGroupLookup (SPUGroupID, SPUID) VALUES (1, 1)",
                "INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, LandClass, PolygonID) VALUES (1, 1, 1, 30, 100, 0, 1)",
                "INSERT INTO tblInventory (InventoryID, SPUID, ClassifierSetID, Age, Area, LandClass, PolygonID) VALUES (2, 1, 1, 60, 50, 0, 1)")
        ' The current values are saved before they are overwritten, so teardown can restore them.
        savedInput = New String() {options.InputDbPath, options.InputDbFileName}
        options.InputDbPath = dbDir
        options.InputDbFileName = "Project.mdb"
        savedArchive = New String() {options.ArchiveIndexDbPath, options.ArchiveIndexDbFileName}
        File.Copy(Path.Combine(Global.Options.StartupPath, "Admin/DBs/ArchiveIndex_Beta_Install.mdb"), Path.Combine(dbDir, "Archive.mdb"))
        options.ArchiveIndexDbPath = dbDir
        options.ArchiveIndexDbFileName = "Archive.mdb"
        ' The datasets reload only after both options point at the copies.
        GeneratedDataset.RefreshAll.DoRefreshAll()
        ArchiveIndexDataset.Utilities.DoRefreshAll()
        Messages.Clear()
    End Sub

    <TearDown()> Public Sub DropCopy()
        ' Disposing a form removes it from Application.OpenForms, so the loop runs over a copy of
        ' that collection.
        For Each f As Form In New ArrayList(Application.OpenForms)
            f.Dispose()
        Next
        ' Pending changes are rolled back before the options revert and the datasets refresh.
        GeneratedDataset.Utilities.RollbackTransaction()
        Dim options As Global.Options = Global.Options.getInstance("", True)
        options.ArchiveIndexDbPath = savedArchive(0)
        options.ArchiveIndexDbFileName = savedArchive(1)
        options.InputDbPath = savedInput(0)
        options.InputDbFileName = savedInput(1)
        GeneratedDataset.RefreshAll.DoRefreshAll()
        ArchiveIndexDataset.Utilities.DoRefreshAll()
        ' Connections are closed before the directory is deleted, because an open Access file
        ' cannot be removed. A failed delete is ignored, and the directory is left behind in the
        ' temp folder.
        GeneratedDataset.Utilities.EnsureConnectionIsClosed()
        Try
            Directory.Delete(dbDir, True)
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' The statements run directly on this test's file. The generated datasets see the changes only
    ''' after a refresh, which is why tests call DoRefreshAll after Execute.
    ''' </summary>
    Protected Sub Execute(ByVal ParamArray sql() As String)
        DatabaseFiles.Execute(dbFile, sql)
    End Sub

    ''' <summary>Rows of the project DB file as saved (read on a connection of its own).</summary>
    Protected Function Query(ByVal sql As String) As DataTable
        Return DatabaseFiles.Query(dbFile, sql)
    End Function

    ''' <summary>
    ''' The fixed size gives the docked control room to lay out. DoEvents lets load handlers run
    ''' before the test inspects the control.
    ''' </summary>
    Protected Shared Function Host(ByVal ctrl As Control) As Form
        Dim f As New Form
        f.Size = New Size(820, 560)
        ctrl.Dock = DockStyle.Fill
        f.Controls.Add(ctrl)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' This pumps messages every 20 ms until done returns true or 20 seconds pass. A timeout
    ''' returns silently, so callers must assert the outcome themselves.
    ''' </summary>
    Protected Shared Sub WaitFor(ByVal done As Func(Of Boolean))
        Dim until As Date = Now.AddSeconds(20)
        Do Until done() OrElse Now > until
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    ''' <summary>
    ''' DoEvents lets messages posted during the click be handled before the test continues.
    ''' </summary>
    Protected Shared Sub Click(ByVal parent As Control, ByVal name As String)
        Find(Of Button)(parent, name).PerformClick()
        Application.DoEvents()
    End Sub
End Class
