Partial Class ucGCDetail
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents gbGrowthAndYield As System.Windows.Forms.GroupBox
    Friend WithEvents gbGCSpecies As System.Windows.Forms.GroupBox
    Friend WithEvents dgAgeVolume As System.Windows.Forms.DataGrid
    Friend WithEvents btnSaveGC As System.Windows.Forms.Button
    Friend WithEvents cbSpecies As System.Windows.Forms.ComboBox
    Friend WithEvents btnAddGCSpecies As System.Windows.Forms.Button
    Friend WithEvents lblAvailableComponents As System.Windows.Forms.Label
    Friend WithEvents lblGCSpecies As System.Windows.Forms.Label
    Friend WithEvents lstGCSpecies As System.Windows.Forms.ListBox
    Friend WithEvents gbGCAssumptionInfo As System.Windows.Forms.GroupBox
    Friend WithEvents lstAssociatedGrowthAssumptions As System.Windows.Forms.ListBox
    Friend WithEvents lblGCAssumptionText As System.Windows.Forms.Label
    Friend WithEvents chkViewAll As System.Windows.Forms.CheckBox
    Friend WithEvents delMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents delItem As System.Windows.Forms.MenuItem
    Friend WithEvents cbRunBiomassConversion As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents copyPasteMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents copyMenu As System.Windows.Forms.MenuItem
    Friend WithEvents pasteMenu As System.Windows.Forms.MenuItem
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucGCDetail))
        Me.gbGrowthAndYield = New System.Windows.Forms.GroupBox
        Me.chkViewAll = New System.Windows.Forms.CheckBox
        Me.gbGCAssumptionInfo = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbRunBiomassConversion = New System.Windows.Forms.ComboBox
        Me.lstAssociatedGrowthAssumptions = New System.Windows.Forms.ListBox
        Me.lblGCAssumptionText = New System.Windows.Forms.Label
        Me.gbGCSpecies = New System.Windows.Forms.GroupBox
        Me.dgAgeVolume = New System.Windows.Forms.DataGrid
        Me.copyPasteMenu = New System.Windows.Forms.ContextMenu
        Me.copyMenu = New System.Windows.Forms.MenuItem
        Me.pasteMenu = New System.Windows.Forms.MenuItem
        Me.btnSaveGC = New System.Windows.Forms.Button
        Me.btnAddGCSpecies = New System.Windows.Forms.Button
        Me.lblAvailableComponents = New System.Windows.Forms.Label
        Me.lblGCSpecies = New System.Windows.Forms.Label
        Me.lstGCSpecies = New System.Windows.Forms.ListBox
        Me.delMenu = New System.Windows.Forms.ContextMenu
        Me.delItem = New System.Windows.Forms.MenuItem
        Me.cbSpecies = New System.Windows.Forms.ComboBox
        Me.gbGrowthAndYield.SuspendLayout()
        Me.gbGCAssumptionInfo.SuspendLayout()
        Me.gbGCSpecies.SuspendLayout()
        CType(Me.dgAgeVolume, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbGrowthAndYield
        '
        resources.ApplyResources(Me.gbGrowthAndYield, "gbGrowthAndYield")
        Me.gbGrowthAndYield.Controls.Add(Me.chkViewAll)
        Me.gbGrowthAndYield.Controls.Add(Me.gbGCAssumptionInfo)
        Me.gbGrowthAndYield.Controls.Add(Me.gbGCSpecies)
        Me.gbGrowthAndYield.Controls.Add(Me.btnAddGCSpecies)
        Me.gbGrowthAndYield.Controls.Add(Me.lblAvailableComponents)
        Me.gbGrowthAndYield.Controls.Add(Me.lblGCSpecies)
        Me.gbGrowthAndYield.Controls.Add(Me.lstGCSpecies)
        Me.gbGrowthAndYield.Controls.Add(Me.cbSpecies)
        Me.gbGrowthAndYield.Name = "gbGrowthAndYield"
        Me.gbGrowthAndYield.TabStop = False
        '
        'chkViewAll
        '
        resources.ApplyResources(Me.chkViewAll, "chkViewAll")
        Me.chkViewAll.Name = "chkViewAll"
        '
        'gbGCAssumptionInfo
        '
        resources.ApplyResources(Me.gbGCAssumptionInfo, "gbGCAssumptionInfo")
        Me.gbGCAssumptionInfo.Controls.Add(Me.Label1)
        Me.gbGCAssumptionInfo.Controls.Add(Me.cbRunBiomassConversion)
        Me.gbGCAssumptionInfo.Controls.Add(Me.lstAssociatedGrowthAssumptions)
        Me.gbGCAssumptionInfo.Controls.Add(Me.lblGCAssumptionText)
        Me.gbGCAssumptionInfo.Name = "gbGCAssumptionInfo"
        Me.gbGCAssumptionInfo.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'cbRunBiomassConversion
        '
        resources.ApplyResources(Me.cbRunBiomassConversion, "cbRunBiomassConversion")
        Me.cbRunBiomassConversion.Name = "cbRunBiomassConversion"
        '
        'lstAssociatedGrowthAssumptions
        '
        resources.ApplyResources(Me.lstAssociatedGrowthAssumptions, "lstAssociatedGrowthAssumptions")
        Me.lstAssociatedGrowthAssumptions.Name = "lstAssociatedGrowthAssumptions"
        '
        'lblGCAssumptionText
        '
        resources.ApplyResources(Me.lblGCAssumptionText, "lblGCAssumptionText")
        Me.lblGCAssumptionText.Name = "lblGCAssumptionText"
        '
        'gbGCSpecies
        '
        resources.ApplyResources(Me.gbGCSpecies, "gbGCSpecies")
        Me.gbGCSpecies.Controls.Add(Me.dgAgeVolume)
        Me.gbGCSpecies.Controls.Add(Me.btnSaveGC)
        Me.gbGCSpecies.Name = "gbGCSpecies"
        Me.gbGCSpecies.TabStop = False
        '
        'dgAgeVolume
        '
        resources.ApplyResources(Me.dgAgeVolume, "dgAgeVolume")
        Me.dgAgeVolume.CaptionVisible = False
        Me.dgAgeVolume.ContextMenu = Me.copyPasteMenu
        Me.dgAgeVolume.DataMember = ""
        Me.dgAgeVolume.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgAgeVolume.Name = "dgAgeVolume"
        '
        'copyPasteMenu
        '
        Me.copyPasteMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.copyMenu, Me.pasteMenu})
        resources.ApplyResources(Me.copyPasteMenu, "copyPasteMenu")
        '
        'copyMenu
        '
        resources.ApplyResources(Me.copyMenu, "copyMenu")
        Me.copyMenu.Index = 0
        '
        'pasteMenu
        '
        resources.ApplyResources(Me.pasteMenu, "pasteMenu")
        Me.pasteMenu.Index = 1
        '
        'btnSaveGC
        '
        resources.ApplyResources(Me.btnSaveGC, "btnSaveGC")
        Me.btnSaveGC.Name = "btnSaveGC"
        '
        'btnAddGCSpecies
        '
        resources.ApplyResources(Me.btnAddGCSpecies, "btnAddGCSpecies")
        Me.btnAddGCSpecies.Name = "btnAddGCSpecies"
        '
        'lblAvailableComponents
        '
        resources.ApplyResources(Me.lblAvailableComponents, "lblAvailableComponents")
        Me.lblAvailableComponents.Name = "lblAvailableComponents"
        '
        'lblGCSpecies
        '
        resources.ApplyResources(Me.lblGCSpecies, "lblGCSpecies")
        Me.lblGCSpecies.Name = "lblGCSpecies"
        '
        'lstGCSpecies
        '
        resources.ApplyResources(Me.lstGCSpecies, "lstGCSpecies")
        Me.lstGCSpecies.ContextMenu = Me.delMenu
        Me.lstGCSpecies.Name = "lstGCSpecies"
        '
        'delMenu
        '
        Me.delMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.delItem})
        resources.ApplyResources(Me.delMenu, "delMenu")
        '
        'delItem
        '
        resources.ApplyResources(Me.delItem, "delItem")
        Me.delItem.Index = 0
        '
        'cbSpecies
        '
        resources.ApplyResources(Me.cbSpecies, "cbSpecies")
        Me.cbSpecies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSpecies.Name = "cbSpecies"
        '
        'ucGCDetail
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.gbGrowthAndYield)
        Me.Name = "ucGCDetail"
        Me.gbGrowthAndYield.ResumeLayout(False)
        Me.gbGCAssumptionInfo.ResumeLayout(False)
        Me.gbGCSpecies.ResumeLayout(False)
        CType(Me.dgAgeVolume, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
