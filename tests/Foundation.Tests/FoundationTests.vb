' Options saved to and read back from project files, string look-up, the message log and the string-resource compiler.
Imports System.IO
Imports System.Xml
Imports NUnit.Framework
Imports DbXmlUtilities
Imports Logger

''' <summary>
''' Each test gets its own scratch folder, and TearDown puts the shared options and culture back so
''' that one test's settings do not reach the next.
''' </summary>
<TestFixture>
Public Class FoundationTests

    Private _dir As String

    <SetUp>
    Public Sub MakeFolder()
        ' A GUID in "N" form is 32 hex digits with no dashes, so every test gets its own folder
        ' and project files from different tests never share a path.
        _dir = Path.Combine(Path.GetTempPath(), "fnd_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(_dir)
    End Sub

    <TearDown>
    Public Sub DropFolder()
        ' getInstance keeps one current instance across calls, and the new-project test reads it
        ' back with an empty path. It is reset here before the next test runs.
        [Global].Options.getInstance("").DumpProjectOptionsAndReloadToolboxOptions()
        ' The startup-language test clears ci, and reading it afterwards yields fr-CA. This
        ' restores the culture so later string look-ups do not stay in French.
        [Global].StringUtilities.ci = New Globalization.CultureInfo("en-CA")
        Directory.Delete(_dir, True)
    End Sub

    <Test>
    Public Sub ProjectOptionsAreSavedAndReadBackAfterAnotherProjectWasCurrent()
        Dim first As String = Path.Combine(_dir, "a.cbmproj")
        Dim opts As [Global].Options = [Global].Options.getInstance(first, True)
        ' The trailing backslash is part of the stored value and must come back unchanged.
        opts.InputDbPath = Path.Combine(_dir, "a") & "\"
        opts.InputDbFileName = "a.mdb"
        ' The path goes in through AiDbPath and the file name through ArchiveIndexDbFileName, but
        ' they are read back through ArchiveIndexDbPath and AiDbFileName. Each pair must therefore
        ' reach the same stored setting.
        opts.AiDbPath = "Admin\DBs\"
        opts.ArchiveIndexDbFileName = "ArchiveIndex_Beta_Install_fr.mdb"
        opts.ProjectID = 7
        opts.ShowDisclaimerAtStartup = False
        ' ReportType goes in through the generic setOption and is read back through its typed
        ' property.
        opts.setOption("ReportType", 3, True)

        ' Making b current and saving it moves away from a. None of a's values were saved by an
        ' explicit call, so getting them back shows they survive the switch.
        [Global].Options.getInstance(Path.Combine(_dir, "b.cbmproj"), True).save()
        opts = [Global].Options.getInstance(first, True)

        Assert.That(opts.ProjectFile, [Is].EqualTo(first))
        Assert.That(opts.InputDbPath, [Is].EqualTo(Path.Combine(_dir, "a") & "\"))
        Assert.That(opts.InputDbFileName, [Is].EqualTo("a.mdb"))
        Assert.That(opts.ArchiveIndexDbPath, [Is].EqualTo("Admin\DBs\"))
        Assert.That(opts.AiDbFileName, [Is].EqualTo("ArchiveIndex_Beta_Install_fr.mdb"))
        Assert.That(opts.ProjectID, [Is].EqualTo(7))
        Assert.That(opts.ShowDisclaimerAtStartup, [Is].False)
        Assert.That(opts.ReportType, [Is].EqualTo(3))
    End Sub

    <Test>
    Public Sub ANewProjectFileStartsFromTheCurrentOptionsAndRepeatedCallsKeepUnsavedValues()
        Dim current As [Global].Options = [Global].Options.getInstance(Path.Combine(_dir, "a.cbmproj"), True)
        current.BVERulesDbPath = "rules.mdb"
        Dim fresh As String = Path.Combine(_dir, "new.cbmproj")
        ' fresh does not exist on disk, and getInstance is called here without the second
        ' argument.
        [Global].Options.getInstance(fresh).InputDbFileName = "new.mdb"

        ' Each line calls getInstance again, so the unsaved value must live in the shared current
        ' instance, not in one returned object.
        Assert.That([Global].Options.getInstance(fresh).InputDbFileName, [Is].EqualTo("new.mdb"))
        ' The rules path set on the previous project carries into the new one and is read back
        ' under the BVERulesPath name.
        Assert.That([Global].Options.getInstance(fresh).BVERulesPath, [Is].EqualTo("rules.mdb"))
        ' None of these calls writes the new project file.
        Assert.That(File.Exists(fresh), [Is].False)
        ' An empty path returns whichever project is current, which is now the new one.
        Assert.That(Options.getInstance("").ProjectFile, [Is].EqualTo(fresh))
    End Sub

    <Test>
    Public Sub AssumptionsListedInTheProjectFileAreFoundTheWayTheExplorerReadsThem()
        Dim file As String = Path.Combine(_dir, "p.cbmproj")
        Dim opts As [Global].Options = [Global].Options.getInstance(file, True)
        ' Two climate values are added, with keys 3 and 4. Deleting key 3 leaves only "Wet years".
        opts.addAsummptionValue(XmlUtil.CLIMATE, 3, "Dry years")
        opts.addAsummptionValue(XmlUtil.CLIMATE, 4, "Wet years")
        opts.delAssumptionValue(XmlUtil.CLIMATE, 3)
        opts.save()

        Dim doc As New XmlDocument
        ' With whitespace nodes dropped, the Assumption node's children are its "Climate" text and
        ' the one remaining value, which gives the count of 2 checked below.
        doc.PreserveWhitespace = False
        doc.Load(file)
        Dim assumption As XmlNode = XmlUtil.getNodesByTagName(doc, "Assumption")(0)
        Assert.That(assumption.FirstChild.Value, [Is].EqualTo("Climate"))
        Assert.That(assumption.ChildNodes.Count, [Is].EqualTo(2))
        Assert.That(XmlUtil.getNodeByTypeAndKey(assumption, 4).InnerText, [Is].EqualTo("Wet years"))
        ' save writes the whole option set under /CBM/Options, not just the assumptions.
        Assert.That(XmlUtil.findNode(doc, "/CBM/Options/InputDbFileName"), [Is].Not.Null)
    End Sub

    <Test>
    Public Sub StringsComeFromTheTableUnderBothNamesAndAMissingKeyGivesTheKey()
        Dim title As String = [Global].StringUtilities.GetStringResource("TBNGPlugins")
        ' A real entry returns text that is neither empty nor the key itself.
        Assert.That(title, [Is].Not.EqualTo("TBNGPlugins").And.Not.Empty)
        Assert.That(StringUtilities.GetStringResource("TBNGPlugins"), [Is].EqualTo(title))
        ' The same table is also reachable under the StringUtilities.Global.StringUtilities name.
        Assert.That(StringUtilities.Global.StringUtilities.GetStringResource("TBNGPlugins"), [Is].EqualTo(title))
        ' An unknown key comes back unchanged, not as Nothing or as an error.
        Assert.That([Global].StringUtilities.GetStringResource("NoSuchKey_x"), [Is].EqualTo("NoSuchKey_x"))
    End Sub

    <Test>
    Public Sub TheSavedStartupLanguageGivesTheCultureOfTheNextStart()
        [Global].Options.getInstance(Path.Combine(_dir, "l.cbmproj"), True).StartupLanguage = "french"
        ' Clearing ci makes the next read work the culture out again from the startup language
        ' just saved, so "french" gives fr-CA.
        [Global].StringUtilities.ci = Nothing
        Assert.That([Global].StringUtilities.ci.Name, [Is].EqualTo("fr-CA"))
    End Sub

    <Test>
    Public Sub LogLinesAreKeptWrittenToTheLogFileSavedAndCleared()
        Dim message As String = "fnd test " & Guid.NewGuid.ToString("N")
        Log.WriteLine(message, EnumModule.LogIcons.WARNING)
        ' A newly written line leaves the log unsaved until Save is called.
        Assert.That(Log.Saved, [Is].False)
        ' The running log file sits in the default project folder and already holds the line
        ' before any Save.
        Dim logFile As String = Path.Combine([Global].Options.DefaultProjectFilePath, "CBM-CFS3 log.txt")
        Assert.That(File.ReadAllText(logFile), Does.Contain(message))

        Dim saved As String = Path.Combine(_dir, "saved log.txt")
        Log.Save(saved)
        Assert.That(Log.Saved, [Is].True)
        ' Each saved line begins with the icon name in brackets and ends with the message, for
        ' example "[WARNING] fnd test " followed by the GUID.
        Assert.That(File.ReadAllLines(saved), Has.Some.StartsWith("[WARNING] ").And.EndsWith(message))

        Log.Show()
        Log.Activate()
        ' Show followed by Activate must leave the log window visible. Hide closes it again.
        Assert.That(frmLog.getInstance().Visible, [Is].True)
        Log.Hide()

        Log.getInstance().Clear()
        ' Clear must leave the shared LogJamCollection empty.
        Assert.That(LogJamCollection.GetInstance.Count, [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub LogLinesFromAWorkerThreadLeaveTheWindowsThreadRunning()
        Dim form As frmLog = frmLog.getInstance()
        Dim worker As New Threading.Thread(Sub()
                                               For i As Integer = 1 To 60
                                                   Log.WriteLine("worker line " & i, EnumModule.LogIcons.Info)
                                               Next
                                           End Sub)
        ' As a background thread, a stuck worker cannot keep the test process alive.
        worker.IsBackground = True
        worker.Start()
        Dim until As DateTime = DateTime.Now.AddSeconds(20)
        ' The UI thread keeps pumping messages for up to 20 seconds. The worker finishing within
        ' that time shows that its 60 WriteLine calls did not block on the window thread.
        While worker.IsAlive AndAlso DateTime.Now < until
            Application.DoEvents()
        End While
        Assert.That(worker.IsAlive, [Is].False)

        ' Lines a worker logs while the window's thread is busy still show in the order logged, and each row's details are its own.
        Dim list As ListView = Find(Of ListView)(form, "lvLog")
        ' Reading Handle creates the list's window handle if it does not exist yet, so the lines
        ' logged next go to a live control.
        Assert.That(list.Handle, [Is].Not.EqualTo(IntPtr.Zero))
        Dim late As New Threading.Thread(Sub() Log.WriteLine("late worker line", EnumModule.LogIcons.Info))
        late.Start()
        ' Join waits until the worker's line is logged before the UI thread logs its own, which
        ' fixes the order of the two lines.
        late.Join()
        Log.WriteLine("window line", EnumModule.LogIcons.Info)
        ' DoEvents lets queued list updates arrive before the rows are searched.
        Application.DoEvents()
        ' Single fails if the late line is missing or appears twice.
        list.Items.Cast(Of ListViewItem)().Single(Function(row) row.Text.EndsWith("late worker line")).Selected = True
        ' Selecting that row must show that row's own text in the details box, not another row's.
        Assert.That(Find(Of TextBox)(form, "txtDetails").Text, Does.EndWith("late worker line"))
        Log.getInstance().Clear()
    End Sub

    <Test>
    Public Sub AMessageOutsideAnInteractiveRunIsLoggedWithNoDialog()
        Dim message As String = "fnd message " & Guid.NewGuid.ToString("N")
        Dim dialogs As Integer = 0
        ' Every 200 ms the timer closes and counts any modal form still open. A dialog that did
        ' appear is counted rather than left to hang the test.
        Dim closer As New Windows.Forms.Timer With {.Interval = 200}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Modal).ToList()
                                        dialogs += 1
                                        f.Close()
                                    Next
                                End Sub
        closer.Start()
        ' With IsInteractive off, showMessage must return OK without waiting on anyone.
        Log.getInstance().IsInteractive = False
        Try
            Assert.That(Log.getInstance().showMessage(message), [Is].EqualTo(DialogResult.OK))
        Finally
            Log.getInstance().IsInteractive = True
            closer.Dispose()
        End Try
        Assert.That(dialogs, [Is].EqualTo(0))
        ' The message still reaches the log even though no dialog was shown.
        Assert.That(LogJamCollection.GetInstance.Cast(Of LogJam)().Any(Function(lj) lj.Message.EndsWith(message)), [Is].True)
        Log.getInstance().Clear()
    End Sub

    <Test>
    Public Sub StringTablesOfEachLanguageBecomeResx()
        ' The English table has an entry with an empty value. The French table holds only
        ' Greeting.
        File.WriteAllText(Path.Combine(_dir, "StringTableA.en.txt"), "Greeting=Hello {0}" & vbLf & "Unused=" & vbLf)
        File.WriteAllText(Path.Combine(_dir, "StringTableA.fr.txt"), "Greeting=Bonjour {0}" & vbLf)
        Dim exe As String = Path.Combine([Global].Options.StartupPath, "StringResourceCompiler.exe")
        ' The compiler runs under mono with the scratch folder as its working directory, where it
        ' must find the tables and write the .resx files.
        Dim start As New ProcessStartInfo("mono", """" & exe & """")
        start.WorkingDirectory = _dir
        start.UseShellExecute = False
        ' Waiting for the process to exit ensures the .resx files are complete before they are
        ' read.
        Process.Start(start).WaitForExit()

        ' The English table becomes StringTable.resx with no culture suffix, and the French one
        ' becomes StringTable.fr.resx. The "A" in the table file names is not carried into the
        ' output names.
        Dim english As New Resources.ResXResourceSet(Path.Combine(_dir, "StringTable.resx"))
        Assert.That(english.GetString("Greeting"), [Is].EqualTo("Hello {0}"))
        ' The empty-valued Unused entry is not in the output, so GetString returns Nothing.
        Assert.That(english.GetString("Unused"), [Is].Null)
        Dim french As New Resources.ResXResourceSet(Path.Combine(_dir, "StringTable.fr.resx"))
        Assert.That(french.GetString("Greeting"), [Is].EqualTo("Bonjour {0}"))
    End Sub

End Class
