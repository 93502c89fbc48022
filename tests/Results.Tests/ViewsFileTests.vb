Imports NUnit.Framework
Imports PostProcessorVisualization

<TestFixture>
Public Class ViewsFileTests
    Inherits ResultsFixture

    ''' <summary>
    ''' The password that the default-views password dialog accepts; SavesAndOpensAViewsFile enters
    ''' it after a wrong one.
    ''' </summary>
    Private Const DefaultViewsPassword As String = "<PASSWORD_PLACEHOLDER>"

    Private Function ExplorerWithAView() As frmViewManager
        Dim manager As frmViewManager = OpenExplorer()
        WhenOpen(Of frmBVEvTwo)(Sub(editor)
                                    ' The view has a disturbance-type filter, so a saved and
                                    ' reopened views file can be checked for the filter as well.
                                    DefineView(editor, "llblPoolChanges", "Biomass Change", False, "Delta Total Biomass")
                                    ApplyFilter(editor, "Disturbance Type", "Wildfire", False)
                                    Click(editor, "btnDone")
                                End Sub)
        manager.NewHandler(Nothing, EventArgs.Empty)
        Return manager
    End Function

    Private Shared Sub EnterPassword(ByVal ParamArray passwords() As String)
        WhenOpen(Of frmPasswordToSaveDefaultValues)(Sub(dialog)
                                                        ' Every password is typed into the same dialog in
                                                        ' turn, and Validate is pressed after each. A wrong
                                                        ' one raises a message box, which AnswerMessageBoxes
                                                        ' answers.
                                                        For Each password As String In passwords
                                                            CType(Field(dialog, "txtPassword"), TextBox).Text = password
                                                            Click(dialog, "btnValidifyPassword")
                                                        Next
                                                    End Sub)
    End Sub

    ' Save asks the default-views password (a wrong one is refused, Yes tries again) and writes the views file;
    ' Open replaces the views with the file's (a view's filter included) after the user confirms.
    <Test>
    Public Sub SavesAndOpensAViewsFile()
        AnswerMessageBoxes()
        Dim manager As frmViewManager = ExplorerWithAView()
        Dim viewsFile As String = IO.Path.Combine(dbDir, "iview.dat")
        ' Both answers are registered before SaveHandler, which blocks while its dialogs are open.
        ' The first password fails, Yes retries, and the second passes.
        EnterPassword("wrong", DefaultViewsPassword)
        AnswerFileDialog(viewsFile)
        manager.SaveHandler(Nothing, EventArgs.Empty)
        Assert.That(IO.File.Exists(viewsFile), [Is].True)

        Dim biomass As Guid = ViewsCollection.GetInstance.GetViewsGUID("Views\Biomass Change")
        ViewsCollection.GetInstance.Remove(biomass)
        ' The tree is refreshed after the removal, so the check below sees the view gone before
        ' Open brings it back.
        manager.refreshquerylist()
        Assert.That(TreePaths(manager), Has.No.Member("Views\Biomass Change"))
        AnswerFileDialog(viewsFile)
        ' Open asks for confirmation; the Yes from AnswerMessageBoxes lets it replace the views
        ' with the file's.
        manager.OpenHandler(Nothing, EventArgs.Empty)
        Assert.That(TreePaths(manager), Has.Member("Views\Biomass Change"))
        Assert.That(ViewsCollection.GetInstance.Item(biomass).SQLItem.sSelect, Does.Contain("DeltaBiomass_AG"))
        Assert.That(CType(ViewsCollection.GetInstance.Item(biomass).AppliedFiltersList(0), AppliedFilter).Values, Has.Member("Wildfire"))
    End Sub

    ' Saving the default views needs their password: a wrong one, not retried, saves nothing.
    <Test>
    Public Sub WrongPasswordSavesNothing()
        ' No declines the retry after the wrong password, so the save should stop there.
        AnswerMessageBoxes(DialogResult.No)
        Dim manager As frmViewManager = ExplorerWithAView()
        Dim fileDialogShown As Boolean = False
        ' If a file dialog ever appears, the flag records it and the dialog is closed, so the test
        ' does not hang.
        WhenOpen(Function(frm) frm.GetType().Name = "DialogForm", Sub(frm)
                                                                     fileDialogShown = True
                                                                     frm.Close()
                                                                 End Sub)
        EnterPassword("wrong")
        manager.SaveHandler(Nothing, EventArgs.Empty)
        ' Pending messages are processed once before the asserts.
        Application.DoEvents()
        Assert.That(fileDialogShown, [Is].False)
        ' Contains is case-sensitive, so a message box text must hold "password" in lower case.
        Assert.That(messages, Has.Some.Contains("password"))
    End Sub
End Class
