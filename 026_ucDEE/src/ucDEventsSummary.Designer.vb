Partial Class ucDEventsSummary
	Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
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
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucDEventsSummary))
		Me.pnlDisturbanceEventsSummary = New System.Windows.Forms.Panel()
		Me.pnlCriteriaAndRules = New System.Windows.Forms.Panel()
		Me.btnDelete = New System.Windows.Forms.Button()
		Me.btnAddNew = New System.Windows.Forms.Button()
		Me.btnEditSelectedEvent = New System.Windows.Forms.Button()
		Me.dgDisturbanceEventsSummary = New System.Windows.Forms.DataGrid()
		Me.gbTransitionRuleOptions = New System.Windows.Forms.GroupBox()
		Me.chkOverride = New System.Windows.Forms.CheckBox()
		Me.lstTROptions = New System.Windows.Forms.ListBox()
		Me.gbEligibilityCriteria = New System.Windows.Forms.GroupBox()
		Me.lblCriteriaID = New System.Windows.Forms.Label()
		Me.txtMaxAgeClass = New System.Windows.Forms.TextBox()
		Me.txtMinAgeClass = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.lblMin = New System.Windows.Forms.Label()
		Me.txtMaxTotalBiomassCarbon = New System.Windows.Forms.TextBox()
		Me.txtMinTotalBiomassCarbon = New System.Windows.Forms.TextBox()
		Me.txtMinMerchSWCarbon = New System.Windows.Forms.TextBox()
		Me.txtMaxMerchSWCarbon = New System.Windows.Forms.TextBox()
		Me.txtMaxMerchHWCarbon = New System.Windows.Forms.TextBox()
		Me.txtMinMerchHWCarbon = New System.Windows.Forms.TextBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.pnlCriteriaAndRules.SuspendLayout()
		CType(Me.dgDisturbanceEventsSummary, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.gbTransitionRuleOptions.SuspendLayout()
		Me.gbEligibilityCriteria.SuspendLayout()
		Me.SuspendLayout()
		'
		'pnlDisturbanceEventsSummary
		'
		resources.ApplyResources(Me.pnlDisturbanceEventsSummary, "pnlDisturbanceEventsSummary")
		Me.pnlDisturbanceEventsSummary.BackColor = System.Drawing.SystemColors.ActiveBorder
		Me.pnlDisturbanceEventsSummary.Name = "pnlDisturbanceEventsSummary"
		'
		'pnlCriteriaAndRules
		'
		resources.ApplyResources(Me.pnlCriteriaAndRules, "pnlCriteriaAndRules")
		Me.pnlCriteriaAndRules.Controls.Add(Me.btnDelete)
		Me.pnlCriteriaAndRules.Controls.Add(Me.btnAddNew)
		Me.pnlCriteriaAndRules.Controls.Add(Me.btnEditSelectedEvent)
		Me.pnlCriteriaAndRules.Controls.Add(Me.dgDisturbanceEventsSummary)
		Me.pnlCriteriaAndRules.Controls.Add(Me.gbTransitionRuleOptions)
		Me.pnlCriteriaAndRules.Controls.Add(Me.gbEligibilityCriteria)
		Me.pnlCriteriaAndRules.Name = "pnlCriteriaAndRules"
		'
		'btnDelete
		'
		resources.ApplyResources(Me.btnDelete, "btnDelete")
		Me.btnDelete.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.btnDelete.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.btnDelete.Name = "btnDelete"
		Me.btnDelete.UseVisualStyleBackColor = False
		'
		'btnAddNew
		'
		resources.ApplyResources(Me.btnAddNew, "btnAddNew")
		Me.btnAddNew.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.btnAddNew.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.btnAddNew.Name = "btnAddNew"
		Me.btnAddNew.UseVisualStyleBackColor = False
		'
		'btnEditSelectedEvent
		'
		resources.ApplyResources(Me.btnEditSelectedEvent, "btnEditSelectedEvent")
		Me.btnEditSelectedEvent.BackColor = System.Drawing.SystemColors.ActiveCaption
		Me.btnEditSelectedEvent.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
		Me.btnEditSelectedEvent.Name = "btnEditSelectedEvent"
		Me.btnEditSelectedEvent.UseVisualStyleBackColor = False
		'
		'dgDisturbanceEventsSummary
		'
		resources.ApplyResources(Me.dgDisturbanceEventsSummary, "dgDisturbanceEventsSummary")
		Me.dgDisturbanceEventsSummary.AlternatingBackColor = System.Drawing.Color.GhostWhite
		Me.dgDisturbanceEventsSummary.DataMember = ""
		Me.dgDisturbanceEventsSummary.HeaderForeColor = System.Drawing.SystemColors.ControlText
		Me.dgDisturbanceEventsSummary.Name = "dgDisturbanceEventsSummary"
		Me.dgDisturbanceEventsSummary.PreferredColumnWidth = 100
		'
		'gbTransitionRuleOptions
		'
		resources.ApplyResources(Me.gbTransitionRuleOptions, "gbTransitionRuleOptions")
		Me.gbTransitionRuleOptions.Controls.Add(Me.chkOverride)
		Me.gbTransitionRuleOptions.Controls.Add(Me.lstTROptions)
		Me.gbTransitionRuleOptions.Name = "gbTransitionRuleOptions"
		Me.gbTransitionRuleOptions.TabStop = False
		'
		'chkOverride
		'
		resources.ApplyResources(Me.chkOverride, "chkOverride")
		Me.chkOverride.AutoCheck = False
		Me.chkOverride.Name = "chkOverride"
		'
		'lstTROptions
		'
		resources.ApplyResources(Me.lstTROptions, "lstTROptions")
		Me.lstTROptions.Name = "lstTROptions"
		'
		'gbEligibilityCriteria
		'
		resources.ApplyResources(Me.gbEligibilityCriteria, "gbEligibilityCriteria")
		Me.gbEligibilityCriteria.Controls.Add(Me.lblCriteriaID)
		Me.gbEligibilityCriteria.Controls.Add(Me.txtMaxAgeClass)
		Me.gbEligibilityCriteria.Controls.Add(Me.txtMinAgeClass)
		Me.gbEligibilityCriteria.Controls.Add(Me.Label6)
		Me.gbEligibilityCriteria.Controls.Add(Me.lblMin)
		Me.gbEligibilityCriteria.Controls.Add(Me.txtMaxTotalBiomassCarbon)
		Me.gbEligibilityCriteria.Controls.Add(Me.txtMinTotalBiomassCarbon)
		Me.gbEligibilityCriteria.Controls.Add(Me.txtMinMerchSWCarbon)
		Me.gbEligibilityCriteria.Controls.Add(Me.txtMaxMerchSWCarbon)
		Me.gbEligibilityCriteria.Controls.Add(Me.txtMaxMerchHWCarbon)
		Me.gbEligibilityCriteria.Controls.Add(Me.txtMinMerchHWCarbon)
		Me.gbEligibilityCriteria.Controls.Add(Me.Label7)
		Me.gbEligibilityCriteria.Controls.Add(Me.Label4)
		Me.gbEligibilityCriteria.Controls.Add(Me.Label2)
		Me.gbEligibilityCriteria.Controls.Add(Me.Label1)
		Me.gbEligibilityCriteria.Name = "gbEligibilityCriteria"
		Me.gbEligibilityCriteria.TabStop = False
		'
		'lblCriteriaID
		'
		resources.ApplyResources(Me.lblCriteriaID, "lblCriteriaID")
		Me.lblCriteriaID.Name = "lblCriteriaID"
		'
		'txtMaxAgeClass
		'
		resources.ApplyResources(Me.txtMaxAgeClass, "txtMaxAgeClass")
		Me.txtMaxAgeClass.Name = "txtMaxAgeClass"
		Me.txtMaxAgeClass.ReadOnly = True
		'
		'txtMinAgeClass
		'
		resources.ApplyResources(Me.txtMinAgeClass, "txtMinAgeClass")
		Me.txtMinAgeClass.Name = "txtMinAgeClass"
		Me.txtMinAgeClass.ReadOnly = True
		'
		'Label6
		'
		resources.ApplyResources(Me.Label6, "Label6")
		Me.Label6.Name = "Label6"
		'
		'lblMin
		'
		resources.ApplyResources(Me.lblMin, "lblMin")
		Me.lblMin.Name = "lblMin"
		'
		'txtMaxTotalBiomassCarbon
		'
		resources.ApplyResources(Me.txtMaxTotalBiomassCarbon, "txtMaxTotalBiomassCarbon")
		Me.txtMaxTotalBiomassCarbon.Name = "txtMaxTotalBiomassCarbon"
		Me.txtMaxTotalBiomassCarbon.ReadOnly = True
		'
		'txtMinTotalBiomassCarbon
		'
		resources.ApplyResources(Me.txtMinTotalBiomassCarbon, "txtMinTotalBiomassCarbon")
		Me.txtMinTotalBiomassCarbon.Name = "txtMinTotalBiomassCarbon"
		Me.txtMinTotalBiomassCarbon.ReadOnly = True
		'
		'txtMinMerchSWCarbon
		'
		resources.ApplyResources(Me.txtMinMerchSWCarbon, "txtMinMerchSWCarbon")
		Me.txtMinMerchSWCarbon.Name = "txtMinMerchSWCarbon"
		Me.txtMinMerchSWCarbon.ReadOnly = True
		'
		'txtMaxMerchSWCarbon
		'
		resources.ApplyResources(Me.txtMaxMerchSWCarbon, "txtMaxMerchSWCarbon")
		Me.txtMaxMerchSWCarbon.Name = "txtMaxMerchSWCarbon"
		Me.txtMaxMerchSWCarbon.ReadOnly = True
		'
		'txtMaxMerchHWCarbon
		'
		resources.ApplyResources(Me.txtMaxMerchHWCarbon, "txtMaxMerchHWCarbon")
		Me.txtMaxMerchHWCarbon.Name = "txtMaxMerchHWCarbon"
		Me.txtMaxMerchHWCarbon.ReadOnly = True
		'
		'txtMinMerchHWCarbon
		'
		resources.ApplyResources(Me.txtMinMerchHWCarbon, "txtMinMerchHWCarbon")
		Me.txtMinMerchHWCarbon.Name = "txtMinMerchHWCarbon"
		Me.txtMinMerchHWCarbon.ReadOnly = True
		'
		'Label7
		'
		resources.ApplyResources(Me.Label7, "Label7")
		Me.Label7.Name = "Label7"
		'
		'Label4
		'
		resources.ApplyResources(Me.Label4, "Label4")
		Me.Label4.Name = "Label4"
		'
		'Label2
		'
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.Name = "Label2"
		'
		'Label1
		'
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.Name = "Label1"
		'
		'ucDEventsSummary
		'
		resources.ApplyResources(Me, "$this")
		Me.Controls.Add(Me.pnlCriteriaAndRules)
		Me.Controls.Add(Me.pnlDisturbanceEventsSummary)
		Me.Name = "ucDEventsSummary"
		Me.pnlCriteriaAndRules.ResumeLayout(False)
		CType(Me.dgDisturbanceEventsSummary, System.ComponentModel.ISupportInitialize).EndInit()
		Me.gbTransitionRuleOptions.ResumeLayout(False)
		Me.gbEligibilityCriteria.ResumeLayout(False)
		Me.gbEligibilityCriteria.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents pnlDisturbanceEventsSummary As System.Windows.Forms.Panel
	Friend WithEvents pnlCriteriaAndRules As System.Windows.Forms.Panel
	Friend WithEvents gbEligibilityCriteria As System.Windows.Forms.GroupBox
	Friend WithEvents Label6 As System.Windows.Forms.Label
	Friend WithEvents lblMin As System.Windows.Forms.Label
	Friend WithEvents Label7 As System.Windows.Forms.Label
	Friend WithEvents Label4 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents gbTransitionRuleOptions As System.Windows.Forms.GroupBox
	Friend WithEvents lstTROptions As System.Windows.Forms.ListBox
    Friend WithEvents txtMaxAgeClass As System.Windows.Forms.TextBox
    Friend WithEvents txtMinAgeClass As System.Windows.Forms.TextBox
	Friend WithEvents txtMaxTotalBiomassCarbon As System.Windows.Forms.TextBox
	Friend WithEvents txtMinTotalBiomassCarbon As System.Windows.Forms.TextBox
	Friend WithEvents txtMinMerchSWCarbon As System.Windows.Forms.TextBox
	Friend WithEvents txtMaxMerchSWCarbon As System.Windows.Forms.TextBox
	Friend WithEvents txtMaxMerchHWCarbon As System.Windows.Forms.TextBox
	Friend WithEvents txtMinMerchHWCarbon As System.Windows.Forms.TextBox
	Friend WithEvents lblCriteriaID As System.Windows.Forms.Label
	Friend WithEvents chkOverride As System.Windows.Forms.CheckBox
	Friend WithEvents dgDisturbanceEventsSummary As System.Windows.Forms.DataGrid
	Friend WithEvents btnDelete As System.Windows.Forms.Button
	Friend WithEvents btnAddNew As System.Windows.Forms.Button
	Friend WithEvents btnEditSelectedEvent As System.Windows.Forms.Button

End Class
