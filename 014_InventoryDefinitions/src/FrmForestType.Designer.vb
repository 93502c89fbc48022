<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmForestType
    Inherits System.Windows.Forms.UserControl

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents filterMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents menuItemBy As System.Windows.Forms.MenuItem
    Friend WithEvents menuItemExclude As System.Windows.Forms.MenuItem
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents dgClassifierSets As System.Windows.Forms.DataGrid

    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmForestType))
        Me.filterMenu = New System.Windows.Forms.ContextMenu
        Me.menuItemBy = New System.Windows.Forms.MenuItem
        Me.menuItemExclude = New System.Windows.Forms.MenuItem
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.dgClassifierSets = New System.Windows.Forms.DataGrid
        Me.Panel1.SuspendLayout()
        CType(Me.dgClassifierSets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'filterMenu
        '
        Me.filterMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menuItemBy, Me.menuItemExclude})
        resources.ApplyResources(Me.filterMenu, "filterMenu")
        '
        'menuItemBy
        '
        resources.ApplyResources(Me.menuItemBy, "menuItemBy")
        Me.menuItemBy.Index = 0
        '
        'menuItemExclude
        '
        resources.ApplyResources(Me.menuItemExclude, "menuItemExclude")
        Me.menuItemExclude.Index = 1
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.HelpProvider1.SetHelpKeyword(Me.Panel3, resources.GetString("Panel3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Panel3, CType(resources.GetObject("Panel3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel3, resources.GetString("Panel3.HelpString"))
        Me.Panel3.Name = "Panel3"
        Me.HelpProvider1.SetShowHelp(Me.Panel3, CType(resources.GetObject("Panel3.ShowHelp"), Boolean))
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.HelpProvider1.SetHelpKeyword(Me.Panel1, resources.GetString("Panel1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Panel1, CType(resources.GetObject("Panel1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Panel1, resources.GetString("Panel1.HelpString"))
        Me.Panel1.Name = "Panel1"
        Me.HelpProvider1.SetShowHelp(Me.Panel1, CType(resources.GetObject("Panel1.ShowHelp"), Boolean))
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.BackColor = System.Drawing.SystemColors.Control
        Me.btnAdd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.btnAdd, resources.GetString("btnAdd.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAdd, CType(resources.GetObject("btnAdd.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAdd, resources.GetString("btnAdd.HelpString"))
        Me.btnAdd.Name = "btnAdd"
        Me.HelpProvider1.SetShowHelp(Me.btnAdd, CType(resources.GetObject("btnAdd.ShowHelp"), Boolean))
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnCancel.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancel, resources.GetString("btnCancel.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancel, CType(resources.GetObject("btnCancel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancel, resources.GetString("btnCancel.HelpString"))
        Me.btnCancel.Name = "btnCancel"
        Me.HelpProvider1.SetShowHelp(Me.btnCancel, CType(resources.GetObject("btnCancel.ShowHelp"), Boolean))
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnSave
        '
        resources.ApplyResources(Me.btnSave, "btnSave")
        Me.btnSave.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btnSave.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.HelpProvider1.SetHelpKeyword(Me.btnSave, resources.GetString("btnSave.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnSave, CType(resources.GetObject("btnSave.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnSave, resources.GetString("btnSave.HelpString"))
        Me.btnSave.Name = "btnSave"
        Me.HelpProvider1.SetShowHelp(Me.btnSave, CType(resources.GetObject("btnSave.ShowHelp"), Boolean))
        Me.btnSave.UseVisualStyleBackColor = False
        '
        'Splitter2
        '
        resources.ApplyResources(Me.Splitter2, "Splitter2")
        Me.HelpProvider1.SetHelpKeyword(Me.Splitter2, resources.GetString("Splitter2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Splitter2, CType(resources.GetObject("Splitter2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Splitter2, resources.GetString("Splitter2.HelpString"))
        Me.Splitter2.Name = "Splitter2"
        Me.HelpProvider1.SetShowHelp(Me.Splitter2, CType(resources.GetObject("Splitter2.ShowHelp"), Boolean))
        Me.Splitter2.TabStop = False
        '
        'dgClassifierSets
        '
        resources.ApplyResources(Me.dgClassifierSets, "dgClassifierSets")
        Me.dgClassifierSets.DataMember = ""
        Me.dgClassifierSets.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.HelpProvider1.SetHelpKeyword(Me.dgClassifierSets, resources.GetString("dgClassifierSets.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.dgClassifierSets, CType(resources.GetObject("dgClassifierSets.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.dgClassifierSets, resources.GetString("dgClassifierSets.HelpString"))
        Me.dgClassifierSets.Name = "dgClassifierSets"
        Me.dgClassifierSets.PreferredColumnWidth = 500
        Me.HelpProvider1.SetShowHelp(Me.dgClassifierSets, CType(resources.GetObject("dgClassifierSets.ShowHelp"), Boolean))
        '
        'FrmForestType
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.Splitter2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.dgClassifierSets)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.Name = "FrmForestType"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.Panel1.ResumeLayout(False)
        CType(Me.dgClassifierSets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
