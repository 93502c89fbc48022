' Shows the shared classifier-set table in a grid and lets the user add the combination selected
' in an embedded ucFTC control as a new classifier set. A WithEvents field points at that same
' shared table, so any row change or delete in it enables Save and Cancel and highlights Save.
' Save writes pending changes with UpdateDataSet, and Cancel reloads with LoadDataSet and rebinds
' the grid. Add, Save and Cancel all put the buttons back to their idle look. Every handler logs
' exceptions instead of showing them.
Imports System.Threading
Imports StringUtilities.StringUtilities
Public Class FrmForestType
    ''' <summary>
    ''' This is the same table the grid displays, so its row events mark the form as having unsaved
    ''' edits.
    ''' </summary>
    Private WithEvents tblClassifierSets As GeneratedDataset.ClassifierSetsData.tblClassifierSetsDataTable = GeneratedDataset.ClassifierSetsForm.Table
    Private dtForestTypeDetails As DataTable
    Private dvClassifierset As DataView
    Private dvAllClassifierset As DataView

    Public Sub New()
        ' The UI culture is set before InitializeComponent, so resources loaded by the designer
        ' code use culture ci.
        Thread.CurrentThread.CurrentUICulture = ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        GeneratedDataset.ClassifierSetsForm.Table.Columns("ClassifierSetID").ColumnMapping = Data.MappingType.Hidden
        GeneratedDataset.ClassifierSetsForm.Table.Columns("HasGrowthCurve").ColumnMapping = Data.MappingType.Hidden

        dvAllClassifierset = New DataView(GeneratedDataset.ClassifierSetsForm.Table)
        ' One filtered view serves both the constructor binding and the rebinding in
        ' btnCancel_Click.
        dvAllClassifierset.RowFilter = "ClassifierSetID <> -1"
        Me.dgClassifierSets.DataSource = dvAllClassifierset

        Dim cm As CurrencyManager
        Dim tableStyle As New DataGridTableStyle

        dgClassifierSets.TableStyles.Clear()
        dgClassifierSets.TableStyles.Add(tableStyle)

        With tableStyle
            .AlternatingBackColor = Color.GhostWhite
            .GridLineColor = Color.LightBlue
            .HeaderFont = New Font("Microsoft Sans Serif", 9, FontStyle.Regular)
            .SelectionBackColor = Color.Teal
            .SelectionForeColor = Color.PaleGreen
            .MappingName = GeneratedDataset.ClassifierSetsForm.Table.TableName
            .PreferredColumnWidth = 100
            .PreferredRowHeight = 15
            .AllowSorting = False

            'set Name column header and width
            .GridColumnStyles("Name").HeaderText = GetStringResource("Name")
            .GridColumnStyles("Name").Width = 220
        End With

        'creates instance of control
        ftcControl = New ucFTC.clucFTC
        'adds control to content panel
        Panel3.Controls.Add(ftcControl)
        ftcControl.Dock = DockStyle.Fill

        'setting datagrid
        cm = CType(Me.BindingContext(Me.dgClassifierSets.DataSource, Me.dgClassifierSets.DataMember), CurrencyManager)
        ' cm.List is dvAllClassifierset. Turning off AllowNew removes the grid's new-row line, so
        ' rows are added only through btnAdd.
        CType(cm.List, DataView).AllowNew = False

    End Sub
    Private ftcControl As ucFTC.clucFTC

    Private Sub FrmForestType_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Setting a WithEvents field to Nothing detaches its handlers, so the disposed form stops
        ' receiving the shared table's row events.
        tblClassifierSets = Nothing
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try


            Dim cs As String = ftcControl.selFT
            Dim pk As GeneratedDataset.ClassifierSetsData.tblClassifierSetsRow

            ' Check ClassifierSet Name is current. Otherwise create new name and add to the database
            ' These cases must be checked before UpdateDataSet
            Dim exists As Boolean = False
            ' Quotes are doubled for the filter expression: Oak's becomes Name='Oak''s'. Only
            ' whether at least one row matches is used.
            For Each pk In GeneratedDataset.ClassifierSetsForm.Table.Select("Name='" & Replace(cs, "'", "''") & "'")
                exists = True
                Exit For
            Next
            If Not exists Then
                'Add ClassifierSet - for combination of current classifier and current classifier values.
                GeneratedDataset.ClassifierSetsForm.AddClassifierSet(cs, False)
                GeneratedDataset.ClassifierSetsForm.GetInstance.UpdateDataSet()
                ' The save leaves nothing pending, so the highlight added by the row events is
                ' cleared.
                btnSave.BackColor = SystemColors.ActiveCaption
                btnSave.ForeColor = SystemColors.ActiveCaptionText
                btnSave.Enabled = False
                btnCancel.Enabled = False
            Else
                Dim message As String = String.Format(GetStringResource("StandTypeExists"), cs)
                Dim caption As String = String.Format(GetStringResource("StandTypeExistsTitle"))
                MessageBox.Show(message, caption, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception

            ' Failures are only logged, so the user gets no message.
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            GeneratedDataset.ClassifierSetsForm.GetInstance.UpdateDataSet()
            btnSave.BackColor = SystemColors.ActiveCaption
            btnSave.ForeColor = SystemColors.ActiveCaptionText
            btnSave.Enabled = False
            btnCancel.Enabled = False

        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            ' Reloading discards unsaved edits. The grid is then rebound to the same filtered view
            ' and made read-only.
            GeneratedDataset.ClassifierSetsForm.GetInstance.LoadDataSet()
            dgClassifierSets.SetDataBinding(dvAllClassifierset, "")
            dgClassifierSets.ReadOnly = True
            btnSave.BackColor = SystemColors.ActiveCaption
            btnSave.ForeColor = SystemColors.ActiveCaptionText
            btnSave.Enabled = False
            btnCancel.Enabled = False
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub

    Private Sub tblClassifierSets_tblClassifierSetsRowChanged(ByVal sender As Object, ByVal e As GeneratedDataset.ClassifierSetsData.tblClassifierSetsRowChangeEvent) Handles tblClassifierSets.tblClassifierSetsRowChanged
        Try
            ' This fires for any change to the shared table, including changes made outside this
            ' form.
            btnSave.Enabled = True
            btnCancel.Enabled = True
            btnSave.BackColor = SystemColors.Info
            btnSave.ForeColor = SystemColors.InfoText

        Catch ex As Exception

            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub
    Private Sub tblClassifierSets_tblClassifierSetsRowDeleted(ByVal sender As Object, ByVal e As GeneratedDataset.ClassifierSetsData.tblClassifierSetsRowChangeEvent) Handles tblClassifierSets.tblClassifierSetsRowDeleted
        Try
            ' Deleted rows count as pending edits in the same way as changed rows.
            btnSave.Enabled = True
            btnCancel.Enabled = True
            btnSave.BackColor = SystemColors.Info
            btnSave.ForeColor = SystemColors.InfoText
        Catch ex As Exception
            Logger.Log.WriteLine(ex.ToString, Logger.EnumModule.LogIcons.Error)
        End Try
    End Sub
End Class
