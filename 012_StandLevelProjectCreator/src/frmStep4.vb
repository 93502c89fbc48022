' Lets the user build the project's list of disturbance types by copying rows from the default
' disturbance-type table into an internal table. One view of that internal table feeds the
' selected-types list box and both the historic and last-pass combo boxes. The constructor and
' RefreshDataBindings run the same setup in the same order: the internal table is built, bound,
' and then seeded with the fire row. Adding and removing rows rebuilds the shared list of selected
' names. On Next, the internal table is written as project records, and each forest stand gets a
' lookup row holding the chosen historic and last-pass types.
Option Strict Off
Option Explicit On
Imports StandLevelProjectCreator.Util
Imports StandLevelProjectCreator.Global

Public Class frmStep4

    ''' <summary>
    ''' Chosen types, one row per entry, holding the default type ID, the display name and a Counter
    ''' that tells copies of the same default type apart.
    ''' </summary>
    Private dtAddedDistType As DataTable
    Private dvSelectedDistType As DataView
    Private dvDefaultDistType As DataView


    ''' <summary>
    ''' Display names of the selected types, in dtAddedDistType row order, rebuilt after each add or
    ''' remove. Being Shared, it is one list for all instances, and each new form or refresh
    ''' replaces it.
    ''' </summary>
    Public Shared aryLstSelectedDefaultDistTypes As ArrayList

    ''' <summary>
    ''' DistTypeID of every row of the default table, in table order.
    ''' </summary>
    Private aryLstDefaultDisturbanceTypes As ArrayList


    Private historicalDistType As Int16
    Private lastPassDistType As Int16
    Public Shared step4Done As Boolean ' indicating whether the step4 was done before
    Public Shared stepInBackStatus As Boolean ' indicating whether the step4 was before done before going in step 3
    Public Shared DisposeAllOldToCreateNew As Boolean 'if old project open start of with new file
    'The disturbance types are loaded in the default form and the shortcuts to them is made at the different levels

    '1st level (AllsystemWise) (default created -"Harvest")
    '2nd level (Project level)

    Public Event EventBackClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event EventNextClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Event EventCancelClicked(ByVal sender As System.Object, ByVal e As System.EventArgs)

    Public Sub New()
        MyBase.New()

        'Needing following line for some components for which Designer produces incorrect code, 
        'according to the team of VB.NET. 
        System.Threading.Thread.CurrentThread.CurrentUICulture = ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        aryLstDefaultDisturbanceTypes = New ArrayList
        aryLstSelectedDefaultDistTypes = New ArrayList


        '---- Create internal table (used for last and historical types)

        BuildInternalDistTable()


        ' Binding reads dtAddedDistType.DefaultView, so it must follow BuildInternalDistTable;
        ' AddFireDefault comes after so the fire row appears through the bound view.
        InitBindAll()


        GetAllDefaultDisturbanceTypes()

        AddFireDefault()

        SetToolTips()
    End Sub
    ''' <summary>
    ''' Starts over with a new internal table and view, so earlier choices are dropped and only the
    ''' fire row remains; the controls are rebound to the new view.
    ''' </summary>
    Public Sub RefreshDataBindings()

        aryLstDefaultDisturbanceTypes = New ArrayList
        aryLstSelectedDefaultDistTypes = New ArrayList


        '---- Create internal table (used for last and historical types)

        BuildInternalDistTable()


        InitBindAll()


        GetAllDefaultDisturbanceTypes()

        AddFireDefault()

        SetToolTips()

    End Sub
    Private Sub BuildInternalDistTable()
        Dim DefaultDistTypeID As DataColumn
        Dim DistTypeName As DataColumn
        Dim Counter As DataColumn

        dtAddedDistType = New DataTable("AddedDistTypes")

        ' ID and Counter are Int16, matching the CShort comparisons in btnSelect_Click.
        DefaultDistTypeID = New DataColumn("DefaultDistTypeID", System.Type.GetType("System.Int16"))
        DistTypeName = New DataColumn("DistTypeName", System.Type.GetType("System.String"))
        Counter = New DataColumn("Counter", System.Type.GetType("System.Int16"))

        dtAddedDistType.Columns.Add(DefaultDistTypeID)
        dtAddedDistType.Columns.Add(DistTypeName)
        dtAddedDistType.Columns.Add(Counter)


    End Sub
    Private Sub InitBindAll()

        ''---- Bind Default Dist Types form to lbDefaultDisturbanceTypes
        dvDefaultDistType = ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table.DefaultView
        lbDefaultDisturbanceTypes.DataSource = dvDefaultDistType
        lbDefaultDisturbanceTypes.DisplayMember = "DistTypeName"
        lbDefaultDisturbanceTypes.ValueMember = "DistTypeID"

        ''---- Bind Selected Dist Types internal table to lbSelectedDisturbanceTypes
        dvSelectedDistType = dtAddedDistType.DefaultView
        lbSelectedDisturbanceTypes.DataSource = dvSelectedDistType
        lbSelectedDisturbanceTypes.DisplayMember = "DistTypeName"
        lbSelectedDisturbanceTypes.ValueMember = "DefaultDistTypeID"

        ''---- Bind cbHistoricDistType to Table defined by the selected dist types 
        cbHistoricDistType.BindingContext = New BindingContext
        cbHistoricDistType.DataSource = dvSelectedDistType
        cbHistoricDistType.DisplayMember = "DistTypeName"
        ' The value is the name, not the ID, because btnDone_Click resolves it with GetIDFromName;
        ' the "(n)" suffix on copies keeps names distinct.
        cbHistoricDistType.ValueMember = "DistTypeName"


        ''---- Bind cbLastPassDistType to Table defined by the selected dist types 
        cbLastPassDistType.BindingContext = New BindingContext
        cbLastPassDistType.DataSource = dvSelectedDistType
        cbLastPassDistType.DisplayMember = "DistTypeName"
        cbLastPassDistType.ValueMember = "DistTypeName"
        AddHandler dvSelectedDistType.ListChanged, AddressOf KeepDistTypeSelections

    End Sub

    ''' <summary>Mono's combo boxes drop their selection when rows are added to or removed from their list: each shows its binding's row again.</summary>
    Private Sub KeepDistTypeSelections(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs)
        ' Each combo's position comes from its own currency manager, as set up in InitBindAll.
        cbHistoricDistType.SelectedIndex = cbHistoricDistType.BindingContext(dvSelectedDistType).Position
        cbLastPassDistType.SelectedIndex = cbLastPassDistType.BindingContext(dvSelectedDistType).Position
    End Sub

    Private Sub GetAllDefaultDisturbanceTypes()

        Dim distType As ArchiveIndexDataset.DisturbanceTypeDefaultData.tblDisturbanceTypeDefaultRow

        ' Each row is taken as the typed default row to read DistTypeID.
        For Each distType In ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table.Rows
            aryLstDefaultDisturbanceTypes.Add(distType.DistTypeID)
        Next distType


    End Sub
    Private Sub SetToolTips()
        SetToolTip(tips, btnSelect, GetStringResource("tipAddDistType"))

        SetToolTip(tips, btnRemove, GetStringResource("tipRemoveDistType"))

        SetToolTip(tips, btnNextStep4, GetStringResource("tipNextStep"))

        SetToolTip(tips, btnCancel, GetStringResource("tipCancelStep"))

    End Sub


    ''' <summary>
    ''' Fire is default type ID 1, added with counter 0 and its plain name; btnRemove_Click refuses
    ''' to delete exactly this row. Requires the default table to hold a row with ID 1.
    ''' </summary>
    Private Sub AddFireDefault()
        Dim Fire As DataRow

        Fire = dtAddedDistType.NewRow
        Fire("DefaultDistTypeId") = 1
        Fire("DistTypeName") = ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table.FindByDistTypeID(1).DistTypeName
        Fire("Counter") = 0
        dtAddedDistType.Rows.Add(Fire)
        aryLstSelectedDefaultDistTypes.Add(Fire("DistTypeName"))

    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Dim rowView As DataRowView
        Dim selectedDist As ListBox.SelectedObjectCollection
        Dim row As DataRow
        Dim rowSel As DataRow

        Dim selectdefaultDistType As Int16
        Dim counter As Int16


        selectedDist = lbDefaultDisturbanceTypes.SelectedItems

        If selectedDist.Count = 0 Then

            MessageBox.Show(GetStringResource("SelectDefaultDistTypeForAdding"), GetStringResource("AddDistType"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else
            '---- Add the row with one in counter 

            For Each rowView In selectedDist
                ' Each selected item of the default list is a DataRowView of dvDefaultDistType.
                selectdefaultDistType = CShort(rowView.Row("DistTypeID"))
                counter = 0

                ' Example: if rows of type 5 exist with counters 0 and 2, the scan ends with
                ' counter 3, so the new row is named with "(3)". The scan includes rows added
                ' earlier in this same click, so selecting two types still numbers each copy in
                ' turn.
                For Each rowSel In dtAddedDistType.Rows
                    ' Take one more than the highest counter of this type already selected, so
                    ' each copy gets a distinct counter.
                    If CShort(rowSel("DefaultDistTypeId")) = selectdefaultDistType AndAlso CShort(rowSel("Counter")) >= counter Then
                        counter = CShort(rowSel("Counter")) + 1
                    End If
                Next rowSel
                row = dtAddedDistType.NewRow
                row("DefaultDistTypeId") = selectdefaultDistType
                row("Counter") = counter

                ' The first copy keeps the plain name; later copies get the "(n)" suffix so the
                ' combo values stay unique.
                If counter = 0 Then
                    row("DistTypeName") = ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table.FindByDistTypeID(selectdefaultDistType).DistTypeName
                Else
                    row("DistTypeName") = ArchiveIndexDataset.DisturbanceTypeDefaultForm.Table.FindByDistTypeID(selectdefaultDistType).DistTypeName + "(" + CStr(counter) + ")"
                End If
                dtAddedDistType.Rows.Add(row)
            Next rowView
        End If
        ' The names list is rebuilt from the table so it follows row order after the additions.
        aryLstSelectedDefaultDistTypes.Clear()
        For Each rowSel In dtAddedDistType.Rows
            aryLstSelectedDefaultDistTypes.Add(rowSel("DistTypeName"))
        Next rowSel

    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim indexSel As Integer
        Dim selSel As ListBox.SelectedIndexCollection
        Dim aryLstIndex As ArrayList
        Dim removeIndex As Integer
        Dim skips As Integer
        Dim rowSel As DataRow

        selSel = lbSelectedDisturbanceTypes.SelectedIndices

        If selSel.Count = 0 Then

            MessageBox.Show(GetStringResource("SelectDistTypeForRemoving"), GetStringResource("RemvoeDistType"), MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        Else

            aryLstIndex = New ArrayList

            ' Indices are copied first because deleting rows changes the list box's items and
            ' therefore its SelectedIndices collection.
            For Each indexSel In selSel
                aryLstIndex.Add(indexSel)
            Next indexSel

            ' Delete on a row still in the Added state removes it from Rows at once, shifting
            ' later rows down. Example: with indices 1 and 3 selected, row 1 goes, skips becomes
            ' 1, and original row 3 is then found at 2. This relies on the indices being taken in
            ' ascending list order.
            skips = 0

            For Each removeIndex In aryLstIndex

                ' Any non-fire type may be removed, and so may fire copies with a counter above 0.
                ' The counter-0 fire row stays and a warning is shown; skips is not increased,
                ' since nothing moved.
                If dtAddedDistType.Rows(removeIndex - skips)("DefaultDistTypeId") <> 1 Then
                    dtAddedDistType.Rows(removeIndex - skips).Delete()
                    skips = skips + 1

                ElseIf dtAddedDistType.Rows(removeIndex - skips)("counter") <> 0 Then
                    dtAddedDistType.Rows(removeIndex - skips).Delete()
                    skips = skips + 1
                ElseIf dtAddedDistType.Rows(removeIndex - skips)("counter") = 0 Then
                    MessageBox.Show(GetStringResource("RequiredFireDisturbance"), GetStringResource("RemvoeDistType"), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Next removeIndex

        End If

        ' Rebuilt after removal so the shared names match the remaining rows.
        aryLstSelectedDefaultDistTypes.Clear()
        For Each rowSel In dtAddedDistType.Rows
            aryLstSelectedDefaultDistTypes.Add(rowSel("DistTypeName"))
        Next rowSel

    End Sub


    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNextStep4.Click
        Dim success As Boolean
        Dim historic As Int16
        Dim lastDist As Int16
        Dim counter As Int16
        Dim sC As Int16

        ' After the user went back from this step, the records written earlier are deleted before
        ' they are added again, and the flag is cleared.
        If stepInBackStatus = True Then
            ProjectRecords.DeleteForStep4()
            stepInBackStatus = False
        End If

        Me.Cursor = Cursors.WaitCursor
        ''Add DisturbanceType Related Records
        success = ProjectRecords.AddDisturbanceTypeRelatedRecords(dtAddedDistType)

        ' SelectedValue is the displayed name (see ValueMember), turned into an ID in the
        ' generated disturbance-type table.
        historic = GeneratedDataset.DisturbanceTypeForm.GetIDFromName(CStr(cbHistoricDistType.SelectedValue))
        lastDist = GeneratedDataset.DisturbanceTypeForm.GetIDFromName(CStr(cbLastPassDistType.SelectedValue))

        ' Stand numbers 1 to standNumbers are looked up as InventoryID values; only stands whose
        ' land class passes IsStandForesType get a scenario lookup row.
        For counter = 1 To ProjectRecords.standNumbers
            sC = GeneratedDataset.InventoryForm.Table.FindByInventoryID(counter).LandClass
            If IsStandForesType(sC) Then
                success = GeneratedDataSetWrapper.StandInitDistScenarioLookupForm.AddRow(DEFAULT_KEY, counter, historic, lastDist)
            End If
        Next counter

        ' step4Done marks the step as finished; the form hides itself and restores the cursor
        ' before the wizard is told to move on.
        step4Done = True
        Visible = False
        Me.Cursor = Cursors.Default

        RaiseEvent EventNextClicked(sender, e)
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        ' Cancel only raises the event; the form and its table are left as they are.
        RaiseEvent EventCancelClicked(sender, e)
    End Sub

    Private Sub btnBackStep4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackStep4.Click
        ' Going back marks the step as not finished, so it must be completed again.
        step4Done = False
        Me.Visible = False
        RaiseEvent EventBackClicked(sender, e)

    End Sub
End Class
