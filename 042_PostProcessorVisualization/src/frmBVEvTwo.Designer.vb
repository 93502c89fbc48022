Partial Class frmBVEvTwo
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            ' Hands back the shared results DB link borrowed in initialize, so it outlives this form.
            pnlRRDB.Controls.Clear()
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmBVEvTwo))
        Me.grbCategories = New System.Windows.Forms.GroupBox
        Me.llblDistUnRecog = New System.Windows.Forms.LinkLabel
        Me.llblDistTransfers = New System.Windows.Forms.LinkLabel
        Me.llblDisturbanceEmissions = New System.Windows.Forms.LinkLabel
        Me.llblEcosystemTransfers = New System.Windows.Forms.LinkLabel
        Me.llblEcoInd = New System.Windows.Forms.LinkLabel
        Me.llblPoolChanges = New System.Windows.Forms.LinkLabel
        Me.llblDistArea = New System.Windows.Forms.LinkLabel
        Me.llblAgeClasses = New System.Windows.Forms.LinkLabel
        Me.llblAgeClassesByTimeStep = New System.Windows.Forms.LinkLabel
        Me.llblStocks = New System.Windows.Forms.LinkLabel
        Me.btnCloseSelectableItemTabPage = New System.Windows.Forms.Button
        Me.pnlCategories = New System.Windows.Forms.Panel
        Me.grpFiltersSelected = New System.Windows.Forms.GroupBox
        Me.btnRemoveFilter = New System.Windows.Forms.Button
        Me.lstAppliedFilters = New System.Windows.Forms.ListBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDone = New System.Windows.Forms.Button
        Me.grbFeedBackBox = New System.Windows.Forms.GroupBox
        Me.btnClearCLB = New System.Windows.Forms.Button
        Me.lstItemsToBeViewed = New System.Windows.Forms.ListBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.pnlSelectionResults = New System.Windows.Forms.Panel
        Me.pnlTabContainer = New System.Windows.Forms.Panel
        Me.pnlRRDB = New System.Windows.Forms.Panel
        Me.grbTabs = New System.Windows.Forms.GroupBox
        Me.TabMain = New System.Windows.Forms.TabControl
        Me.tpQueries = New System.Windows.Forms.TabPage
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.btnSummation = New System.Windows.Forms.Button
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.pnlQueryContainer = New System.Windows.Forms.Panel
        Me.tpFilters = New System.Windows.Forms.TabPage
        Me.pnlFilterButton = New System.Windows.Forms.Panel
        Me.btnApplyFilter = New System.Windows.Forms.Button
        Me.pnlFilterContainer = New System.Windows.Forms.Panel
        Me.tpProperties = New System.Windows.Forms.TabPage
        Me.tpSQLClause = New System.Windows.Forms.TabPage
        Me.grbCategories.SuspendLayout()
        Me.pnlCategories.SuspendLayout()
        Me.grpFiltersSelected.SuspendLayout()
        Me.grbFeedBackBox.SuspendLayout()
        Me.pnlSelectionResults.SuspendLayout()
        Me.pnlTabContainer.SuspendLayout()
        Me.grbTabs.SuspendLayout()
        Me.TabMain.SuspendLayout()
        Me.tpQueries.SuspendLayout()
        Me.pnlButtons.SuspendLayout()
        Me.tpFilters.SuspendLayout()
        Me.pnlFilterButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'grbCategories
        '
        resources.ApplyResources(Me.grbCategories, "grbCategories")
        Me.grbCategories.Controls.Add(Me.llblDistUnRecog)
        Me.grbCategories.Controls.Add(Me.llblDistTransfers)
        Me.grbCategories.Controls.Add(Me.llblDisturbanceEmissions)
        Me.grbCategories.Controls.Add(Me.llblEcosystemTransfers)
        Me.grbCategories.Controls.Add(Me.llblEcoInd)
        Me.grbCategories.Controls.Add(Me.llblPoolChanges)
        Me.grbCategories.Controls.Add(Me.llblDistArea)
        Me.grbCategories.Controls.Add(Me.llblAgeClasses)
        Me.grbCategories.Controls.Add(Me.llblAgeClassesByTimeStep)
        Me.grbCategories.Controls.Add(Me.llblStocks)
        Me.grbCategories.Controls.Add(Me.btnCloseSelectableItemTabPage)
        Me.grbCategories.Name = "grbCategories"
        Me.grbCategories.TabStop = False
        '
        'llblDistUnRecog
        '
        resources.ApplyResources(Me.llblDistUnRecog, "llblDistUnRecog")
        Me.llblDistUnRecog.Name = "llblDistUnRecog"
        CType(Me.llblDistUnRecog, System.Windows.Forms.Label).TabStop = True
        '
        'llblDistTransfers
        '
        resources.ApplyResources(Me.llblDistTransfers, "llblDistTransfers")
        Me.llblDistTransfers.Name = "llblDistTransfers"
        CType(Me.llblDistTransfers, System.Windows.Forms.Label).TabStop = True
        Me.llblDistTransfers.UseCompatibleTextRendering = True
        '
        'llblDisturbanceEmissions
        '
        resources.ApplyResources(Me.llblDisturbanceEmissions, "llblDisturbanceEmissions")
        Me.llblDisturbanceEmissions.Name = "llblDisturbanceEmissions"
        CType(Me.llblDisturbanceEmissions, System.Windows.Forms.Label).TabStop = True
        Me.llblDisturbanceEmissions.UseCompatibleTextRendering = True
        '
        'llblEcosystemTransfers
        '
        resources.ApplyResources(Me.llblEcosystemTransfers, "llblEcosystemTransfers")
        Me.llblEcosystemTransfers.Name = "llblEcosystemTransfers"
        CType(Me.llblEcosystemTransfers, System.Windows.Forms.Label).TabStop = True
        '
        'llblEcoInd
        '
        resources.ApplyResources(Me.llblEcoInd, "llblEcoInd")
        Me.llblEcoInd.Name = "llblEcoInd"
        CType(Me.llblEcoInd, System.Windows.Forms.Label).TabStop = True
        Me.llblEcoInd.UseCompatibleTextRendering = True
        '
        'llblPoolChanges
        '
        resources.ApplyResources(Me.llblPoolChanges, "llblPoolChanges")
        Me.llblPoolChanges.Name = "llblPoolChanges"
        CType(Me.llblPoolChanges, System.Windows.Forms.Label).TabStop = True
        '
        'llblDistArea
        '
        resources.ApplyResources(Me.llblDistArea, "llblDistArea")
        Me.llblDistArea.Name = "llblDistArea"
        CType(Me.llblDistArea, System.Windows.Forms.Label).TabStop = True
        '
        'llblAgeClasses
        '
        resources.ApplyResources(Me.llblAgeClasses, "llblAgeClasses")
        Me.llblAgeClasses.Name = "llblAgeClasses"
        CType(Me.llblAgeClasses, System.Windows.Forms.Label).TabStop = True
        '
        'llblAgeClassesByTimeStep
        '
        resources.ApplyResources(Me.llblAgeClassesByTimeStep, "llblAgeClassesByTimeStep")
        Me.llblAgeClassesByTimeStep.Name = "llblAgeClassesByTimeStep"
        CType(Me.llblAgeClassesByTimeStep, System.Windows.Forms.Label).TabStop = True
        '
        'llblStocks
        '
        resources.ApplyResources(Me.llblStocks, "llblStocks")
        Me.llblStocks.Name = "llblStocks"
        CType(Me.llblStocks, System.Windows.Forms.Label).TabStop = True
        '
        'btnCloseSelectableItemTabPage
        '
        resources.ApplyResources(Me.btnCloseSelectableItemTabPage, "btnCloseSelectableItemTabPage")
        Me.btnCloseSelectableItemTabPage.Name = "btnCloseSelectableItemTabPage"
        '
        'pnlCategories
        '
        resources.ApplyResources(Me.pnlCategories, "pnlCategories")
        Me.pnlCategories.Controls.Add(Me.grbCategories)
        Me.pnlCategories.Name = "pnlCategories"
        '
        'grpFiltersSelected
        '
        resources.ApplyResources(Me.grpFiltersSelected, "grpFiltersSelected")
        Me.grpFiltersSelected.Controls.Add(Me.btnRemoveFilter)
        Me.grpFiltersSelected.Controls.Add(Me.lstAppliedFilters)
        Me.grpFiltersSelected.Name = "grpFiltersSelected"
        Me.grpFiltersSelected.TabStop = False
        '
        'btnRemoveFilter
        '
        resources.ApplyResources(Me.btnRemoveFilter, "btnRemoveFilter")
        Me.btnRemoveFilter.Name = "btnRemoveFilter"
        '
        'lstAppliedFilters
        '
        resources.ApplyResources(Me.lstAppliedFilters, "lstAppliedFilters")
        Me.lstAppliedFilters.Name = "lstAppliedFilters"
        Me.lstAppliedFilters.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'btnDone
        '
        resources.ApplyResources(Me.btnDone, "btnDone")
        Me.btnDone.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnDone.Name = "btnDone"
        '
        'grbFeedBackBox
        '
        resources.ApplyResources(Me.grbFeedBackBox, "grbFeedBackBox")
        Me.grbFeedBackBox.Controls.Add(Me.btnClearCLB)
        Me.grbFeedBackBox.Controls.Add(Me.lstItemsToBeViewed)
        Me.grbFeedBackBox.Name = "grbFeedBackBox"
        Me.grbFeedBackBox.TabStop = False
        '
        'btnClearCLB
        '
        resources.ApplyResources(Me.btnClearCLB, "btnClearCLB")
        Me.btnClearCLB.Name = "btnClearCLB"
        '
        'lstItemsToBeViewed
        '
        resources.ApplyResources(Me.lstItemsToBeViewed, "lstItemsToBeViewed")
        Me.lstItemsToBeViewed.Name = "lstItemsToBeViewed"
        Me.lstItemsToBeViewed.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'pnlSelectionResults
        '
        resources.ApplyResources(Me.pnlSelectionResults, "pnlSelectionResults")
        Me.pnlSelectionResults.Controls.Add(Me.GroupBox1)
        Me.pnlSelectionResults.Controls.Add(Me.grbFeedBackBox)
        Me.pnlSelectionResults.Controls.Add(Me.grpFiltersSelected)
        Me.pnlSelectionResults.Controls.Add(Me.btnCancel)
        Me.pnlSelectionResults.Controls.Add(Me.btnDone)
        Me.pnlSelectionResults.Name = "pnlSelectionResults"
        '
        'pnlTabContainer
        '
        resources.ApplyResources(Me.pnlTabContainer, "pnlTabContainer")
        Me.pnlTabContainer.Controls.Add(Me.pnlRRDB)
        Me.pnlTabContainer.Controls.Add(Me.grbTabs)
        Me.pnlTabContainer.Name = "pnlTabContainer"
        '
        'pnlRRDB
        '
        resources.ApplyResources(Me.pnlRRDB, "pnlRRDB")
        Me.pnlRRDB.Name = "pnlRRDB"
        '
        'grbTabs
        '
        resources.ApplyResources(Me.grbTabs, "grbTabs")
        Me.grbTabs.Controls.Add(Me.TabMain)
        Me.grbTabs.Name = "grbTabs"
        Me.grbTabs.TabStop = False
        '
        'TabMain
        '
        resources.ApplyResources(Me.TabMain, "TabMain")
        Me.TabMain.Controls.Add(Me.tpQueries)
        Me.TabMain.Controls.Add(Me.tpFilters)
        Me.TabMain.Controls.Add(Me.tpProperties)
        Me.TabMain.Controls.Add(Me.tpSQLClause)
        Me.TabMain.Multiline = True
        Me.TabMain.Name = "TabMain"
        Me.TabMain.SelectedIndex = 0
        '
        'tpQueries
        '
        resources.ApplyResources(Me.tpQueries, "tpQueries")
        Me.tpQueries.Controls.Add(Me.pnlButtons)
        Me.tpQueries.Controls.Add(Me.pnlQueryContainer)
        Me.tpQueries.Name = "tpQueries"
        '
        'pnlButtons
        '
        resources.ApplyResources(Me.pnlButtons, "pnlButtons")
        Me.pnlButtons.Controls.Add(Me.btnSummation)
        Me.pnlButtons.Controls.Add(Me.btnSubmit)
        Me.pnlButtons.Name = "pnlButtons"
        '
        'btnSummation
        '
        resources.ApplyResources(Me.btnSummation, "btnSummation")
        Me.btnSummation.Name = "btnSummation"
        '
        'btnSubmit
        '
        resources.ApplyResources(Me.btnSubmit, "btnSubmit")
        Me.btnSubmit.Name = "btnSubmit"
        '
        'pnlQueryContainer
        '
        resources.ApplyResources(Me.pnlQueryContainer, "pnlQueryContainer")
        Me.pnlQueryContainer.Name = "pnlQueryContainer"
        '
        'tpFilters
        '
        resources.ApplyResources(Me.tpFilters, "tpFilters")
        Me.tpFilters.Controls.Add(Me.pnlFilterButton)
        Me.tpFilters.Controls.Add(Me.pnlFilterContainer)
        Me.tpFilters.Name = "tpFilters"
        '
        'pnlFilterButton
        '
        resources.ApplyResources(Me.pnlFilterButton, "pnlFilterButton")
        Me.pnlFilterButton.Controls.Add(Me.btnApplyFilter)
        Me.pnlFilterButton.Name = "pnlFilterButton"
        '
        'btnApplyFilter
        '
        resources.ApplyResources(Me.btnApplyFilter, "btnApplyFilter")
        Me.btnApplyFilter.Name = "btnApplyFilter"
        '
        'pnlFilterContainer
        '
        resources.ApplyResources(Me.pnlFilterContainer, "pnlFilterContainer")
        Me.pnlFilterContainer.Name = "pnlFilterContainer"
        '
        'tpProperties
        '
        resources.ApplyResources(Me.tpProperties, "tpProperties")
        Me.tpProperties.Name = "tpProperties"
        '
        'tpSQLClause
        '
        resources.ApplyResources(Me.tpSQLClause, "tpSQLClause")
        Me.tpSQLClause.Name = "tpSQLClause"
        '
        'frmBVEvTwo
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.pnlSelectionResults)
        Me.Controls.Add(Me.pnlCategories)
        Me.Controls.Add(Me.pnlTabContainer)
        Me.Name = "frmBVEvTwo"
        Me.grbCategories.ResumeLayout(False)
        Me.pnlCategories.ResumeLayout(False)
        Me.grpFiltersSelected.ResumeLayout(False)
        Me.grbFeedBackBox.ResumeLayout(False)
        Me.pnlSelectionResults.ResumeLayout(False)
        Me.pnlTabContainer.ResumeLayout(False)
        Me.grbTabs.ResumeLayout(False)
        Me.TabMain.ResumeLayout(False)
        Me.tpQueries.ResumeLayout(False)
        Me.pnlButtons.ResumeLayout(False)
        Me.tpFilters.ResumeLayout(False)
        Me.pnlFilterButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub


    Friend WithEvents grbCategories As System.Windows.Forms.GroupBox
    Friend WithEvents llblPoolChanges As System.Windows.Forms.LinkLabel
    Friend WithEvents llblDistArea As System.Windows.Forms.LinkLabel
    Friend WithEvents llblAgeClasses As System.Windows.Forms.LinkLabel
    Friend WithEvents llblStocks As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlCategories As System.Windows.Forms.Panel
    Friend WithEvents grpFiltersSelected As System.Windows.Forms.GroupBox
    Friend WithEvents btnRemoveFilter As System.Windows.Forms.Button
    Friend WithEvents lstAppliedFilters As System.Windows.Forms.ListBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents grbFeedBackBox As System.Windows.Forms.GroupBox
    Friend WithEvents btnClearCLB As System.Windows.Forms.Button
    Friend WithEvents lstItemsToBeViewed As System.Windows.Forms.ListBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlSelectionResults As System.Windows.Forms.Panel
    Friend WithEvents pnlTabContainer As System.Windows.Forms.Panel
    Friend WithEvents grbTabs As System.Windows.Forms.GroupBox
    Friend WithEvents btnSummation As System.Windows.Forms.Button
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnCloseSelectableItemTabPage As System.Windows.Forms.Button
    Friend WithEvents btnApplyFilter As System.Windows.Forms.Button
    Friend WithEvents llblEcoInd As System.Windows.Forms.LinkLabel
    Friend WithEvents llblEcosystemTransfers As System.Windows.Forms.LinkLabel
    Friend WithEvents llblDisturbanceEmissions As System.Windows.Forms.LinkLabel
    Friend WithEvents llblDistTransfers As System.Windows.Forms.LinkLabel
    Friend WithEvents llblDistUnRecog As System.Windows.Forms.LinkLabel
    Friend WithEvents llblAgeClassesByTimeStep As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlRRDB As System.Windows.Forms.Panel
    Friend WithEvents TabMain As System.Windows.Forms.TabControl
    Friend WithEvents tpQueries As System.Windows.Forms.TabPage
    Friend WithEvents tpFilters As System.Windows.Forms.TabPage
    Friend WithEvents tpProperties As System.Windows.Forms.TabPage
    Friend WithEvents tpSQLClause As System.Windows.Forms.TabPage
    Friend WithEvents pnlQueryContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlFilterButton As System.Windows.Forms.Panel
    Friend WithEvents pnlFilterContainer As System.Windows.Forms.Panel

End Class
