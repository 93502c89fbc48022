<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAddingSpeciesOption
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

    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lstRunBioTurnover As System.Windows.Forms.ListBox
    Friend WithEvents lstRunBioConv As System.Windows.Forms.ListBox
    Friend WithEvents cbSPUGrp As System.Windows.Forms.ComboBox
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents rdiOld As System.Windows.Forms.RadioButton
    Friend WithEvents rdiNew As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAddingSpeciesOption))
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdiOld = New System.Windows.Forms.RadioButton
        Me.rdiNew = New System.Windows.Forms.RadioButton
        Me.lstRunBioConv = New System.Windows.Forms.ListBox
        Me.lstRunBioTurnover = New System.Windows.Forms.ListBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.btnDone = New System.Windows.Forms.Button
        Me.cbSPUGrp = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Controls.Add(Me.rdiOld)
        Me.GroupBox3.Controls.Add(Me.rdiNew)
        Me.GroupBox3.Controls.Add(Me.lstRunBioConv)
        Me.GroupBox3.Controls.Add(Me.lstRunBioTurnover)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox3, resources.GetString("GroupBox3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox3, CType(resources.GetObject("GroupBox3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox3, resources.GetString("GroupBox3.HelpString"))
        Me.GroupBox3.Name = "GroupBox3"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox3, CType(resources.GetObject("GroupBox3.ShowHelp"), Boolean))
        Me.GroupBox3.TabStop = False
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.HelpProvider1.SetHelpKeyword(Me.GroupBox1, resources.GetString("GroupBox1.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.GroupBox1, CType(resources.GetObject("GroupBox1.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.GroupBox1, resources.GetString("GroupBox1.HelpString"))
        Me.GroupBox1.Name = "GroupBox1"
        Me.HelpProvider1.SetShowHelp(Me.GroupBox1, CType(resources.GetObject("GroupBox1.ShowHelp"), Boolean))
        Me.GroupBox1.TabStop = False
        '
        'rdiOld
        '
        resources.ApplyResources(Me.rdiOld, "rdiOld")
        Me.HelpProvider1.SetHelpKeyword(Me.rdiOld, resources.GetString("rdiOld.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rdiOld, CType(resources.GetObject("rdiOld.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rdiOld, resources.GetString("rdiOld.HelpString"))
        Me.rdiOld.Name = "rdiOld"
        Me.HelpProvider1.SetShowHelp(Me.rdiOld, CType(resources.GetObject("rdiOld.ShowHelp"), Boolean))
        '
        'rdiNew
        '
        resources.ApplyResources(Me.rdiNew, "rdiNew")
        Me.rdiNew.Checked = True
        Me.HelpProvider1.SetHelpKeyword(Me.rdiNew, resources.GetString("rdiNew.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.rdiNew, CType(resources.GetObject("rdiNew.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.rdiNew, resources.GetString("rdiNew.HelpString"))
        Me.rdiNew.Name = "rdiNew"
        Me.HelpProvider1.SetShowHelp(Me.rdiNew, CType(resources.GetObject("rdiNew.ShowHelp"), Boolean))
        Me.rdiNew.TabStop = True
        '
        'lstRunBioConv
        '
        resources.ApplyResources(Me.lstRunBioConv, "lstRunBioConv")
        Me.HelpProvider1.SetHelpKeyword(Me.lstRunBioConv, resources.GetString("lstRunBioConv.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstRunBioConv, CType(resources.GetObject("lstRunBioConv.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstRunBioConv, resources.GetString("lstRunBioConv.HelpString"))
        Me.lstRunBioConv.MultiColumn = True
        Me.lstRunBioConv.Name = "lstRunBioConv"
        Me.lstRunBioConv.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.lstRunBioConv, CType(resources.GetObject("lstRunBioConv.ShowHelp"), Boolean))
        '
        'lstRunBioTurnover
        '
        resources.ApplyResources(Me.lstRunBioTurnover, "lstRunBioTurnover")
        Me.HelpProvider1.SetHelpKeyword(Me.lstRunBioTurnover, resources.GetString("lstRunBioTurnover.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.lstRunBioTurnover, CType(resources.GetObject("lstRunBioTurnover.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.lstRunBioTurnover, resources.GetString("lstRunBioTurnover.HelpString"))
        Me.lstRunBioTurnover.MultiColumn = True
        Me.lstRunBioTurnover.Name = "lstRunBioTurnover"
        Me.lstRunBioTurnover.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.HelpProvider1.SetShowHelp(Me.lstRunBioTurnover, CType(resources.GetObject("lstRunBioTurnover.ShowHelp"), Boolean))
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
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.HelpProvider1.SetHelpKeyword(Me.Label3, resources.GetString("Label3.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.Label3, CType(resources.GetObject("Label3.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.Label3, resources.GetString("Label3.HelpString"))
        Me.Label3.Name = "Label3"
        Me.HelpProvider1.SetShowHelp(Me.Label3, CType(resources.GetObject("Label3.ShowHelp"), Boolean))
        '
        'btnDone
        '
        resources.ApplyResources(Me.btnDone, "btnDone")
        Me.HelpProvider1.SetHelpKeyword(Me.btnDone, resources.GetString("btnDone.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnDone, CType(resources.GetObject("btnDone.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnDone, resources.GetString("btnDone.HelpString"))
        Me.btnDone.Name = "btnDone"
        Me.HelpProvider1.SetShowHelp(Me.btnDone, CType(resources.GetObject("btnDone.ShowHelp"), Boolean))
        '
        'cbSPUGrp
        '
        resources.ApplyResources(Me.cbSPUGrp, "cbSPUGrp")
        Me.HelpProvider1.SetHelpKeyword(Me.cbSPUGrp, resources.GetString("cbSPUGrp.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.cbSPUGrp, CType(resources.GetObject("cbSPUGrp.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.cbSPUGrp, resources.GetString("cbSPUGrp.HelpString"))
        Me.cbSPUGrp.Name = "cbSPUGrp"
        Me.HelpProvider1.SetShowHelp(Me.cbSPUGrp, CType(resources.GetObject("cbSPUGrp.ShowHelp"), Boolean))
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
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.HelpProvider1.SetHelpKeyword(Me.btnCancel, resources.GetString("btnCancel.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me.btnCancel, CType(resources.GetObject("btnCancel.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me.btnCancel, resources.GetString("btnCancel.HelpString"))
        Me.btnCancel.Name = "btnCancel"
        Me.HelpProvider1.SetShowHelp(Me.btnCancel, CType(resources.GetObject("btnCancel.ShowHelp"), Boolean))
        '
        'HelpProvider1
        '
        resources.ApplyResources(Me.HelpProvider1, "HelpProvider1")
        '
        'FrmAddingSpeciesOption
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbSPUGrp)
        Me.Controls.Add(Me.btnDone)
        Me.Controls.Add(Me.GroupBox3)
        Me.HelpProvider1.SetHelpKeyword(Me, resources.GetString("$this.HelpKeyword"))
        Me.HelpProvider1.SetHelpNavigator(Me, CType(resources.GetObject("$this.HelpNavigator"), System.Windows.Forms.HelpNavigator))
        Me.HelpProvider1.SetHelpString(Me, resources.GetString("$this.HelpString"))
        Me.MaximizeBox = False
        Me.Name = "FrmAddingSpeciesOption"
        Me.HelpProvider1.SetShowHelp(Me, CType(resources.GetObject("$this.ShowHelp"), Boolean))
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
