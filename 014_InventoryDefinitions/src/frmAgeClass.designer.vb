Partial Class frmAgeClass
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ErrorProvider1 As System.Windows.Forms.ErrorProvider
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents dgAgeClass As dgUtil.DataGridWithDeletingRowOption
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents lstExistingAgeClasses As System.Windows.Forms.ListBox
    Friend WithEvents lblExistingAgeClasses As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtFinishAge As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtStartAge As System.Windows.Forms.TextBox
    Friend WithEvents txtAgeClassSize As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnAddAgeClassSeries As System.Windows.Forms.Button
    Friend WithEvents btnDeleteAgeClass As System.Windows.Forms.Button
    Friend WithEvents txtACDescription As System.Windows.Forms.TextBox
    Friend WithEvents btnSave As System.Windows.Forms.Button

#Region " Windows Form Designer generated code "

    'This call is required by the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgeClass))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnSave = New System.Windows.Forms.Button
        Me.txtACDescription = New System.Windows.Forms.TextBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtFinishAge = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtStartAge = New System.Windows.Forms.TextBox
        Me.txtAgeClassSize = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnAddAgeClassSeries = New System.Windows.Forms.Button
        Me.btnDeleteAgeClass = New System.Windows.Forms.Button
        Me.lblExistingAgeClasses = New System.Windows.Forms.Label
        Me.lstExistingAgeClasses = New System.Windows.Forms.ListBox
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.dgAgeClass = New dgUtil.DataGridWithDeletingRowOption
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgAgeClass, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.AccessibleDescription = Nothing
        Me.Panel2.AccessibleName = Nothing
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.BackgroundImage = Nothing
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Controls.Add(Me.txtACDescription)
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Controls.Add(Me.btnDeleteAgeClass)
        Me.Panel2.Controls.Add(Me.lblExistingAgeClasses)
        Me.Panel2.Controls.Add(Me.lstExistingAgeClasses)
        Me.ErrorProvider1.SetError(Me.Panel2, resources.GetString("Panel2.Error"))
        Me.Panel2.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.Panel2, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.Panel2, CType(resources.GetObject("Panel2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel2, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.Panel2, CType(resources.GetObject("Panel2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Panel2, CType(resources.GetObject("Panel2.IconPadding"), Integer))
        Me.Panel2.Name = "Panel2"
        Me.HelpProvider1.SetShowHelp(Me.Panel2, CType(resources.GetObject("Panel2.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Panel2, resources.GetString("Panel2.ToolTip"))
        '
        'btnSave
        '
        Me.btnSave.AccessibleDescription = Nothing
        Me.btnSave.AccessibleName = Nothing
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.BackColor = System.Drawing.SystemColors.Control
        Me.btnSave.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.btnSave, resources.GetString("btnSave.Error"))
        Me.btnSave.Font = Nothing
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.btnSave, resources.GetString("btnSave.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSave, CType(resources.GetObject("btnSave.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSave, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.btnSave, CType(resources.GetObject("btnSave.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnSave, CType(resources.GetObject("btnSave.IconPadding"), Integer))
        Me.btnSave.Name = "btnSave"
        Me.HelpProvider1.SetShowHelp(Me.btnSave, CType(resources.GetObject("btnSave.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnSave, resources.GetString("btnSave.ToolTip"))
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'txtACDescription
        '
        Me.txtACDescription.AccessibleDescription = Nothing
        Me.txtACDescription.AccessibleName = Nothing
        resources.ApplyResources(Me.txtACDescription, "txtACDescription")
        Me.txtACDescription.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.txtACDescription, resources.GetString("txtACDescription.Error"))
        Me.txtACDescription.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtACDescription, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtACDescription, CType(resources.GetObject("txtACDescription.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtACDescription, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.txtACDescription, CType(resources.GetObject("txtACDescription.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtACDescription, CType(resources.GetObject("txtACDescription.IconPadding"), Integer))
        Me.txtACDescription.Name = "txtACDescription"
        Me.HelpProvider1.SetShowHelp(Me.txtACDescription, CType(resources.GetObject("txtACDescription.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.txtACDescription, resources.GetString("txtACDescription.ToolTip"))
        '
        'GroupBox1
        '
        Me.GroupBox1.AccessibleDescription = Nothing
        Me.GroupBox1.AccessibleName = Nothing
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.BackgroundImage = Nothing
        Me.GroupBox1.Controls.Add(Me.txtFinishAge)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtStartAge)
        Me.GroupBox1.Controls.Add(Me.txtAgeClassSize)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.btnAddAgeClassSeries)
        Me.ErrorProvider1.SetError(Me.GroupBox1, resources.GetString("GroupBox1.Error"))
        Me.GroupBox1.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.GroupBox1, CType(resources.GetObject("GroupBox1.IconPadding"), Integer))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        Me.ToolTip1.SetToolTip(Me.GroupBox1, resources.GetString("GroupBox1.ToolTip"))
        '
        'txtFinishAge
        '
        Me.txtFinishAge.AccessibleDescription = Nothing
        Me.txtFinishAge.AccessibleName = Nothing
        resources.ApplyResources(Me.txtFinishAge, "txtFinishAge")
        Me.txtFinishAge.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtFinishAge.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.txtFinishAge, resources.GetString("txtFinishAge.Error"))
        Me.txtFinishAge.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtFinishAge, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtFinishAge, CType(resources.GetObject("txtFinishAge.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtFinishAge, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.txtFinishAge, CType(resources.GetObject("txtFinishAge.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtFinishAge, CType(resources.GetObject("txtFinishAge.IconPadding"), Integer))
        Me.txtFinishAge.Name = "txtFinishAge"
        Me.HelpProvider1.SetShowHelp(Me.txtFinishAge, CType(resources.GetObject("txtFinishAge.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.txtFinishAge, resources.GetString("txtFinishAge.ToolTip"))
        '
        'Label2
        '
        Me.Label2.AccessibleDescription = Nothing
        Me.Label2.AccessibleName = Nothing
        resources.ApplyResources(Me.Label2, "Label2")
        Me.ErrorProvider1.SetError(Me.Label2, resources.GetString("Label2.Error"))
        Me.Label2.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.Label2, CType(resources.GetObject("Label2.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label2, CType(resources.GetObject("Label2.IconPadding"), Integer))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'Label4
        '
        Me.Label4.AccessibleDescription = Nothing
        Me.Label4.AccessibleName = Nothing
        resources.ApplyResources(Me.Label4, "Label4")
        Me.ErrorProvider1.SetError(Me.Label4, resources.GetString("Label4.Error"))
        Me.Label4.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.Label4, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.Label4, CType(resources.GetObject("Label4.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label4, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.Label4, CType(resources.GetObject("Label4.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label4, CType(resources.GetObject("Label4.IconPadding"), Integer))
        Me.Label4.Name = "Label4"
        Me.HelpProvider1.SetShowHelp(Me.Label4, CType(resources.GetObject("Label4.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'txtStartAge
        '
        Me.txtStartAge.AccessibleDescription = Nothing
        Me.txtStartAge.AccessibleName = Nothing
        resources.ApplyResources(Me.txtStartAge, "txtStartAge")
        Me.txtStartAge.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtStartAge.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.txtStartAge, resources.GetString("txtStartAge.Error"))
        Me.txtStartAge.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtStartAge, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtStartAge, CType(resources.GetObject("txtStartAge.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtStartAge, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.txtStartAge, CType(resources.GetObject("txtStartAge.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtStartAge, CType(resources.GetObject("txtStartAge.IconPadding"), Integer))
        Me.txtStartAge.Name = "txtStartAge"
        Me.HelpProvider1.SetShowHelp(Me.txtStartAge, CType(resources.GetObject("txtStartAge.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.txtStartAge, resources.GetString("txtStartAge.ToolTip"))
        '
        'txtAgeClassSize
        '
        Me.txtAgeClassSize.AccessibleDescription = Nothing
        Me.txtAgeClassSize.AccessibleName = Nothing
        resources.ApplyResources(Me.txtAgeClassSize, "txtAgeClassSize")
        Me.txtAgeClassSize.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.txtAgeClassSize.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.txtAgeClassSize, resources.GetString("txtAgeClassSize.Error"))
        Me.txtAgeClassSize.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.txtAgeClassSize, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.txtAgeClassSize, CType(resources.GetObject("txtAgeClassSize.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtAgeClassSize, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.txtAgeClassSize, CType(resources.GetObject("txtAgeClassSize.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.txtAgeClassSize, CType(resources.GetObject("txtAgeClassSize.IconPadding"), Integer))
        Me.txtAgeClassSize.Name = "txtAgeClassSize"
        Me.HelpProvider1.SetShowHelp(Me.txtAgeClassSize, CType(resources.GetObject("txtAgeClassSize.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.txtAgeClassSize, resources.GetString("txtAgeClassSize.ToolTip"))
        '
        'Label3
        '
        Me.Label3.AccessibleDescription = Nothing
        Me.Label3.AccessibleName = Nothing
        resources.ApplyResources(Me.Label3, "Label3")
        Me.ErrorProvider1.SetError(Me.Label3, resources.GetString("Label3.Error"))
        Me.Label3.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.Label3, CType(resources.GetObject("Label3.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.Label3, CType(resources.GetObject("Label3.IconPadding"), Integer))
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'btnAddAgeClassSeries
        '
        Me.btnAddAgeClassSeries.AccessibleDescription = Nothing
        Me.btnAddAgeClassSeries.AccessibleName = Nothing
        resources.ApplyResources(Me.btnAddAgeClassSeries, "btnAddAgeClassSeries")
        Me.btnAddAgeClassSeries.BackColor = System.Drawing.SystemColors.Control
        Me.btnAddAgeClassSeries.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.btnAddAgeClassSeries, resources.GetString("btnAddAgeClassSeries.Error"))
        Me.btnAddAgeClassSeries.Font = Nothing
        Me.btnAddAgeClassSeries.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddAgeClassSeries, resources.GetString("btnAddAgeClassSeries.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddAgeClassSeries, CType(resources.GetObject("btnAddAgeClassSeries.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddAgeClassSeries, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.btnAddAgeClassSeries, CType(resources.GetObject("btnAddAgeClassSeries.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnAddAgeClassSeries, CType(resources.GetObject("btnAddAgeClassSeries.IconPadding"), Integer))
        Me.btnAddAgeClassSeries.Name = "btnAddAgeClassSeries"
        Me.HelpProvider1.SetShowHelp(Me.btnAddAgeClassSeries, CType(resources.GetObject("btnAddAgeClassSeries.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnAddAgeClassSeries, resources.GetString("btnAddAgeClassSeries.ToolTip"))
        Me.btnAddAgeClassSeries.UseVisualStyleBackColor = False
        '
        'btnDeleteAgeClass
        '
        Me.btnDeleteAgeClass.AccessibleDescription = Nothing
        Me.btnDeleteAgeClass.AccessibleName = Nothing
        resources.ApplyResources(Me.btnDeleteAgeClass, "btnDeleteAgeClass")
        Me.btnDeleteAgeClass.BackColor = System.Drawing.SystemColors.Control
        Me.btnDeleteAgeClass.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.btnDeleteAgeClass, resources.GetString("btnDeleteAgeClass.Error"))
        Me.btnDeleteAgeClass.Font = Nothing
        Me.btnDeleteAgeClass.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.btnDeleteAgeClass, resources.GetString("btnDeleteAgeClass.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDeleteAgeClass, CType(resources.GetObject("btnDeleteAgeClass.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDeleteAgeClass, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.btnDeleteAgeClass, CType(resources.GetObject("btnDeleteAgeClass.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.btnDeleteAgeClass, CType(resources.GetObject("btnDeleteAgeClass.IconPadding"), Integer))
        Me.btnDeleteAgeClass.Name = "btnDeleteAgeClass"
        Me.HelpProvider1.SetShowHelp(Me.btnDeleteAgeClass, CType(resources.GetObject("btnDeleteAgeClass.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.btnDeleteAgeClass, resources.GetString("btnDeleteAgeClass.ToolTip"))
        Me.btnDeleteAgeClass.UseVisualStyleBackColor = False
        '
        'lblExistingAgeClasses
        '
        Me.lblExistingAgeClasses.AccessibleDescription = Nothing
        Me.lblExistingAgeClasses.AccessibleName = Nothing
        resources.ApplyResources(Me.lblExistingAgeClasses, "lblExistingAgeClasses")
        Me.ErrorProvider1.SetError(Me.lblExistingAgeClasses, resources.GetString("lblExistingAgeClasses.Error"))
        Me.lblExistingAgeClasses.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lblExistingAgeClasses, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lblExistingAgeClasses, CType(resources.GetObject("lblExistingAgeClasses.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lblExistingAgeClasses, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.lblExistingAgeClasses, CType(resources.GetObject("lblExistingAgeClasses.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lblExistingAgeClasses, CType(resources.GetObject("lblExistingAgeClasses.IconPadding"), Integer))
        Me.lblExistingAgeClasses.Name = "lblExistingAgeClasses"
        Me.HelpProvider1.SetShowHelp(Me.lblExistingAgeClasses, CType(resources.GetObject("lblExistingAgeClasses.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lblExistingAgeClasses, resources.GetString("lblExistingAgeClasses.ToolTip"))
        '
        'lstExistingAgeClasses
        '
        Me.lstExistingAgeClasses.AccessibleDescription = Nothing
        Me.lstExistingAgeClasses.AccessibleName = Nothing
        resources.ApplyResources(Me.lstExistingAgeClasses, "lstExistingAgeClasses")
        Me.lstExistingAgeClasses.BackgroundImage = Nothing
        Me.ErrorProvider1.SetError(Me.lstExistingAgeClasses, resources.GetString("lstExistingAgeClasses.Error"))
        Me.lstExistingAgeClasses.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me.lstExistingAgeClasses, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.lstExistingAgeClasses, CType(resources.GetObject("lstExistingAgeClasses.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstExistingAgeClasses, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.lstExistingAgeClasses, CType(resources.GetObject("lstExistingAgeClasses.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.lstExistingAgeClasses, CType(resources.GetObject("lstExistingAgeClasses.IconPadding"), Integer))
        Me.lstExistingAgeClasses.Name = "lstExistingAgeClasses"
        Me.HelpProvider1.SetShowHelp(Me.lstExistingAgeClasses, CType(resources.GetObject("lstExistingAgeClasses.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.lstExistingAgeClasses, resources.GetString("lstExistingAgeClasses.ToolTip"))
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        resources.ApplyResources(Me.ErrorProvider1, "ErrorProvider1")
        '
        'dgAgeClass
        '
        Me.dgAgeClass.AccessibleDescription = Nothing
        Me.dgAgeClass.AccessibleName = Nothing
        Me.dgAgeClass.AllowDelete = True
        Me.dgAgeClass.AllowSorting = False
        Me.dgAgeClass.AlternatingBackColor = System.Drawing.Color.GhostWhite
        resources.ApplyResources(Me.dgAgeClass, "dgAgeClass")
        Me.dgAgeClass.BackgroundImage = Nothing
        Me.dgAgeClass.CaptionFont = Nothing
        Me.dgAgeClass.DataMember = ""
        Me.ErrorProvider1.SetError(Me.dgAgeClass, resources.GetString("dgAgeClass.Error"))
        Me.dgAgeClass.Font = Nothing
        Me.dgAgeClass.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.dgAgeClass, Nothing)
        Me.HelpProvider1.SetHelpNavigator(Me.dgAgeClass, CType(resources.GetObject("dgAgeClass.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.dgAgeClass, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me.dgAgeClass, CType(resources.GetObject("dgAgeClass.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me.dgAgeClass, CType(resources.GetObject("dgAgeClass.IconPadding"), Integer))
        Me.dgAgeClass.Name = "dgAgeClass"
        Me.dgAgeClass.PreferredColumnWidth = 85
        Me.dgAgeClass.ReadOnly = True
        Me.HelpProvider1.SetShowHelp(Me.dgAgeClass, CType(resources.GetObject("dgAgeClass.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me.dgAgeClass, resources.GetString("dgAgeClass.ToolTip"))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmAgeClass
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.dgAgeClass)
        Me.Controls.Add(Me.Panel2)
        Me.ErrorProvider1.SetError(Me, resources.GetString("$this.Error"))
        Me.Font = Nothing
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, Nothing)
        Me.ErrorProvider1.SetIconAlignment(Me, CType(resources.GetObject("$this.IconAlignment"), System.Windows.Forms.ErrorIconAlignment))
        Me.ErrorProvider1.SetIconPadding(Me, CType(resources.GetObject("$this.IconPadding"), Integer))
        Me.Name = "frmAgeClass"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.ToolTip1.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgAgeClass, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
