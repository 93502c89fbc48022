Partial Class frmPoolChangesGUI
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents grpFiltersSelected As System.Windows.Forms.GroupBox
    Friend WithEvents btnRemoveFilter As System.Windows.Forms.Button
    Friend WithEvents lstAppliedFilters As System.Windows.Forms.ListBox
    Friend WithEvents tabPools As System.Windows.Forms.TabControl
    Friend WithEvents tabItemSelection As System.Windows.Forms.TabPage
    Friend WithEvents grbBiomassPools As System.Windows.Forms.GroupBox
    Friend WithEvents clbBiomassPools As System.Windows.Forms.CheckedListBox
    Friend WithEvents grbDOM As System.Windows.Forms.GroupBox
    Friend WithEvents clbDomPools As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents clbDomTotals As System.Windows.Forms.CheckedListBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents grbBiomassSpecies As System.Windows.Forms.GroupBox
    Friend WithEvents rdiBioAllSpecies As System.Windows.Forms.RadioButton
    Friend WithEvents rdiBioAllHard As System.Windows.Forms.RadioButton
    Friend WithEvents rdiBioAllSoft As System.Windows.Forms.RadioButton
    Friend WithEvents clbSpecies As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblDBConnect As System.Windows.Forms.LinkLabel
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents clbBioTotals As System.Windows.Forms.CheckedListBox
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnSubmit As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnUndo As System.Windows.Forms.Button
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents tabFilterSelection As System.Windows.Forms.TabPage
    Friend WithEvents grbFilterValues As System.Windows.Forms.GroupBox
    Friend WithEvents btnOrFilterValues As System.Windows.Forms.Button
    Friend WithEvents btnSumFilterValues As System.Windows.Forms.Button
    Friend WithEvents btnAndFilterValues As System.Windows.Forms.Button
    Friend WithEvents clbFilterValues As System.Windows.Forms.CheckedListBox
    Friend WithEvents grbFilterCategory As System.Windows.Forms.GroupBox
    Friend WithEvents lblFilterSelection As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents lstItemsToBeViewed As System.Windows.Forms.ListBox
    Friend WithEvents btnClearCLB As System.Windows.Forms.Button
    Friend WithEvents btnPrev As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPoolChangesGUI))
        Me.grpFiltersSelected = New System.Windows.Forms.GroupBox
        Me.btnRemoveFilter = New System.Windows.Forms.Button
        Me.lstAppliedFilters = New System.Windows.Forms.ListBox
        Me.tabPools = New System.Windows.Forms.TabControl
        Me.tabItemSelection = New System.Windows.Forms.TabPage
        Me.grbBiomassPools = New System.Windows.Forms.GroupBox
        Me.clbBiomassPools = New System.Windows.Forms.CheckedListBox
        Me.grbDOM = New System.Windows.Forms.GroupBox
        Me.clbDomPools = New System.Windows.Forms.CheckedListBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.clbDomTotals = New System.Windows.Forms.CheckedListBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.grbBiomassSpecies = New System.Windows.Forms.GroupBox
        Me.rdiBioAllSpecies = New System.Windows.Forms.RadioButton
        Me.rdiBioAllHard = New System.Windows.Forms.RadioButton
        Me.rdiBioAllSoft = New System.Windows.Forms.RadioButton
        Me.clbSpecies = New System.Windows.Forms.CheckedListBox
        Me.lblDBConnect = New System.Windows.Forms.LinkLabel
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.clbBioTotals = New System.Windows.Forms.CheckedListBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.btnSubmit = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnUndo = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.tabFilterSelection = New System.Windows.Forms.TabPage
        Me.grbFilterValues = New System.Windows.Forms.GroupBox
        Me.btnOrFilterValues = New System.Windows.Forms.Button
        Me.btnSumFilterValues = New System.Windows.Forms.Button
        Me.btnAndFilterValues = New System.Windows.Forms.Button
        Me.clbFilterValues = New System.Windows.Forms.CheckedListBox
        Me.grbFilterCategory = New System.Windows.Forms.GroupBox
        Me.lblFilterSelection = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnDone = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lstItemsToBeViewed = New System.Windows.Forms.ListBox
        Me.btnClearCLB = New System.Windows.Forms.Button
        Me.btnPrev = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.grpFiltersSelected.SuspendLayout()
        Me.tabPools.SuspendLayout()
        Me.tabItemSelection.SuspendLayout()
        Me.grbBiomassPools.SuspendLayout()
        Me.grbDOM.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.grbBiomassSpecies.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.tabFilterSelection.SuspendLayout()
        Me.grbFilterValues.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpFiltersSelected
        '
        Me.grpFiltersSelected.Controls.Add(Me.btnRemoveFilter)
        Me.grpFiltersSelected.Controls.Add(Me.lstAppliedFilters)
        resources.ApplyResources(Me.grpFiltersSelected, "grpFiltersSelected")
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
        'tabPools
        '
        Me.tabPools.Controls.Add(Me.tabItemSelection)
        Me.tabPools.Controls.Add(Me.tabFilterSelection)
        resources.ApplyResources(Me.tabPools, "tabPools")
        Me.tabPools.Name = "tabPools"
        Me.tabPools.SelectedIndex = 0
        '
        'tabItemSelection
        '
        Me.tabItemSelection.Controls.Add(Me.grbBiomassPools)
        Me.tabItemSelection.Controls.Add(Me.grbDOM)
        Me.tabItemSelection.Controls.Add(Me.GroupBox5)
        Me.tabItemSelection.Controls.Add(Me.GroupBox6)
        Me.tabItemSelection.Controls.Add(Me.grbBiomassSpecies)
        Me.tabItemSelection.Controls.Add(Me.lblDBConnect)
        Me.tabItemSelection.Controls.Add(Me.GroupBox4)
        Me.tabItemSelection.Controls.Add(Me.lblTitle)
        Me.tabItemSelection.Controls.Add(Me.btnSubmit)
        Me.tabItemSelection.Controls.Add(Me.btnAdd)
        Me.tabItemSelection.Controls.Add(Me.btnUndo)
        Me.tabItemSelection.Controls.Add(Me.CheckBox1)
        resources.ApplyResources(Me.tabItemSelection, "tabItemSelection")
        Me.tabItemSelection.Name = "tabItemSelection"
        '
        'grbBiomassPools
        '
        Me.grbBiomassPools.Controls.Add(Me.clbBiomassPools)
        resources.ApplyResources(Me.grbBiomassPools, "grbBiomassPools")
        Me.grbBiomassPools.Name = "grbBiomassPools"
        Me.grbBiomassPools.TabStop = False
        '
        'clbBiomassPools
        '
        resources.ApplyResources(Me.clbBiomassPools, "clbBiomassPools")
        Me.clbBiomassPools.CheckOnClick = True
        Me.clbBiomassPools.Name = "clbBiomassPools"
        '
        'grbDOM
        '
        Me.grbDOM.Controls.Add(Me.clbDomPools)
        resources.ApplyResources(Me.grbDOM, "grbDOM")
        Me.grbDOM.Name = "grbDOM"
        Me.grbDOM.TabStop = False
        '
        'clbDomPools
        '
        resources.ApplyResources(Me.clbDomPools, "clbDomPools")
        Me.clbDomPools.CheckOnClick = True
        Me.clbDomPools.Name = "clbDomPools"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.clbDomTotals)
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'clbDomTotals
        '
        Me.clbDomTotals.CheckOnClick = True
        Me.clbDomTotals.Items.AddRange(New Object() {resources.GetString("clbDomTotals.Items"), resources.GetString("clbDomTotals.Items1"), resources.GetString("clbDomTotals.Items2")})
        resources.ApplyResources(Me.clbDomTotals, "clbDomTotals")
        Me.clbDomTotals.Name = "clbDomTotals"
        '
        'GroupBox6
        '
        resources.ApplyResources(Me.GroupBox6, "GroupBox6")
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.TabStop = False
        '
        'grbBiomassSpecies
        '
        Me.grbBiomassSpecies.Controls.Add(Me.rdiBioAllSpecies)
        Me.grbBiomassSpecies.Controls.Add(Me.rdiBioAllHard)
        Me.grbBiomassSpecies.Controls.Add(Me.rdiBioAllSoft)
        Me.grbBiomassSpecies.Controls.Add(Me.clbSpecies)
        resources.ApplyResources(Me.grbBiomassSpecies, "grbBiomassSpecies")
        Me.grbBiomassSpecies.Name = "grbBiomassSpecies"
        Me.grbBiomassSpecies.TabStop = False
        '
        'rdiBioAllSpecies
        '
        Me.rdiBioAllSpecies.Checked = True
        resources.ApplyResources(Me.rdiBioAllSpecies, "rdiBioAllSpecies")
        Me.rdiBioAllSpecies.Name = "rdiBioAllSpecies"
        Me.rdiBioAllSpecies.TabStop = True
        '
        'rdiBioAllHard
        '
        resources.ApplyResources(Me.rdiBioAllHard, "rdiBioAllHard")
        Me.rdiBioAllHard.Name = "rdiBioAllHard"
        '
        'rdiBioAllSoft
        '
        resources.ApplyResources(Me.rdiBioAllSoft, "rdiBioAllSoft")
        Me.rdiBioAllSoft.Name = "rdiBioAllSoft"
        '
        'clbSpecies
        '
        resources.ApplyResources(Me.clbSpecies, "clbSpecies")
        Me.clbSpecies.CheckOnClick = True
        Me.clbSpecies.Name = "clbSpecies"
        '
        'lblDBConnect
        '
        resources.ApplyResources(Me.lblDBConnect, "lblDBConnect")
        Me.lblDBConnect.Name = "lblDBConnect"
        Me.lblDBConnect.TabStop = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.clbBioTotals)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'clbBioTotals
        '
        Me.clbBioTotals.CheckOnClick = True
        Me.clbBioTotals.Items.AddRange(New Object() {resources.GetString("clbBioTotals.Items"), resources.GetString("clbBioTotals.Items1"), resources.GetString("clbBioTotals.Items2")})
        resources.ApplyResources(Me.clbBioTotals, "clbBioTotals")
        Me.clbBioTotals.Name = "clbBioTotals"
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'btnSubmit
        '
        resources.ApplyResources(Me.btnSubmit, "btnSubmit")
        Me.btnSubmit.Name = "btnSubmit"
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        '
        'btnUndo
        '
        resources.ApplyResources(Me.btnUndo, "btnUndo")
        Me.btnUndo.Name = "btnUndo"
        '
        'CheckBox1
        '
        resources.ApplyResources(Me.CheckBox1, "CheckBox1")
        Me.CheckBox1.Name = "CheckBox1"
        '
        'tabFilterSelection
        '
        Me.tabFilterSelection.Controls.Add(Me.grbFilterValues)
        Me.tabFilterSelection.Controls.Add(Me.grbFilterCategory)
        Me.tabFilterSelection.Controls.Add(Me.lblFilterSelection)
        resources.ApplyResources(Me.tabFilterSelection, "tabFilterSelection")
        Me.tabFilterSelection.Name = "tabFilterSelection"
        '
        'grbFilterValues
        '
        Me.grbFilterValues.Controls.Add(Me.btnOrFilterValues)
        Me.grbFilterValues.Controls.Add(Me.btnSumFilterValues)
        Me.grbFilterValues.Controls.Add(Me.btnAndFilterValues)
        Me.grbFilterValues.Controls.Add(Me.clbFilterValues)
        resources.ApplyResources(Me.grbFilterValues, "grbFilterValues")
        Me.grbFilterValues.Name = "grbFilterValues"
        Me.grbFilterValues.TabStop = False
        '
        'btnOrFilterValues
        '
        resources.ApplyResources(Me.btnOrFilterValues, "btnOrFilterValues")
        Me.btnOrFilterValues.Name = "btnOrFilterValues"
        '
        'btnSumFilterValues
        '
        resources.ApplyResources(Me.btnSumFilterValues, "btnSumFilterValues")
        Me.btnSumFilterValues.Name = "btnSumFilterValues"
        '
        'btnAndFilterValues
        '
        resources.ApplyResources(Me.btnAndFilterValues, "btnAndFilterValues")
        Me.btnAndFilterValues.Name = "btnAndFilterValues"
        '
        'clbFilterValues
        '
        Me.clbFilterValues.CheckOnClick = True
        resources.ApplyResources(Me.clbFilterValues, "clbFilterValues")
        Me.clbFilterValues.Name = "clbFilterValues"
        '
        'grbFilterCategory
        '
        resources.ApplyResources(Me.grbFilterCategory, "grbFilterCategory")
        Me.grbFilterCategory.Name = "grbFilterCategory"
        Me.grbFilterCategory.TabStop = False
        '
        'lblFilterSelection
        '
        resources.ApplyResources(Me.lblFilterSelection, "lblFilterSelection")
        Me.lblFilterSelection.Name = "lblFilterSelection"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnDone
        '
        Me.btnDone.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.btnDone, "btnDone")
        Me.btnDone.Name = "btnDone"
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.Name = "btnNext"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lstItemsToBeViewed)
        Me.GroupBox3.Controls.Add(Me.btnClearCLB)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'lstItemsToBeViewed
        '
        resources.ApplyResources(Me.lstItemsToBeViewed, "lstItemsToBeViewed")
        Me.lstItemsToBeViewed.Name = "lstItemsToBeViewed"
        Me.lstItemsToBeViewed.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'btnClearCLB
        '
        resources.ApplyResources(Me.btnClearCLB, "btnClearCLB")
        Me.btnClearCLB.Name = "btnClearCLB"
        '
        'btnPrev
        '
        resources.ApplyResources(Me.btnPrev, "btnPrev")
        Me.btnPrev.Name = "btnPrev"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'frmPoolChangesGUI
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.grpFiltersSelected)
        Me.Controls.Add(Me.tabPools)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnPrev)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "frmPoolChangesGUI"
        Me.grpFiltersSelected.ResumeLayout(False)
        Me.tabPools.ResumeLayout(False)
        Me.tabItemSelection.ResumeLayout(False)
        Me.grbBiomassPools.ResumeLayout(False)
        Me.grbDOM.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.grbBiomassSpecies.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.tabFilterSelection.ResumeLayout(False)
        Me.grbFilterValues.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
