Partial Class frmClimateSearch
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
    Friend WithEvents lbClimateScenarios As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblNewAC As System.Windows.Forms.Label
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmClimateSearch))
        Me.lbClimateScenarios = New System.Windows.Forms.ListBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblNewAC = New System.Windows.Forms.Label
        Me.btnEdit = New System.Windows.Forms.Button
        Me.pnlContainer = New System.Windows.Forms.Panel
        Me.gbResults = New System.Windows.Forms.GroupBox
        Me.gbFilters = New System.Windows.Forms.GroupBox
        Me.cbSPUGroups = New System.Windows.Forms.ComboBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.pnlContainer.SuspendLayout()
        Me.gbResults.SuspendLayout()
        Me.gbFilters.SuspendLayout()
        Me.SuspendLayout()
        '
        'lbClimateScenarios
        '
        resources.ApplyResources(Me.lbClimateScenarios, "lbClimateScenarios")
        Me.lbClimateScenarios.Name = "lbClimateScenarios"
        Me.HelpProvider1.SetShowHelp(Me.lbClimateScenarios, CType(resources.GetObject("lbClimateScenarios.ShowHelp"), Boolean))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.HelpProvider1.SetShowHelp(Me.Label1, CType(resources.GetObject("Label1.ShowHelp"), Boolean))
        '
        'lblNewAC
        '
        resources.ApplyResources(Me.lblNewAC, "lblNewAC")
        Me.lblNewAC.Name = "lblNewAC"
        Me.HelpProvider1.SetShowHelp(Me.lblNewAC, CType(resources.GetObject("lblNewAC.ShowHelp"), Boolean))
        '
        'btnEdit
        '
        resources.ApplyResources(Me.btnEdit, "btnEdit")
        Me.btnEdit.BackColor = System.Drawing.SystemColors.Control
        Me.btnEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.btnEdit, resources.GetString("btnEdit.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnEdit, CType(resources.GetObject("btnEdit.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.btnEdit.Name = "btnEdit"
        Me.HelpProvider1.SetShowHelp(Me.btnEdit, CType(resources.GetObject("btnEdit.ShowHelp"), Boolean))
        Me.btnEdit.UseVisualStyleBackColor = False
        '
        'pnlContainer
        '
        Me.pnlContainer.Controls.Add(Me.gbResults)
        Me.pnlContainer.Controls.Add(Me.gbFilters)
        resources.ApplyResources(Me.pnlContainer, "pnlContainer")
        Me.pnlContainer.Name = "pnlContainer"
        Me.HelpProvider1.SetShowHelp(Me.pnlContainer, CType(resources.GetObject("pnlContainer.ShowHelp"), Boolean))
        '
        'gbResults
        '
        Me.gbResults.Controls.Add(Me.Label1)
        Me.gbResults.Controls.Add(Me.lbClimateScenarios)
        Me.gbResults.Controls.Add(Me.btnEdit)
        resources.ApplyResources(Me.gbResults, "gbResults")
        Me.gbResults.Name = "gbResults"
        Me.HelpProvider1.SetShowHelp(Me.gbResults, CType(resources.GetObject("gbResults.ShowHelp"), Boolean))
        Me.gbResults.TabStop = False
        '
        'gbFilters
        '
        Me.gbFilters.Controls.Add(Me.cbSPUGroups)
        Me.gbFilters.Controls.Add(Me.lblNewAC)
        Me.gbFilters.Controls.Add(Me.btnSearch)
        Me.HelpProvider1.SetHelpKeyword(Me.gbFilters, resources.GetString("gbFilters.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.gbFilters, CType(resources.GetObject("gbFilters.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        resources.ApplyResources(Me.gbFilters, "gbFilters")
        Me.gbFilters.Name = "gbFilters"
        Me.HelpProvider1.SetShowHelp(Me.gbFilters, CType(resources.GetObject("gbFilters.ShowHelp"), Boolean))
        Me.gbFilters.TabStop = False
        '
        'cbSPUGroups
        '
        resources.ApplyResources(Me.cbSPUGroups, "cbSPUGroups")
        Me.cbSPUGroups.Name = "cbSPUGroups"
        Me.HelpProvider1.SetShowHelp(Me.cbSPUGroups, CType(resources.GetObject("cbSPUGroups.ShowHelp"), Boolean))
        '
        'btnSearch
        '
        resources.ApplyResources(Me.btnSearch, "btnSearch")
        Me.btnSearch.BackColor = System.Drawing.SystemColors.Control
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.btnSearch, resources.GetString("btnSearch.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSearch, CType(resources.GetObject("btnSearch.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.btnSearch.Name = "btnSearch"
        Me.HelpProvider1.SetShowHelp(Me.btnSearch, CType(resources.GetObject("btnSearch.ShowHelp"), Boolean))
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmClimateSearch
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.pnlContainer)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmClimateSearch"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.pnlContainer.ResumeLayout(False)
        Me.gbResults.ResumeLayout(False)
        Me.gbFilters.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbResults As System.Windows.Forms.GroupBox
    Friend WithEvents gbFilters As System.Windows.Forms.GroupBox
    Friend WithEvents cbSPUGroups As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider

End Class
