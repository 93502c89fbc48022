' Dialog that lists the result databases recorded in the archive index and lets the user move them
' between an archive list and an analysis list. On construction it refreshes the index and places
' each result in the analysis list if the shared RRDBsCollection already holds it, otherwise in
' the archive list. Add and Remove move selected entries across and update that collection in
' step. A side panel shows details of a single selected result and can be shown or hidden.
#Region " Imports "

Imports System.ComponentModel
Imports System.Xml.Schema
Imports System.Threading
Imports System.Data.Odbc
Imports System.IO
Imports [Global]

#End Region

Public Class frmRRDBSelector

#Region " Subs & Functions "

    ''' <summary>
    ''' The UI culture is set before InitializeComponent so the controls are built under it, and the
    ''' lists are filled before the preselection below searches them.
    ''' </summary>
    Public Sub New(ByVal showInfoPanel As Boolean, Optional ByVal rrdbObjToSelect As DBDesc = Nothing)
        MyBase.New()

        Thread.CurrentThread.CurrentUICulture = [Global].StringUtilities.ci

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        LoadResultsFromAI()

        If showInfoPanel = True Then
            If Not (rrdbObjToSelect Is Nothing) Then   'see if we should select anything in particular
                Dim itemSelected As Boolean = False
                Dim rrdb As DBDesc
                ' Matching is by simID only; the analysis list is searched only if no archive item
                ' matched, so at most one item is selected, and only when the info panel is shown.
                For Each rrdb In lstArchRRDBs.Items
                    If rrdb.simID = rrdbObjToSelect.simID Then
                        lstArchRRDBs.SelectedItem = rrdb
                        itemSelected = True
                        Exit For
                    End If
                Next

                If itemSelected = False Then
                    For Each rrdb In lstRRDBs4Analysis.Items
                        If rrdb.simID = rrdbObjToSelect.simID Then
                            lstRRDBs4Analysis.SelectedItem = rrdb
                            itemSelected = True
                            Exit For
                        End If
                    Next
                End If
            End If

            Me.ShowInfoPanel()
        Else
            HideInfoPanel()
        End If

    End Sub

    Private Sub DisplayProjectsResults(ByVal projectID As Int32, ByVal projName As String, ByVal projPath As String, ByVal projDesc As String)

        'Retrieve all Simulations for one project
        Dim strWhereClause As String = "InputDBID = " & projectID & ""
        strWhereClause += " AND ResultsDBPath <> '' AND ResultsDBName <> ''"
        Dim simRows As DataRow() = ArchiveIndexDataset.SimulationController.Table.Select(strWhereClause)

        Dim simRow As DataRow
        For Each simRow In simRows
            ' see if this item is currently being displayed for analysis
            Dim rrdb As New DBDesc(RowOps.ToInt(simRow, "SimulationID"), _
                                                  RowOps.ToDate(simRow, "CompletedAt"), _
                                                  RowOps.ToString(simRow, "Description"), _
                                                  RowOps.ToString(simRow, "Name"), _
                                                  RowOps.ToString(simRow, "Author"), _
                                                  projName, _
                                                  projPath, _
                                                  projectID, _
                                                  projDesc, RowOps.ToString(simRow, "ResultsDBPath"), _
                                                RowOps.ToString(simRow, "ResultsDBName"))
            ' Membership in the RRDBsCollection singleton decides the starting list, matching
            ' results added to that collection before the form opened.
            If RRDBsCollection.GetInstance().Exists(rrdb) = True Then
                Me.lstRRDBs4Analysis.Items.Add(rrdb)
            Else
                Me.lstArchRRDBs.Items.Add(rrdb)
            End If

        Next simRow
    End Sub

    Private Sub LoadResultsFromAI()
        'Load all results for a project
        'Also loads all results for all projects

        'Update the Projects and Simulations that Post Results will use
        ArchiveIndexDataset.Utilities.DoRefreshAll()

        'Get all Projects and Move through each Project's set of Result Databases
        Dim dt As DataTable = ArchiveIndexDataset.InputDbController.Table

        Dim dr As DataRow
        For Each dr In dt.Rows
            DisplayProjectsResults(CType(dr.Item("Inputdbid"), Integer), dr.Item("Name").ToString, dr.Item("Path").ToString, dr.Item("Description").ToString)
        Next
    End Sub

    Private Sub btnInfoToggle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInfoToggle.Click
        ' The button caption doubles as panel state: >> means hidden and << means shown, as set by
        ' ShowInfoPanel and HideInfoPanel.
        If btnInfoToggle.Text = ">>" Then
            ShowInfoPanel()
        Else
            HideInfoPanel()
        End If
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        ' Selected items are copied out first because AddRRDBsToBasket removes them from the list,
        ' which would change SelectedItems during the loop.
        Dim rrdbs As New ArrayList

        Dim rrdb As DBDesc
        For Each rrdb In Me.lstArchRRDBs.SelectedItems
            rrdbs.Add(rrdb)
        Next

        AddRRDBsToBasket(rrdbs)
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click
        Dim rrdbs As New ArrayList

        Dim rrdb As DBDesc
        For Each rrdb In Me.lstRRDBs4Analysis.SelectedItems
            rrdbs.Add(rrdb)

            'check to see if this result was selected as the result to run
            'against the monitor settings by comparing using info
            If Path.Combine(rrdb.DBFilePath, rrdb.DBFileName).Trim.ToUpper = Path.Combine(Options.getInstance("", True).RunResultsDbPath, Options.getInstance("", True).RunResultsDbFileName).Trim.ToUpper Then
                Options.getInstance("", True).RunResultsDbPath = ""
                Options.getInstance("", True).RunResultsDbFileName = ""
                Options.getInstance("", True).save()
            End If
        Next

        RemoveRRDBsFromBasket(rrdbs)
    End Sub

    Private Sub btnDone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDone.Click
        Me.Close()
    End Sub

    Private Sub lstArchRRDBs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstArchRRDBs.SelectedIndexChanged
        ' Details show only for a single selection; with none or several selected the info box
        ' keeps its last content.
        If Me.lstArchRRDBs.SelectedItems IsNot Nothing AndAlso Me.lstArchRRDBs.SelectedItems.Count = 1 Then
            DisplayRRDBinfo(CType(Me.lstArchRRDBs.SelectedItem, DBDesc))
        End If
    End Sub

    Private Sub lstRRDBs4Analysis_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstRRDBs4Analysis.SelectedIndexChanged
        If Me.lstRRDBs4Analysis.SelectedItems IsNot Nothing AndAlso Me.lstRRDBs4Analysis.SelectedItems.Count = 1 Then
            DisplayRRDBinfo(CType(Me.lstRRDBs4Analysis.SelectedItem, DBDesc))
        End If
    End Sub

    Private Sub ShowInfoPanel()
        Me.pnlRight.Visible = True
        ' The panel sits just past the toggle button and the form widens to its right edge plus 10
        ' pixels; the anchors make resizing stretch the info panel.
        Me.pnlRight.Left = btnInfoToggle.Left + btnInfoToggle.Width
        Me.pnlLeft.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom
        Me.btnInfoToggle.Anchor = AnchorStyles.Left Or AnchorStyles.Top
        Me.btnDone.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Me.Width = Me.pnlRight.Left + Me.pnlRight.Width + 10
        Me.btnInfoToggle.Text = "<<"
        Me.pnlRight.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom Or AnchorStyles.Top
    End Sub

    Private Sub HideInfoPanel()
        Me.pnlRight.Visible = False
        Me.pnlRight.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Bottom
        ' The form shrinks to 10 pixels past where the hidden panel starts, and the swapped
        ' anchors let the left panel and buttons follow the right edge.
        Me.Width = Me.pnlRight.Left + 10
        Me.pnlLeft.Anchor = AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Bottom Or AnchorStyles.Top
        Me.btnInfoToggle.Anchor = AnchorStyles.Right Or AnchorStyles.Top
        Me.btnDone.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.btnInfoToggle.Text = ">>"
    End Sub

    Private Sub DisplayRRDBinfo(ByVal rrdb As DBDesc)
        rrdb.RichDisplay_boldHeaders(Me.rtbResultInfo)
    End Sub

    ''' <summary>
    ''' Each DBDesc moves across and joins the shared RRDBsCollection, the same collection
    ''' DisplayProjectsResults checks when the form is built.
    ''' </summary>
    Private Sub AddRRDBsToBasket(ByVal rrdbs As ArrayList)
        For Each rrdb As DBDesc In rrdbs
            Me.lstArchRRDBs.Items.Remove(rrdb)
            Me.lstRRDBs4Analysis.Items.Add(rrdb)
            RRDBsCollection.GetInstance().Add(rrdb)
        Next
    End Sub

    Private Sub RemoveRRDBsFromBasket(ByVal rrdbs As ArrayList)
        ' Reverse of AddRRDBsToBasket: the result returns to the archive list and leaves the
        ' shared collection.
        For Each rrdb As DBDesc In rrdbs
            Me.lstRRDBs4Analysis.Items.Remove(rrdb)
            Me.lstArchRRDBs.Items.Add(rrdb)
            RRDBsCollection.GetInstance().Remove(rrdb)
        Next
    End Sub

#End Region

End Class
