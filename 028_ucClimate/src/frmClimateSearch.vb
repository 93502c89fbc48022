' Lets the user pick an SPU group, list that group's climate scenarios and choose one to edit. The
' constructor binds the combo box to SPUGroupForm.Table and selects its first row. btnSearch_Click
' then builds a DataView over SPUGroupClimateScenarioForm.Table, filters it by the chosen group
' and binds it to the list box; once a search has run, changing the combo box refilters that same
' view. Edit, from the button or the toolbar, raises ClimateScenario_Changed with the selected
' scenario ID and hides the form. Errors are written to the log and not rethrown.
Imports Logger.Log
Imports GeneratedDataset
Public Class frmClimateSearch
    Inherits System.Windows.Forms.Form
    Implements Interfaces.IToolBarButtons

#Region " Windows Form Designer generated code "

#Region " Fields "

    'System.Data.DataView
    Private dvSpuClimate As DataView

    ''' <summary>
    ''' Set on the first search. dvSpuClimate stays Nothing until then, so the combo box handler
    ''' must not touch the view while this is False.
    ''' </summary>
    Private searchClicked As Boolean

#End Region

#End Region

#Region " Public Methods "

    Public Enum DisplayState
        SearchOnly
    End Enum

    ''' <summary>
    ''' The state value is not used; all setup happens in the constructor reached through Me.New().
    ''' </summary>
    Public Sub New(ByVal state As DisplayState)
        Me.New()
    End Sub

    ''' <summary>
    ''' The UI culture is set before InitializeComponent so that localized designer resources and
    ''' the tooltip strings resolve in that culture.
    ''' </summary>
    Public Sub New(Optional ByVal intSPUGroupClimScenID As Int32 = 1)
        Threading.Thread.CurrentThread.CurrentUICulture = Global.StringUtilities.ci
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Try
            Dim tt As New ToolTip

            tt.AutoPopDelay = 5000
            tt.InitialDelay = 500
            tt.ReshowDelay = 500
            tt.ShowAlways = True
            tt.SetToolTip(btnEdit, StringUtilities.GetStringResource("ucClimEdit"))
            tt.SetToolTip(cbSPUGroups, StringUtilities.GetStringResource("ucClim"))
            tt.SetToolTip(lbClimateScenarios, StringUtilities.GetStringResource("ucClimSelectScen"))

            'Fill the cbSPUGroup combobox with SPU values
            Try
                ' This inner Try logs a missing SPU table with its own message and lets
                ' construction continue. If the combo box then has no items, setting SelectedIndex
                ' below throws, and the outer Catch logs that.
                cbSPUGroups.DataSource = SPUGroupForm.Table
                cbSPUGroups.DisplayMember = "Description"
                cbSPUGroups.ValueMember = "SPUGroupID"

            Catch ex As Exception
                WriteLine(StringUtilities.GetStringResource("ucClimNoSPU"))
                WriteLine(ex.ToString)
            End Try

            ' This raises SelectedIndexChanged, but searchClicked is still False, so no filter is
            ' applied and the view is not touched.
            cbSPUGroups.SelectedIndex = 0

        Catch ex As Exception
            WriteLine(ex.ToString)
        End Try
    End Sub

#Region " Event Handlers "

#Region " btnEdit_Click "

    Private Sub btnEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEdit.Click

        'Make sure that something is selected
        If lbClimateScenarios.SelectedItems.Count > 0 Then

            Dim climscenid As Int32
            ' SelectedValue holds the SPUGroupClimateScenarioID bound in btnSearch_Click and is
            ' converted implicitly to Int32.
            climscenid = lbClimateScenarios.SelectedValue

            RaiseEvent ClimateScenario_Changed(climscenid)
            ' The form is hidden rather than closed, so it can be shown again with its current
            ' group and list.
            Me.Hide()
        End If
    End Sub

#End Region

#Region " btnSearch_Click "

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        ' A new view is created on every click, which replaces the list box's previous binding. If
        ' no group is selected the view stays unfiltered and lists every scenario.
        dvSpuClimate = New DataView(SPUGroupClimateScenarioForm.Table)

        Try
            searchClicked = True

            'Fill the list box with the descriptions associated with the
            'previously selected SPU group
            If Not (IsNothing(cbSPUGroups.SelectedValue)) Then
                ' The value is cast to Short and then Integer so the filter text is a plain
                ' number; for example, group 3 gives "SPUGroupID = 3". A value outside the Short
                ' range throws, and the Catch logs it.
                dvSpuClimate.RowFilter = "SPUGroupID = " & CType(CType(cbSPUGroups.SelectedValue, Short), Integer)
            End If

            Me.lbClimateScenarios.DataSource = dvSpuClimate
            Me.lbClimateScenarios.DisplayMember = "Name"
            ' ValueMember decides what btnEdit_Click reads from SelectedValue, so it must stay the
            ' scenario ID column.
            Me.lbClimateScenarios.ValueMember = "SPUGroupClimateScenarioID"

        Catch ex As Exception
            WriteLine(StringUtilities.GetStringResource("ucClimNoAssump"))
            WriteLine(ex.ToString)
        End Try

    End Sub
#End Region

#Region " lbSPU_SelectedIndexChanged "

    Private Sub lbSPU_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSPUGroups.SelectedIndexChanged
        'Filter the list box by the previously selected SPU group
        Try

            ' The filter is changed on the existing view, and the bound list box updates without
            ' being rebound.
            If searchClicked And (Not (IsNothing(cbSPUGroups.SelectedValue))) Then
                dvSpuClimate.RowFilter = "SPUGroupID = " & CType(CType(cbSPUGroups.SelectedValue, Short), Integer)
            End If


        Catch ex As Exception
            WriteLine(StringUtilities.GetStringResource("ucClimNoAssump"))
            WriteLine(ex.ToString)
        End Try
    End Sub

#End Region

#End Region

#Region " Public Interface Implementation "

    ''' <summary>
    ''' Edit is the only toolbar button this form reports as available; Open, Copy, Graph, Save,
    ''' New, NewFolder, Remove, Rename and Reset return False.
    ''' </summary>
    Public ReadOnly Property Edit() As Boolean Implements Interfaces.IToolBarButtons.Edit
        Get
            Return True
        End Get
    End Property

#Region " Unused Toolbar Button Properties "

    ''' <summary>
    ''' Declared to satisfy IToolBarButtons; this class does not raise it.
    ''' </summary>
    Public Event UpdateToolbarButtonsEnability As Interfaces.IToolBarButtons.UpdateToolbarButtonsEnabilityEventHandler Implements Interfaces.IToolBarButtons.UpdateToolbarButtonsEnability

    Public ReadOnly Property Open() As Boolean Implements Interfaces.IToolBarButtons.Open
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Copy() As Boolean Implements Interfaces.IToolBarButtons.Copy
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Graph() As Boolean Implements Interfaces.IToolBarButtons.Graph
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Save() As Boolean Implements Interfaces.IToolBarButtons.Save
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property [New]() As Boolean Implements Interfaces.IToolBarButtons.[New]
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property NewFolder() As Boolean Implements Interfaces.IToolBarButtons.NewFolder
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Remove() As Boolean Implements Interfaces.IToolBarButtons.Remove
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Rename() As Boolean Implements Interfaces.IToolBarButtons.Rename
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property Reset() As Boolean Implements Interfaces.IToolBarButtons.Reset
        Get
            Return False
        End Get
    End Property

    Public Sub OpenHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.OpenHandler

    End Sub

    Public Sub SaveHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.SaveHandler

    End Sub

    Public Sub NewHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.NewHandler

    End Sub

    Public Sub NewFolderHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.NewFolderHandler

    End Sub

    Public Sub EditHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.EditHandler
        ' The toolbar edit runs the same code as the button, including the check that a scenario
        ' is selected.
        btnEdit_Click(o, e)
    End Sub

    Public Sub RenameHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.RenameHandler

    End Sub

    Public Sub [RemoveHandler](ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.[RemoveHandler]

    End Sub

    Public Sub CopyHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.CopyHandler

    End Sub

    Public Sub GraphHandler(ByVal o As Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.GraphHandler

    End Sub

    Public Sub ResetHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Implements Interfaces.IToolBarButtons.ResetHandler

    End Sub

#End Region

#Region " Unused Toolbar Button Tooltips "

    ''' <summary>
    ''' Each toolbar tooltip property returns an empty string; the form sets its own tooltips on its
    ''' controls in the constructor.
    ''' </summary>
    Public ReadOnly Property TTOpen() As String Implements Interfaces.IToolBarButtons.TTOpen
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property TTEdit() As String Implements Interfaces.IToolBarButtons.TTEdit
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property TTCopy() As String Implements Interfaces.IToolBarButtons.TTCopy
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property TTGraph() As String Implements Interfaces.IToolBarButtons.TTGraph
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property TTSave() As String Implements Interfaces.IToolBarButtons.TTSave
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property TTNew() As String Implements Interfaces.IToolBarButtons.TTNew
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property TTNewFolder() As String Implements Interfaces.IToolBarButtons.TTNewFolder
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property TTRemove() As String Implements Interfaces.IToolBarButtons.TTRemove
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property TTRename() As String Implements Interfaces.IToolBarButtons.TTRename
        Get
            Return ""
        End Get
    End Property

    Public ReadOnly Property TTReset() As String Implements Interfaces.IToolBarButtons.TTReset
        Get
            Return ""
        End Get
    End Property

#End Region

#End Region

#Region " hasFocus "

#Region " Fields "

    ''' <summary>
    ''' Raised when the mouse enters pnlContainer, not when the form gets keyboard focus.
    ''' </summary>
    Public Event hasFocus()

#End Region

#Region " Event Handlers "

    Private Sub pnlContainer_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlContainer.MouseEnter
        RaiseEvent hasFocus()
    End Sub

#End Region

#End Region

#Region " ClimateScenario_Changed "

#Region " Fields "

    ''' <summary>
    ''' Carries the SPUGroupClimateScenarioID of the scenario chosen in btnEdit_Click.
    ''' </summary>
    Public Event ClimateScenario_Changed(ByVal ClimateScenarioID As Integer)

#End Region

#End Region

#End Region

End Class
