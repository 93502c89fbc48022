Partial Class frmTRSearch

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTRSearch))
        Me.gbSearchResults = New System.Windows.Forms.GroupBox
        Me.btnAdd = New System.Windows.Forms.Button
        Me.lblResults = New System.Windows.Forms.Label
        Me.lstSpuGrpTr = New System.Windows.Forms.ListBox
        Me.btnEdit = New System.Windows.Forms.Button
        Me.gbTRFilters = New System.Windows.Forms.GroupBox
        Me.cbSPUGroup = New System.Windows.Forms.ComboBox
        Me.chkDisturbanceType = New System.Windows.Forms.CheckBox
        Me.chkSPUGroup = New System.Windows.Forms.CheckBox
        Me.lblDT = New System.Windows.Forms.Label
        Me.lblSPUGroup = New System.Windows.Forms.Label
        Me.cbDT = New System.Windows.Forms.ComboBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.lblTRSearchInfo = New System.Windows.Forms.Label
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.gbSearchResults.SuspendLayout()
        Me.gbTRFilters.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbSearchResults
        '
        Me.gbSearchResults.Controls.Add(Me.btnAdd)
        Me.gbSearchResults.Controls.Add(Me.lblResults)
        Me.gbSearchResults.Controls.Add(Me.lstSpuGrpTr)
        Me.gbSearchResults.Controls.Add(Me.btnEdit)
        resources.ApplyResources(Me.gbSearchResults, "gbSearchResults")
        Me.gbSearchResults.Name = "gbSearchResults"
        Me.HelpProvider1.SetShowHelp(Me.gbSearchResults, CType(resources.GetObject("gbSearchResults.ShowHelp"), Boolean))
        Me.gbSearchResults.TabStop = False
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.BackColor = System.Drawing.SystemColors.Control
        Me.btnAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnAdd.Name = "btnAdd"
        Me.HelpProvider1.SetShowHelp(Me.btnAdd, CType(resources.GetObject("btnAdd.ShowHelp"), Boolean))
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'lblResults
        '
        resources.ApplyResources(Me.lblResults, "lblResults")
        Me.lblResults.Name = "lblResults"
        Me.HelpProvider1.SetShowHelp(Me.lblResults, CType(resources.GetObject("lblResults.ShowHelp"), Boolean))
        '
        'lstSpuGrpTr
        '
        resources.ApplyResources(Me.lstSpuGrpTr, "lstSpuGrpTr")
        Me.lstSpuGrpTr.Name = "lstSpuGrpTr"
        Me.HelpProvider1.SetShowHelp(Me.lstSpuGrpTr, CType(resources.GetObject("lstSpuGrpTr.ShowHelp"), Boolean))
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.BackColor = System.Drawing.SystemColors.Control
        Me.btnEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnEdit.Name = "btnEdit"
        Me.HelpProvider1.SetShowHelp(Me.btnEdit, CType(resources.GetObject("btnEdit.ShowHelp"), Boolean))
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'gbTRFilters
        '
        Me.gbTRFilters.Controls.Add(Me.cbSPUGroup)
        Me.gbTRFilters.Controls.Add(Me.chkDisturbanceType)
        Me.gbTRFilters.Controls.Add(Me.chkSPUGroup)
        Me.gbTRFilters.Controls.Add(Me.lblDT)
        Me.gbTRFilters.Controls.Add(Me.lblSPUGroup)
        Me.gbTRFilters.Controls.Add(Me.cbDT)
        Me.gbTRFilters.Controls.Add(Me.btnSearch)
        resources.ApplyResources(Me.gbTRFilters, "gbTRFilters")
        Me.gbTRFilters.Name = "gbTRFilters"
        Me.HelpProvider1.SetShowHelp(Me.gbTRFilters, CType(resources.GetObject("gbTRFilters.ShowHelp"), Boolean))
        Me.gbTRFilters.TabStop = False
        '
        'cbSPUGroup
        '
        resources.ApplyResources(Me.cbSPUGroup, "cbSPUGroup")
        Me.cbSPUGroup.BackColor = System.Drawing.SystemColors.Window
        Me.cbSPUGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSPUGroup.Name = "cbSPUGroup"
        Me.HelpProvider1.SetShowHelp(Me.cbSPUGroup, CType(resources.GetObject("cbSPUGroup.ShowHelp"), Boolean))
        '
        'chkDisturbanceType
        '
        resources.ApplyResources(Me.chkDisturbanceType, "chkDisturbanceType")
        Me.chkDisturbanceType.Name = "chkDisturbanceType"
        Me.HelpProvider1.SetShowHelp(Me.chkDisturbanceType, CType(resources.GetObject("chkDisturbanceType.ShowHelp"), Boolean))
        '
        'chkSPUGroup
        '
        resources.ApplyResources(Me.chkSPUGroup, "chkSPUGroup")
        Me.chkSPUGroup.Name = "chkSPUGroup"
        Me.HelpProvider1.SetShowHelp(Me.chkSPUGroup, CType(resources.GetObject("chkSPUGroup.ShowHelp"), Boolean))
        '
        'lblDT
        '
        resources.ApplyResources(Me.lblDT, "lblDT")
        Me.lblDT.Name = "lblDT"
        Me.HelpProvider1.SetShowHelp(Me.lblDT, CType(resources.GetObject("lblDT.ShowHelp"), Boolean))
        '
        'lblSPUGroup
        '
        resources.ApplyResources(Me.lblSPUGroup, "lblSPUGroup")
        Me.lblSPUGroup.Name = "lblSPUGroup"
        Me.HelpProvider1.SetShowHelp(Me.lblSPUGroup, CType(resources.GetObject("lblSPUGroup.ShowHelp"), Boolean))
        '
        'cbDT
        '
        resources.ApplyResources(Me.cbDT, "cbDT")
        Me.cbDT.BackColor = System.Drawing.SystemColors.Window
        Me.cbDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDT.Name = "cbDT"
        Me.HelpProvider1.SetShowHelp(Me.cbDT, CType(resources.GetObject("cbDT.ShowHelp"), Boolean))
        '
        'btnSearch
        '
        resources.ApplyResources(Me.btnSearch, "btnSearch")
        Me.btnSearch.BackColor = System.Drawing.SystemColors.Control
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSearch.Name = "btnSearch"
        Me.HelpProvider1.SetShowHelp(Me.btnSearch, CType(resources.GetObject("btnSearch.ShowHelp"), Boolean))
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'lblTRSearchInfo
        '
        resources.ApplyResources(Me.lblTRSearchInfo, "lblTRSearchInfo")
        Me.lblTRSearchInfo.Name = "lblTRSearchInfo"
        Me.HelpProvider1.SetShowHelp(Me.lblTRSearchInfo, CType(resources.GetObject("lblTRSearchInfo.ShowHelp"), Boolean))
        '
        'frmTRSearch
        '
        Me.AcceptButton = Me.btnSearch
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.lblTRSearchInfo)
        Me.Controls.Add(Me.gbSearchResults)
        Me.Controls.Add(Me.gbTRFilters)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmTRSearch"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.gbSearchResults.ResumeLayout(False)
        Me.gbTRFilters.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gbSearchResults As System.Windows.Forms.GroupBox
    Friend WithEvents lblResults As System.Windows.Forms.Label
    Friend WithEvents gbTRFilters As System.Windows.Forms.GroupBox
    Friend WithEvents cbSPUGroup As System.Windows.Forms.ComboBox
    Friend WithEvents chkDisturbanceType As System.Windows.Forms.CheckBox
    Friend WithEvents chkSPUGroup As System.Windows.Forms.CheckBox
    Friend WithEvents lblDT As System.Windows.Forms.Label
    Friend WithEvents lblSPUGroup As System.Windows.Forms.Label
    Friend WithEvents cbDT As System.Windows.Forms.ComboBox
    Friend WithEvents lblTRSearchInfo As System.Windows.Forms.Label
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents lstSpuGrpTr As System.Windows.Forms.ListBox
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
End Class
