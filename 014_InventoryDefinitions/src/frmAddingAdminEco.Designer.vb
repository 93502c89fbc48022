<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAddingAdminEco
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAddingAdminEco))
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtAdmName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbAdminDef = New System.Windows.Forms.ComboBox()
        Me.tabCtrlAdmEco = New System.Windows.Forms.TabControl()
        Me.TabAdmin = New System.Windows.Forms.TabPage()
        Me.btnAddAdm = New System.Windows.Forms.Button()
        Me.btnCancelAdm = New System.Windows.Forms.Button()
        Me.TabEco = New System.Windows.Forms.TabPage()
        Me.btnAddEco = New System.Windows.Forms.Button()
        Me.btnCloseEco = New System.Windows.Forms.Button()
        Me.cbEcoDef = New System.Windows.Forms.ComboBox()
        Me.txtEcoName = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.tabCtrlAdmEco.SuspendLayout()
        Me.TabAdmin.SuspendLayout()
        Me.TabEco.SuspendLayout()
        Me.SuspendLayout()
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
        'txtAdmName
        '
        resources.ApplyResources(Me.txtAdmName, "txtAdmName")
        Me.HelpProvider1.SetHelpKeyword(Me.txtAdmName, resources.GetString("txtAdmName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtAdmName, CType(resources.GetObject("txtAdmName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtAdmName, resources.GetString("txtAdmName.HelpString"))
        Me.txtAdmName.Name = "txtAdmName"
        Me.HelpProvider1.SetShowHelp(Me.txtAdmName, CType(resources.GetObject("txtAdmName.ShowHelp"), Boolean))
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
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.HelpProvider1.SetHelpKeyword(Me.Label2, resources.GetString("Label2.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label2, CType(resources.GetObject("Label2.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label2, resources.GetString("Label2.HelpString"))
        Me.Label2.Name = "Label2"
        Me.HelpProvider1.SetShowHelp(Me.Label2, CType(resources.GetObject("Label2.ShowHelp"), Boolean))
        '
        'cbAdminDef
        '
        resources.ApplyResources(Me.cbAdminDef, "cbAdminDef")
        Me.HelpProvider1.SetHelpKeyword(Me.cbAdminDef, resources.GetString("cbAdminDef.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbAdminDef, CType(resources.GetObject("cbAdminDef.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbAdminDef, resources.GetString("cbAdminDef.HelpString"))
        Me.cbAdminDef.Name = "cbAdminDef"
        Me.HelpProvider1.SetShowHelp(Me.cbAdminDef, CType(resources.GetObject("cbAdminDef.ShowHelp"), Boolean))
        '
        'tabCtrlAdmEco
        '
        resources.ApplyResources(Me.tabCtrlAdmEco, "tabCtrlAdmEco")
        Me.tabCtrlAdmEco.Controls.Add(Me.TabAdmin)
        Me.tabCtrlAdmEco.Controls.Add(Me.TabEco)
        Me.HelpProvider1.SetHelpKeyword(Me.tabCtrlAdmEco, resources.GetString("tabCtrlAdmEco.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.tabCtrlAdmEco, CType(resources.GetObject("tabCtrlAdmEco.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.tabCtrlAdmEco, resources.GetString("tabCtrlAdmEco.HelpString"))
        Me.tabCtrlAdmEco.Name = "tabCtrlAdmEco"
        Me.tabCtrlAdmEco.SelectedIndex = 0
        Me.HelpProvider1.SetShowHelp(Me.tabCtrlAdmEco, CType(resources.GetObject("tabCtrlAdmEco.ShowHelp"), Boolean))
        '
        'TabAdmin
        '
        resources.ApplyResources(Me.TabAdmin, "TabAdmin")
        Me.TabAdmin.Controls.Add(Me.btnAddAdm)
        Me.TabAdmin.Controls.Add(Me.btnCancelAdm)
        Me.TabAdmin.Controls.Add(Me.cbAdminDef)
        Me.TabAdmin.Controls.Add(Me.txtAdmName)
        Me.TabAdmin.Controls.Add(Me.Label1)
        Me.TabAdmin.Controls.Add(Me.Label2)
        Me.TabAdmin.Controls.Add(Me.Label3)
        Me.HelpProvider1.SetHelpKeyword(Me.TabAdmin, resources.GetString("TabAdmin.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabAdmin, CType(resources.GetObject("TabAdmin.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabAdmin, resources.GetString("TabAdmin.HelpString"))
        Me.TabAdmin.Name = "TabAdmin"
        Me.HelpProvider1.SetShowHelp(Me.TabAdmin, CType(resources.GetObject("TabAdmin.ShowHelp"), Boolean))
        Me.TabAdmin.UseVisualStyleBackColor = True
        '
        'btnAddAdm
        '
        resources.ApplyResources(Me.btnAddAdm, "btnAddAdm")
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddAdm, resources.GetString("btnAddAdm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddAdm, CType(resources.GetObject("btnAddAdm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddAdm, resources.GetString("btnAddAdm.HelpString"))
        Me.btnAddAdm.Name = "btnAddAdm"
        Me.HelpProvider1.SetShowHelp(Me.btnAddAdm, CType(resources.GetObject("btnAddAdm.ShowHelp"), Boolean))
        '
        'btnCancelAdm
        '
        resources.ApplyResources(Me.btnCancelAdm, "btnCancelAdm")
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancelAdm, resources.GetString("btnCancelAdm.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancelAdm, CType(resources.GetObject("btnCancelAdm.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancelAdm, resources.GetString("btnCancelAdm.HelpString"))
        Me.btnCancelAdm.Name = "btnCancelAdm"
        Me.HelpProvider1.SetShowHelp(Me.btnCancelAdm, CType(resources.GetObject("btnCancelAdm.ShowHelp"), Boolean))
        '
        'TabEco
        '
        resources.ApplyResources(Me.TabEco, "TabEco")
        Me.TabEco.Controls.Add(Me.btnAddEco)
        Me.TabEco.Controls.Add(Me.btnCloseEco)
        Me.TabEco.Controls.Add(Me.cbEcoDef)
        Me.TabEco.Controls.Add(Me.txtEcoName)
        Me.TabEco.Controls.Add(Me.Label4)
        Me.TabEco.Controls.Add(Me.Label5)
        Me.TabEco.Controls.Add(Me.Label6)
        Me.HelpProvider1.SetHelpKeyword(Me.TabEco, resources.GetString("TabEco.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.TabEco, CType(resources.GetObject("TabEco.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.TabEco, resources.GetString("TabEco.HelpString"))
        Me.TabEco.Name = "TabEco"
        Me.HelpProvider1.SetShowHelp(Me.TabEco, CType(resources.GetObject("TabEco.ShowHelp"), Boolean))
        Me.TabEco.UseVisualStyleBackColor = True
        '
        'btnAddEco
        '
        resources.ApplyResources(Me.btnAddEco, "btnAddEco")
        Me.HelpProvider1.SetHelpKeyword(Me.btnAddEco, resources.GetString("btnAddEco.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnAddEco, CType(resources.GetObject("btnAddEco.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnAddEco, resources.GetString("btnAddEco.HelpString"))
        Me.btnAddEco.Name = "btnAddEco"
        Me.HelpProvider1.SetShowHelp(Me.btnAddEco, CType(resources.GetObject("btnAddEco.ShowHelp"), Boolean))
        '
        'btnCloseEco
        '
        resources.ApplyResources(Me.btnCloseEco, "btnCloseEco")
        Me.HelpProvider1.SetHelpKeyword(Me.btnCloseEco, resources.GetString("btnCloseEco.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCloseEco, CType(resources.GetObject("btnCloseEco.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCloseEco, resources.GetString("btnCloseEco.HelpString"))
        Me.btnCloseEco.Name = "btnCloseEco"
        Me.HelpProvider1.SetShowHelp(Me.btnCloseEco, CType(resources.GetObject("btnCloseEco.ShowHelp"), Boolean))
        '
        'cbEcoDef
        '
        resources.ApplyResources(Me.cbEcoDef, "cbEcoDef")
        Me.HelpProvider1.SetHelpKeyword(Me.cbEcoDef, resources.GetString("cbEcoDef.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbEcoDef, CType(resources.GetObject("cbEcoDef.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbEcoDef, resources.GetString("cbEcoDef.HelpString"))
        Me.cbEcoDef.Name = "cbEcoDef"
        Me.HelpProvider1.SetShowHelp(Me.cbEcoDef, CType(resources.GetObject("cbEcoDef.ShowHelp"), Boolean))
        '
        'txtEcoName
        '
        resources.ApplyResources(Me.txtEcoName, "txtEcoName")
        Me.HelpProvider1.SetHelpKeyword(Me.txtEcoName, resources.GetString("txtEcoName.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.txtEcoName, CType(resources.GetObject("txtEcoName.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.txtEcoName, resources.GetString("txtEcoName.HelpString"))
        Me.txtEcoName.Name = "txtEcoName"
        Me.HelpProvider1.SetShowHelp(Me.txtEcoName, CType(resources.GetObject("txtEcoName.ShowHelp"), Boolean))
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
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.HelpProvider1.SetHelpKeyword(Me.Label5, resources.GetString("Label5.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label5, CType(resources.GetObject("Label5.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label5, resources.GetString("Label5.HelpString"))
        Me.Label5.Name = "Label5"
        Me.HelpProvider1.SetShowHelp(Me.Label5, CType(resources.GetObject("Label5.ShowHelp"), Boolean))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.HelpProvider1.SetHelpKeyword(Me.Label6, resources.GetString("Label6.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label6, CType(resources.GetObject("Label6.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label6, resources.GetString("Label6.HelpString"))
        Me.Label6.Name = "Label6"
        Me.HelpProvider1.SetShowHelp(Me.Label6, CType(resources.GetObject("Label6.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'frmAddingAdminEco
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.tabCtrlAdmEco)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.Name = "frmAddingAdminEco"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.tabCtrlAdmEco.ResumeLayout(False)
        Me.TabAdmin.ResumeLayout(False)
        Me.TabAdmin.PerformLayout()
        Me.TabEco.ResumeLayout(False)
        Me.TabEco.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbAdminDef As System.Windows.Forms.ComboBox
    Friend WithEvents cbEcoDef As System.Windows.Forms.ComboBox
    Friend WithEvents txtAdmName As System.Windows.Forms.TextBox
    Friend WithEvents txtEcoName As System.Windows.Forms.TextBox
    Friend WithEvents tabCtrlAdmEco As System.Windows.Forms.TabControl
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents TabAdmin As System.Windows.Forms.TabPage
    Friend WithEvents TabEco As System.Windows.Forms.TabPage
    Friend WithEvents btnCancelAdm As System.Windows.Forms.Button
    Friend WithEvents btnAddEco As System.Windows.Forms.Button
    Friend WithEvents btnCloseEco As System.Windows.Forms.Button
    Friend WithEvents btnAddAdm As System.Windows.Forms.Button
End Class
