Partial Class frmStep5
	Inherits System.Windows.Forms.Form

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
	Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
	Friend WithEvents txtInterval As System.Windows.Forms.TextBox
	Friend WithEvents Label9 As System.Windows.Forms.Label
	Friend WithEvents cbDistTYpe As System.Windows.Forms.ComboBox
	Friend WithEvents Label5 As System.Windows.Forms.Label
	Friend WithEvents txtIterations As System.Windows.Forms.TextBox
	Friend WithEvents Label8 As System.Windows.Forms.Label
	Friend WithEvents pnlReview As System.Windows.Forms.Panel
	Friend WithEvents dgReview As System.Windows.Forms.DataGrid
	Friend WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents cbStand As System.Windows.Forms.ComboBox
	Friend WithEvents pnlToForestType As System.Windows.Forms.Panel
	Friend WithEvents dgStandFrom As System.Windows.Forms.DataGrid
	Friend WithEvents txtStartTiemStep As System.Windows.Forms.TextBox
	Friend WithEvents tpSchedule As System.Windows.Forms.TabPage
	Friend WithEvents tpView As System.Windows.Forms.TabPage
	Friend WithEvents tips As System.Windows.Forms.ToolTip
	Friend WithEvents btnDeleteEvent As System.Windows.Forms.Button
	Friend WithEvents btnAdd As System.Windows.Forms.Button
	Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTotalSteps As System.Windows.Forms.Label
    Friend WithEvents btnBackStep5 As System.Windows.Forms.Button
    Friend WithEvents btnNextStep5 As System.Windows.Forms.Button
	Friend WithEvents err As System.Windows.Forms.ErrorProvider
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStep5))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tpSchedule = New System.Windows.Forms.TabPage()
        Me.btnDeleteEvent = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.dgStandFrom = New System.Windows.Forms.DataGrid()
        Me.cbStand = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblTotalSteps = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.pnlToForestType = New System.Windows.Forms.Panel()
        Me.txtStartTiemStep = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtInterval = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cbDistTYpe = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtIterations = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.tpView = New System.Windows.Forms.TabPage()
        Me.pnlReview = New System.Windows.Forms.Panel()
        Me.dgReview = New System.Windows.Forms.DataGrid()
        Me.btnNextStep5 = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBackStep5 = New System.Windows.Forms.Button()
        Me.err = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.tpSchedule.SuspendLayout()
        CType(Me.dgStandFrom,System.ComponentModel.ISupportInitialize).BeginInit
        Me.GroupBox1.SuspendLayout
        Me.tpView.SuspendLayout
        Me.pnlReview.SuspendLayout
        CType(Me.dgReview,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.err,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.tpSchedule)
        Me.TabControl1.Controls.Add(Me.tpView)
        Me.err.SetError(Me.TabControl1, resources.GetString("TabControl1.Error"))
        Me.err.SetIconAlignment(Me.TabControl1, CType(resources.GetObject("TabControl1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.TabControl1, CType(resources.GetObject("TabControl1.IconPadding"),Integer))
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.tips.SetToolTip(Me.TabControl1, resources.GetString("TabControl1.ToolTip"))
        '
        'tpSchedule
        '
        resources.ApplyResources(Me.tpSchedule, "tpSchedule")
        Me.tpSchedule.Controls.Add(Me.btnDeleteEvent)
        Me.tpSchedule.Controls.Add(Me.btnAdd)
        Me.tpSchedule.Controls.Add(Me.dgStandFrom)
        Me.tpSchedule.Controls.Add(Me.cbStand)
        Me.tpSchedule.Controls.Add(Me.Label2)
        Me.tpSchedule.Controls.Add(Me.GroupBox1)
        Me.tpSchedule.Name = "tpSchedule"
        Me.tips.SetToolTip(Me.tpSchedule, resources.GetString("tpSchedule.ToolTip"))
        '
        'btnDeleteEvent
        '
        resources.ApplyResources(Me.btnDeleteEvent, "btnDeleteEvent")
        Me.err.SetError(Me.btnDeleteEvent, resources.GetString("btnDeleteEvent.Error"))
        Me.err.SetIconAlignment(Me.btnDeleteEvent, CType(resources.GetObject("btnDeleteEvent.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnDeleteEvent, CType(resources.GetObject("btnDeleteEvent.IconPadding"),Integer))
        Me.btnDeleteEvent.Name = "btnDeleteEvent"
        Me.tips.SetToolTip(Me.btnDeleteEvent, resources.GetString("btnDeleteEvent.ToolTip"))
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.err.SetError(Me.btnAdd, resources.GetString("btnAdd.Error"))
        Me.err.SetIconAlignment(Me.btnAdd, CType(resources.GetObject("btnAdd.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnAdd, CType(resources.GetObject("btnAdd.IconPadding"),Integer))
        Me.btnAdd.Name = "btnAdd"
        Me.tips.SetToolTip(Me.btnAdd, resources.GetString("btnAdd.ToolTip"))
        '
        'dgStandFrom
        '
        resources.ApplyResources(Me.dgStandFrom, "dgStandFrom")
        Me.dgStandFrom.AlternatingBackColor = System.Drawing.Color.GhostWhite
        Me.dgStandFrom.CaptionBackColor = System.Drawing.SystemColors.Control
        Me.dgStandFrom.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgStandFrom.DataMember = ""
        Me.err.SetError(Me.dgStandFrom, resources.GetString("dgStandFrom.Error"))
        Me.dgStandFrom.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.err.SetIconAlignment(Me.dgStandFrom, CType(resources.GetObject("dgStandFrom.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.dgStandFrom, CType(resources.GetObject("dgStandFrom.IconPadding"),Integer))
        Me.dgStandFrom.Name = "dgStandFrom"
        Me.dgStandFrom.PreferredColumnWidth = 90
        Me.dgStandFrom.ReadOnly = true
        Me.tips.SetToolTip(Me.dgStandFrom, resources.GetString("dgStandFrom.ToolTip"))
        '
        'cbStand
        '
        resources.ApplyResources(Me.cbStand, "cbStand")
        Me.cbStand.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbStand, resources.GetString("cbStand.Error"))
        Me.err.SetIconAlignment(Me.cbStand, CType(resources.GetObject("cbStand.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbStand, CType(resources.GetObject("cbStand.IconPadding"),Integer))
        Me.cbStand.Name = "cbStand"
        Me.tips.SetToolTip(Me.cbStand, resources.GetString("cbStand.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.err.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.err.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"),Integer))
        Me.Label2.Name = "Label2"
        Me.tips.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.lblTotalSteps)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.pnlToForestType)
        Me.GroupBox1.Controls.Add(Me.txtStartTiemStep)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtInterval)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cbDistTYpe)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtIterations)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.err.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.err.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"),Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = false
        Me.tips.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'lblTotalSteps
        '
        resources.ApplyResources(Me.lblTotalSteps, "lblTotalSteps")
        Me.lblTotalSteps.BackColor = System.Drawing.SystemColors.ControlLight
        Me.err.SetError(Me.lblTotalSteps, resources.GetString("lblTotalSteps.Error"))
        Me.err.SetIconAlignment(Me.lblTotalSteps, CType(resources.GetObject("lblTotalSteps.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.lblTotalSteps, CType(resources.GetObject("lblTotalSteps.IconPadding"),Integer))
        Me.lblTotalSteps.Name = "lblTotalSteps"
        Me.tips.SetToolTip(Me.lblTotalSteps, resources.GetString("lblTotalSteps.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.err.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.err.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"),Integer))
        Me.Label3.Name = "Label3"
        Me.tips.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'pnlToForestType
        '
        resources.ApplyResources(Me.pnlToForestType, "pnlToForestType")
        Me.pnlToForestType.BackColor = System.Drawing.SystemColors.Desktop
        Me.err.SetError(Me.pnlToForestType, resources.GetString("pnlToForestType.Error"))
        Me.err.SetIconAlignment(Me.pnlToForestType, CType(resources.GetObject("pnlToForestType.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.pnlToForestType, CType(resources.GetObject("pnlToForestType.IconPadding"),Integer))
        Me.pnlToForestType.Name = "pnlToForestType"
        Me.tips.SetToolTip(Me.pnlToForestType, resources.GetString("pnlToForestType.ToolTip"))
        '
        'txtStartTiemStep
        '
        resources.ApplyResources(Me.txtStartTiemStep, "txtStartTiemStep")
        Me.err.SetError(Me.txtStartTiemStep, resources.GetString("txtStartTiemStep.Error"))
        Me.err.SetIconAlignment(Me.txtStartTiemStep, CType(resources.GetObject("txtStartTiemStep.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtStartTiemStep, CType(resources.GetObject("txtStartTiemStep.IconPadding"),Integer))
        Me.txtStartTiemStep.Name = "txtStartTiemStep"
        Me.tips.SetToolTip(Me.txtStartTiemStep, resources.GetString("txtStartTiemStep.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.err.SetError(Me.Label1, resources.GetString("Label1.Error"))
        Me.err.SetIconAlignment(Me.Label1, CType(resources.GetObject("Label1.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label1, CType(resources.GetObject("Label1.IconPadding"),Integer))
        Me.Label1.Name = "Label1"
        Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'txtInterval
        '
        resources.ApplyResources(Me.txtInterval, "txtInterval")
        Me.err.SetError(Me.txtInterval, resources.GetString("txtInterval.Error"))
        Me.err.SetIconAlignment(Me.txtInterval, CType(resources.GetObject("txtInterval.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtInterval, CType(resources.GetObject("txtInterval.IconPadding"),Integer))
        Me.txtInterval.Name = "txtInterval"
        Me.tips.SetToolTip(Me.txtInterval, resources.GetString("txtInterval.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.err.SetError(Me.Label9, resources.GetString("Label9.Error"))
        Me.err.SetIconAlignment(Me.Label9, CType(resources.GetObject("Label9.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label9, CType(resources.GetObject("Label9.IconPadding"),Integer))
        Me.Label9.Name = "Label9"
        Me.tips.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'cbDistTYpe
        '
        resources.ApplyResources(Me.cbDistTYpe, "cbDistTYpe")
        Me.cbDistTYpe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.err.SetError(Me.cbDistTYpe, resources.GetString("cbDistTYpe.Error"))
        Me.err.SetIconAlignment(Me.cbDistTYpe, CType(resources.GetObject("cbDistTYpe.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.cbDistTYpe, CType(resources.GetObject("cbDistTYpe.IconPadding"),Integer))
        Me.cbDistTYpe.Name = "cbDistTYpe"
        Me.tips.SetToolTip(Me.cbDistTYpe, resources.GetString("cbDistTYpe.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.err.SetError(Me.Label5, resources.GetString("Label5.Error"))
        Me.err.SetIconAlignment(Me.Label5, CType(resources.GetObject("Label5.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label5, CType(resources.GetObject("Label5.IconPadding"),Integer))
        Me.Label5.Name = "Label5"
        Me.tips.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'txtIterations
        '
        resources.ApplyResources(Me.txtIterations, "txtIterations")
        Me.err.SetError(Me.txtIterations, resources.GetString("txtIterations.Error"))
        Me.err.SetIconAlignment(Me.txtIterations, CType(resources.GetObject("txtIterations.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.txtIterations, CType(resources.GetObject("txtIterations.IconPadding"),Integer))
        Me.txtIterations.Name = "txtIterations"
        Me.tips.SetToolTip(Me.txtIterations, resources.GetString("txtIterations.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.err.SetError(Me.Label8, resources.GetString("Label8.Error"))
        Me.err.SetIconAlignment(Me.Label8, CType(resources.GetObject("Label8.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.Label8, CType(resources.GetObject("Label8.IconPadding"),Integer))
        Me.Label8.Name = "Label8"
        Me.tips.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'tpView
        '
        resources.ApplyResources(Me.tpView, "tpView")
        Me.tpView.Controls.Add(Me.pnlReview)
        Me.tpView.Name = "tpView"
        Me.tips.SetToolTip(Me.tpView, resources.GetString("tpView.ToolTip"))
        '
        'pnlReview
        '
        resources.ApplyResources(Me.pnlReview, "pnlReview")
        Me.pnlReview.Controls.Add(Me.dgReview)
        Me.err.SetError(Me.pnlReview, resources.GetString("pnlReview.Error"))
        Me.err.SetIconAlignment(Me.pnlReview, CType(resources.GetObject("pnlReview.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.pnlReview, CType(resources.GetObject("pnlReview.IconPadding"),Integer))
        Me.pnlReview.Name = "pnlReview"
        Me.tips.SetToolTip(Me.pnlReview, resources.GetString("pnlReview.ToolTip"))
        '
        'dgReview
        '
        resources.ApplyResources(Me.dgReview, "dgReview")
        Me.dgReview.AlternatingBackColor = System.Drawing.Color.GhostWhite
        Me.dgReview.CaptionBackColor = System.Drawing.SystemColors.Control
        Me.dgReview.CaptionForeColor = System.Drawing.SystemColors.ControlText
        Me.dgReview.DataMember = ""
        Me.err.SetError(Me.dgReview, resources.GetString("dgReview.Error"))
        Me.dgReview.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.err.SetIconAlignment(Me.dgReview, CType(resources.GetObject("dgReview.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.dgReview, CType(resources.GetObject("dgReview.IconPadding"),Integer))
        Me.dgReview.Name = "dgReview"
        Me.dgReview.PreferredColumnWidth = 90
        Me.dgReview.ReadOnly = true
        Me.tips.SetToolTip(Me.dgReview, resources.GetString("dgReview.ToolTip"))
        '
        'btnNextStep5
        '
        resources.ApplyResources(Me.btnNextStep5, "btnNextStep5")
        Me.err.SetError(Me.btnNextStep5, resources.GetString("btnNextStep5.Error"))
        Me.err.SetIconAlignment(Me.btnNextStep5, CType(resources.GetObject("btnNextStep5.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnNextStep5, CType(resources.GetObject("btnNextStep5.IconPadding"),Integer))
        Me.btnNextStep5.Name = "btnNextStep5"
        Me.tips.SetToolTip(Me.btnNextStep5, resources.GetString("btnNextStep5.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.err.SetError(Me.btnCancel, resources.GetString("btnCancel.Error"))
        Me.err.SetIconAlignment(Me.btnCancel, CType(resources.GetObject("btnCancel.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnCancel, CType(resources.GetObject("btnCancel.IconPadding"),Integer))
        Me.btnCancel.Name = "btnCancel"
        Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'btnBackStep5
        '
        resources.ApplyResources(Me.btnBackStep5, "btnBackStep5")
        Me.err.SetError(Me.btnBackStep5, resources.GetString("btnBackStep5.Error"))
        Me.err.SetIconAlignment(Me.btnBackStep5, CType(resources.GetObject("btnBackStep5.IconAlignment"),System.Windows.Forms.ErrorIconAlignment))
        Me.err.SetIconPadding(Me.btnBackStep5, CType(resources.GetObject("btnBackStep5.IconPadding"),Integer))
        Me.btnBackStep5.Name = "btnBackStep5"
        Me.tips.SetToolTip(Me.btnBackStep5, resources.GetString("btnBackStep5.ToolTip"))
        '
        'err
        '
        Me.err.ContainerControl = Me
        resources.ApplyResources(Me.err, "err")
        '
        'frmStep5
        '
        Me.AcceptButton = Me.btnAdd
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnBackStep5)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNextStep5)
        Me.Name = "frmStep5"
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.TabControl1.ResumeLayout(false)
        Me.tpSchedule.ResumeLayout(false)
        Me.tpSchedule.PerformLayout
        CType(Me.dgStandFrom,System.ComponentModel.ISupportInitialize).EndInit
        Me.GroupBox1.ResumeLayout(false)
        Me.GroupBox1.PerformLayout
        Me.tpView.ResumeLayout(false)
        Me.pnlReview.ResumeLayout(false)
        CType(Me.dgReview,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.err,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

	End Sub

End Class
