Partial Class frmGCSearch
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGCSearch))
        Me.lbGCNames = New System.Windows.Forms.ListBox
        Me.pnlFilterFT = New System.Windows.Forms.Panel
        Me.btnSearchForGCs = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbSPUGroup = New System.Windows.Forms.ComboBox
        Me.btnEdit = New System.Windows.Forms.Button
        Me.gbFilters = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.chkForestType = New System.Windows.Forms.CheckBox
        Me.chkSPUGroup = New System.Windows.Forms.CheckBox
        Me.chkSPUGroupGrowthAssumption = New System.Windows.Forms.CheckBox
        Me.cbSpuGrpGrowthAssumption = New System.Windows.Forms.ComboBox
        Me.lblSPUGroupGrowthAssumption = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.gbSearchResults = New System.Windows.Forms.GroupBox
        Me.btnDeleteGC = New System.Windows.Forms.Button
        Me.lnkAddGC = New System.Windows.Forms.LinkLabel
        Me.Label3 = New System.Windows.Forms.Label
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.gbFilters.SuspendLayout()
        Me.gbSearchResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbGCNames
        '
        resources.ApplyResources(Me.lbGCNames, "lbGCNames")
        Me.HelpProvider1.SetHelpKeyword(Me.lbGCNames, resources.GetString("lbGCNames.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lbGCNames, CType(resources.GetObject("lbGCNames.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lbGCNames, resources.GetString("lbGCNames.HelpString"))
        Me.lbGCNames.Name = "lbGCNames"
        Me.lbGCNames.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.lbGCNames, CType(resources.GetObject("lbGCNames.ShowHelp"), Boolean))
        '
        'pnlFilterFT
        '
        resources.ApplyResources(Me.pnlFilterFT, "pnlFilterFT")
        Me.pnlFilterFT.BackColor = System.Drawing.SystemColors.Control
        Me.pnlFilterFT.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpProvider1.SetHelpKeyword(Me.pnlFilterFT, resources.GetString("pnlFilterFT.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.pnlFilterFT, CType(resources.GetObject("pnlFilterFT.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.pnlFilterFT, resources.GetString("pnlFilterFT.HelpString"))
        Me.pnlFilterFT.Name = "pnlFilterFT"
        Me.HelpProvider1.SetShowHelp(Me.pnlFilterFT, CType(resources.GetObject("pnlFilterFT.ShowHelp"), Boolean))
        '
        'btnSearchForGCs
        '
        resources.ApplyResources(Me.btnSearchForGCs, "btnSearchForGCs")
        Me.btnSearchForGCs.BackColor = System.Drawing.SystemColors.Control
        Me.btnSearchForGCs.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.btnSearchForGCs, resources.GetString("btnSearchForGCs.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSearchForGCs, CType(resources.GetObject("btnSearchForGCs.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSearchForGCs, resources.GetString("btnSearchForGCs.HelpString"))
        Me.btnSearchForGCs.Name = "btnSearchForGCs"
        Me.HelpProvider1.SetShowHelp(Me.btnSearchForGCs, CType(resources.GetObject("btnSearchForGCs.ShowHelp"), Boolean))
        Me.btnSearchForGCs.UseVisualStyleBackColor = False
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'cbSPUGroup
        '
        resources.ApplyResources(Me.cbSPUGroup, "cbSPUGroup")
        Me.HelpProvider1.SetHelpKeyword(Me.cbSPUGroup, resources.GetString("cbSPUGroup.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSPUGroup, CType(resources.GetObject("cbSPUGroup.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSPUGroup, resources.GetString("cbSPUGroup.HelpString"))
        Me.cbSPUGroup.Name = "cbSPUGroup"
        Me.HelpProvider1.SetShowHelp(Me.cbSPUGroup, CType(resources.GetObject("cbSPUGroup.ShowHelp"), Boolean))
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.HelpProvider1.SetHelpKeyword(Me.btnEdit, resources.GetString("btnEdit.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEdit, CType(resources.GetObject("btnEdit.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnEdit, resources.GetString("btnEdit.HelpString"))
        Me.btnEdit.Name = "btnEdit"
        Me.HelpProvider1.SetShowHelp(Me.btnEdit, CType(resources.GetObject("btnEdit.ShowHelp"), Boolean))
        '
        'gbFilters
        '
        resources.ApplyResources(Me.gbFilters, "gbFilters")
        Me.gbFilters.Controls.Add(Me.Label4)
        Me.gbFilters.Controls.Add(Me.chkForestType)
        Me.gbFilters.Controls.Add(Me.chkSPUGroup)
        Me.gbFilters.Controls.Add(Me.chkSPUGroupGrowthAssumption)
        Me.gbFilters.Controls.Add(Me.cbSpuGrpGrowthAssumption)
        Me.gbFilters.Controls.Add(Me.lblSPUGroupGrowthAssumption)
        Me.gbFilters.Controls.Add(Me.pnlFilterFT)
        Me.gbFilters.Controls.Add(Me.cbSPUGroup)
        Me.gbFilters.Controls.Add(Me.Label1)
        Me.gbFilters.Controls.Add(Me.btnSearchForGCs)
        Me.HelpProvider1.SetHelpKeyword(Me.gbFilters, resources.GetString("gbFilters.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbFilters, CType(resources.GetObject("gbFilters.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbFilters, resources.GetString("gbFilters.HelpString"))
        Me.gbFilters.Name = "gbFilters"
        Me.HelpProvider1.SetShowHelp(Me.gbFilters, CType(resources.GetObject("gbFilters.ShowHelp"), Boolean))
        Me.gbFilters.TabStop = False
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, resources.GetString("Label4.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, resources.GetString("Label4.HelpString"))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        '
        'chkForestType
        '
        resources.ApplyResources(Me.chkForestType, "chkForestType")
        Me.HelpProvider1.SetHelpKeyword(Me.chkForestType, resources.GetString("chkForestType.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkForestType, CType(resources.GetObject("chkForestType.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkForestType, resources.GetString("chkForestType.HelpString"))
        Me.chkForestType.Name = "chkForestType"
        Me.HelpProvider1.SetShowHelp(Me.chkForestType, CType(resources.GetObject("chkForestType.ShowHelp"), Boolean))
        '
        'chkSPUGroup
        '
        resources.ApplyResources(Me.chkSPUGroup, "chkSPUGroup")
        Me.HelpProvider1.SetHelpKeyword(Me.chkSPUGroup, resources.GetString("chkSPUGroup.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkSPUGroup, CType(resources.GetObject("chkSPUGroup.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkSPUGroup, resources.GetString("chkSPUGroup.HelpString"))
        Me.chkSPUGroup.Name = "chkSPUGroup"
        Me.HelpProvider1.SetShowHelp(Me.chkSPUGroup, CType(resources.GetObject("chkSPUGroup.ShowHelp"), Boolean))
        '
        'chkSPUGroupGrowthAssumption
        '
        resources.ApplyResources(Me.chkSPUGroupGrowthAssumption, "chkSPUGroupGrowthAssumption")
        Me.HelpProvider1.SetHelpKeyword(Me.chkSPUGroupGrowthAssumption, resources.GetString("chkSPUGroupGrowthAssumption.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.chkSPUGroupGrowthAssumption, CType(resources.GetObject("chkSPUGroupGrowthAssumption.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.chkSPUGroupGrowthAssumption, resources.GetString("chkSPUGroupGrowthAssumption.HelpString"))
        Me.chkSPUGroupGrowthAssumption.Name = "chkSPUGroupGrowthAssumption"
        Me.HelpProvider1.SetShowHelp(Me.chkSPUGroupGrowthAssumption, CType(resources.GetObject("chkSPUGroupGrowthAssumption.ShowHelp"), Boolean))
        '
        'cbSpuGrpGrowthAssumption
        '
        resources.ApplyResources(Me.cbSpuGrpGrowthAssumption, "cbSpuGrpGrowthAssumption")
        Me.HelpProvider1.SetHelpKeyword(Me.cbSpuGrpGrowthAssumption, resources.GetString("cbSpuGrpGrowthAssumption.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSpuGrpGrowthAssumption, CType(resources.GetObject("cbSpuGrpGrowthAssumption.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSpuGrpGrowthAssumption, resources.GetString("cbSpuGrpGrowthAssumption.HelpString"))
        Me.cbSpuGrpGrowthAssumption.Name = "cbSpuGrpGrowthAssumption"
        Me.HelpProvider1.SetShowHelp(Me.cbSpuGrpGrowthAssumption, CType(resources.GetObject("cbSpuGrpGrowthAssumption.ShowHelp"), Boolean))
        '
        'lblSPUGroupGrowthAssumption
        '
        resources.ApplyResources(Me.lblSPUGroupGrowthAssumption, "lblSPUGroupGrowthAssumption")
        Me.HelpProvider1.SetHelpKeyword(Me.lblSPUGroupGrowthAssumption, resources.GetString("lblSPUGroupGrowthAssumption.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lblSPUGroupGrowthAssumption, CType(resources.GetObject("lblSPUGroupGrowthAssumption.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblSPUGroupGrowthAssumption, resources.GetString("lblSPUGroupGrowthAssumption.HelpString"))
        Me.lblSPUGroupGrowthAssumption.Name = "lblSPUGroupGrowthAssumption"
        Me.HelpProvider1.SetShowHelp(Me.lblSPUGroupGrowthAssumption, CType(resources.GetObject("lblSPUGroupGrowthAssumption.ShowHelp"), Boolean))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.HelpProvider1.SetHelpKeyword(Me.Label1, resources.GetString("Label1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label1, CType(resources.GetObject("Label1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label1, resources.GetString("Label1.HelpString"))
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'gbSearchResults
        '
        resources.ApplyResources(Me.gbSearchResults, "gbSearchResults")
        Me.gbSearchResults.Controls.Add(Me.btnDeleteGC)
        Me.gbSearchResults.Controls.Add(Me.lbGCNames)
        Me.gbSearchResults.Controls.Add(Me.btnEdit)
        Me.gbSearchResults.Controls.Add(Me.Label2)
        Me.HelpProvider1.SetHelpKeyword(Me.gbSearchResults, resources.GetString("gbSearchResults.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbSearchResults, CType(resources.GetObject("gbSearchResults.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.gbSearchResults, resources.GetString("gbSearchResults.HelpString"))
        Me.gbSearchResults.Name = "gbSearchResults"
        Me.HelpProvider1.SetShowHelp(Me.gbSearchResults, CType(resources.GetObject("gbSearchResults.ShowHelp"), Boolean))
        Me.gbSearchResults.TabStop = False
        '
        'btnDeleteGC
        '
        resources.ApplyResources(Me.btnDeleteGC, "btnDeleteGC")
        Me.btnDeleteGC.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeleteGC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.btnDeleteGC, resources.GetString("btnDeleteGC.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDeleteGC, CType(resources.GetObject("btnDeleteGC.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDeleteGC, resources.GetString("btnDeleteGC.HelpString"))
        Me.btnDeleteGC.Name = "btnDeleteGC"
        Me.HelpProvider1.SetShowHelp(Me.btnDeleteGC, CType(resources.GetObject("btnDeleteGC.ShowHelp"), Boolean))
        Me.btnDeleteGC.UseVisualStyleBackColor = False
        '
        'lnkAddGC
        '
        resources.ApplyResources(Me.lnkAddGC, "lnkAddGC")
        Me.HelpProvider1.SetHelpKeyword(Me.lnkAddGC, resources.GetString("lnkAddGC.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lnkAddGC, CType(resources.GetObject("lnkAddGC.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lnkAddGC, resources.GetString("lnkAddGC.HelpString"))
        Me.lnkAddGC.Name = "lnkAddGC"
        Me.HelpProvider1.SetShowHelp(Me.lnkAddGC, CType(resources.GetObject("lnkAddGC.ShowHelp"), Boolean))
        Me.lnkAddGC.TabStop = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, resources.GetString("Label3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, resources.GetString("Label3.HelpString"))
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmGCSearch
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lnkAddGC)
        Me.Controls.Add(Me.gbSearchResults)
        Me.Controls.Add(Me.gbFilters)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGCSearch"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.gbFilters.ResumeLayout(False)
        Me.gbFilters.PerformLayout()
        Me.gbSearchResults.ResumeLayout(False)
        Me.gbSearchResults.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlFilterFT As System.Windows.Forms.Panel
    Friend WithEvents lbGCNames As System.Windows.Forms.ListBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnSearchForGCs As System.Windows.Forms.Button
    Friend WithEvents cbSPUGroup As System.Windows.Forms.ComboBox
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents gbFilters As System.Windows.Forms.GroupBox
    Friend WithEvents gbSearchResults As System.Windows.Forms.GroupBox
    Friend WithEvents lnkAddGC As System.Windows.Forms.LinkLabel
    Friend WithEvents lblSPUGroupGrowthAssumption As System.Windows.Forms.Label
    Friend WithEvents chkSPUGroupGrowthAssumption As System.Windows.Forms.CheckBox
    Friend WithEvents chkSPUGroup As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbSpuGrpGrowthAssumption As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkForestType As System.Windows.Forms.CheckBox
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents btnDeleteGC As System.Windows.Forms.Button
End Class
