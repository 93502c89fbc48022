Partial Class frmStep4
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

    Friend WithEvents gbDisturbanceTypes As System.Windows.Forms.GroupBox
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents lblDisturbanceTypes As System.Windows.Forms.Label
    Friend WithEvents lbSelectedDisturbanceTypes As System.Windows.Forms.ListBox
    Friend WithEvents lbDefaultDisturbanceTypes As System.Windows.Forms.ListBox
    Friend WithEvents cbLastPassDistType As System.Windows.Forms.ComboBox
    Friend WithEvents lblLastPassText As System.Windows.Forms.Label
    Friend WithEvents lblHistoricDistTypeText As System.Windows.Forms.Label
    Friend WithEvents cbHistoricDistType As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblReturnIntervalText As System.Windows.Forms.Label
    Friend WithEvents gbStandInitOptions As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents btnBackStep4 As System.Windows.Forms.Button
    Friend WithEvents btnNextStep4 As System.Windows.Forms.Button
    Friend WithEvents txtStandReplacingInterval As System.Windows.Forms.TextBox

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStep4))
        Me.gbDisturbanceTypes = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnRemove = New System.Windows.Forms.Button
        Me.btnSelect = New System.Windows.Forms.Button
        Me.lblDisturbanceTypes = New System.Windows.Forms.Label
        Me.lbSelectedDisturbanceTypes = New System.Windows.Forms.ListBox
        Me.lbDefaultDisturbanceTypes = New System.Windows.Forms.ListBox
        Me.gbStandInitOptions = New System.Windows.Forms.GroupBox
        Me.cbHistoricDistType = New System.Windows.Forms.ComboBox
        Me.cbLastPassDistType = New System.Windows.Forms.ComboBox
        Me.lblLastPassText = New System.Windows.Forms.Label
        Me.lblHistoricDistTypeText = New System.Windows.Forms.Label
        Me.lblReturnIntervalText = New System.Windows.Forms.Label
        Me.txtStandReplacingInterval = New System.Windows.Forms.TextBox
        Me.btnNextStep4 = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBackStep4 = New System.Windows.Forms.Button
        Me.gbDisturbanceTypes.SuspendLayout()
        Me.gbStandInitOptions.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbDisturbanceTypes
        '
        resources.ApplyResources(Me.gbDisturbanceTypes, "gbDisturbanceTypes")
        Me.gbDisturbanceTypes.Controls.Add(Me.Label1)
        Me.gbDisturbanceTypes.Controls.Add(Me.btnRemove)
        Me.gbDisturbanceTypes.Controls.Add(Me.btnSelect)
        Me.gbDisturbanceTypes.Controls.Add(Me.lblDisturbanceTypes)
        Me.gbDisturbanceTypes.Controls.Add(Me.lbSelectedDisturbanceTypes)
        Me.gbDisturbanceTypes.Controls.Add(Me.lbDefaultDisturbanceTypes)
        Me.gbDisturbanceTypes.Name = "gbDisturbanceTypes"
        Me.gbDisturbanceTypes.TabStop = False
        Me.tips.SetToolTip(Me.gbDisturbanceTypes, resources.GetString("gbDisturbanceTypes.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        Me.tips.SetToolTip(Me.btnRemove, resources.GetString("btnRemove.ToolTip"))
        '
        'btnSelect
        '
        resources.ApplyResources(Me.btnSelect, "btnSelect")
        Me.btnSelect.Name = "btnSelect"
        Me.tips.SetToolTip(Me.btnSelect, resources.GetString("btnSelect.ToolTip"))
        '
        'lblDisturbanceTypes
        '
        resources.ApplyResources(Me.lblDisturbanceTypes, "lblDisturbanceTypes")
        Me.lblDisturbanceTypes.Name = "lblDisturbanceTypes"
        Me.tips.SetToolTip(Me.lblDisturbanceTypes, resources.GetString("lblDisturbanceTypes.ToolTip"))
        '
        'lbSelectedDisturbanceTypes
        '
        resources.ApplyResources(Me.lbSelectedDisturbanceTypes, "lbSelectedDisturbanceTypes")
        Me.lbSelectedDisturbanceTypes.Name = "lbSelectedDisturbanceTypes"
        Me.lbSelectedDisturbanceTypes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.tips.SetToolTip(Me.lbSelectedDisturbanceTypes, resources.GetString("lbSelectedDisturbanceTypes.ToolTip"))
        '
        'lbDefaultDisturbanceTypes
        '
        resources.ApplyResources(Me.lbDefaultDisturbanceTypes, "lbDefaultDisturbanceTypes")
        Me.lbDefaultDisturbanceTypes.Name = "lbDefaultDisturbanceTypes"
        Me.lbDefaultDisturbanceTypes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.tips.SetToolTip(Me.lbDefaultDisturbanceTypes, resources.GetString("lbDefaultDisturbanceTypes.ToolTip"))
        '
        'gbStandInitOptions
        '
        resources.ApplyResources(Me.gbStandInitOptions, "gbStandInitOptions")
        Me.gbStandInitOptions.Controls.Add(Me.cbHistoricDistType)
        Me.gbStandInitOptions.Controls.Add(Me.cbLastPassDistType)
        Me.gbStandInitOptions.Controls.Add(Me.lblLastPassText)
        Me.gbStandInitOptions.Controls.Add(Me.lblHistoricDistTypeText)
        Me.gbStandInitOptions.Controls.Add(Me.lblReturnIntervalText)
        Me.gbStandInitOptions.Controls.Add(Me.txtStandReplacingInterval)
        Me.gbStandInitOptions.Name = "gbStandInitOptions"
        Me.gbStandInitOptions.TabStop = False
        Me.tips.SetToolTip(Me.gbStandInitOptions, resources.GetString("gbStandInitOptions.ToolTip"))
        '
        'cbHistoricDistType
        '
        resources.ApplyResources(Me.cbHistoricDistType, "cbHistoricDistType")
        Me.cbHistoricDistType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHistoricDistType.Name = "cbHistoricDistType"
        Me.tips.SetToolTip(Me.cbHistoricDistType, resources.GetString("cbHistoricDistType.ToolTip"))
        '
        'cbLastPassDistType
        '
        resources.ApplyResources(Me.cbLastPassDistType, "cbLastPassDistType")
        Me.cbLastPassDistType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLastPassDistType.Name = "cbLastPassDistType"
        Me.tips.SetToolTip(Me.cbLastPassDistType, resources.GetString("cbLastPassDistType.ToolTip"))
        '
        'lblLastPassText
        '
        resources.ApplyResources(Me.lblLastPassText, "lblLastPassText")
        Me.lblLastPassText.Name = "lblLastPassText"
        Me.tips.SetToolTip(Me.lblLastPassText, resources.GetString("lblLastPassText.ToolTip"))
        '
        'lblHistoricDistTypeText
        '
        resources.ApplyResources(Me.lblHistoricDistTypeText, "lblHistoricDistTypeText")
        Me.lblHistoricDistTypeText.Name = "lblHistoricDistTypeText"
        Me.tips.SetToolTip(Me.lblHistoricDistTypeText, resources.GetString("lblHistoricDistTypeText.ToolTip"))
        '
        'lblReturnIntervalText
        '
        resources.ApplyResources(Me.lblReturnIntervalText, "lblReturnIntervalText")
        Me.lblReturnIntervalText.Name = "lblReturnIntervalText"
        Me.tips.SetToolTip(Me.lblReturnIntervalText, resources.GetString("lblReturnIntervalText.ToolTip"))
        '
        'txtStandReplacingInterval
        '
        resources.ApplyResources(Me.txtStandReplacingInterval, "txtStandReplacingInterval")
        Me.txtStandReplacingInterval.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtStandReplacingInterval.Name = "txtStandReplacingInterval"
        Me.txtStandReplacingInterval.ReadOnly = True
        Me.tips.SetToolTip(Me.txtStandReplacingInterval, resources.GetString("txtStandReplacingInterval.ToolTip"))
        '
        'btnNextStep4
        '
        resources.ApplyResources(Me.btnNextStep4, "btnNextStep4")
        Me.btnNextStep4.Name = "btnNextStep4"
        Me.tips.SetToolTip(Me.btnNextStep4, resources.GetString("btnNextStep4.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'btnBackStep4
        '
        resources.ApplyResources(Me.btnBackStep4, "btnBackStep4")
        Me.btnBackStep4.Name = "btnBackStep4"
        Me.tips.SetToolTip(Me.btnBackStep4, resources.GetString("btnBackStep4.ToolTip"))
        '
        'frmStep4
        '
        Me.AcceptButton = Me.btnNextStep4
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnBackStep4)
        Me.Controls.Add(Me.btnNextStep4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gbStandInitOptions)
        Me.Controls.Add(Me.gbDisturbanceTypes)
        Me.MaximizeBox = False
        Me.Name = "frmStep4"
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.gbDisturbanceTypes.ResumeLayout(False)
        Me.gbStandInitOptions.ResumeLayout(False)
        Me.gbStandInitOptions.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
