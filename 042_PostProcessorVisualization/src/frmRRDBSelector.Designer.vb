Partial Class frmRRDBSelector
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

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
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents btnInfoToggle As System.Windows.Forms.Button
    Friend WithEvents rtbResultInfo As System.Windows.Forms.RichTextBox
    Friend WithEvents tt As System.Windows.Forms.ToolTip
    Friend WithEvents btnDone As System.Windows.Forms.Button
    Friend WithEvents lstRRDBs4Analysis As System.Windows.Forms.ListBox
    Friend WithEvents lstArchRRDBs As System.Windows.Forms.ListBox
    Friend WithEvents grpArchiviedRRDBs As System.Windows.Forms.GroupBox
    Friend WithEvents grpResultsInfo As System.Windows.Forms.GroupBox
    Friend WithEvents grbRRDBs4Analysis As System.Windows.Forms.GroupBox
    Friend WithEvents picDown As System.Windows.Forms.PictureBox
    Friend WithEvents picUp As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRRDBSelector))
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.lstRRDBs4Analysis = New System.Windows.Forms.ListBox()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.pnlLeft = New System.Windows.Forms.Panel()
        Me.grbRRDBs4Analysis = New System.Windows.Forms.GroupBox()
        Me.grpArchiviedRRDBs = New System.Windows.Forms.GroupBox()
        Me.lstArchRRDBs = New System.Windows.Forms.ListBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.picDown = New System.Windows.Forms.PictureBox()
        Me.picUp = New System.Windows.Forms.PictureBox()
        Me.pnlRight = New System.Windows.Forms.Panel()
        Me.grpResultsInfo = New System.Windows.Forms.GroupBox()
        Me.rtbResultInfo = New System.Windows.Forms.RichTextBox()
        Me.btnInfoToggle = New System.Windows.Forms.Button()
        Me.tt = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnDone = New System.Windows.Forms.Button()
        Me.pnlLeft.SuspendLayout()
        Me.grbRRDBs4Analysis.SuspendLayout()
        Me.grpArchiviedRRDBs.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.picDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.picUp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlRight.SuspendLayout()
        Me.grpResultsInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnAdd
        '
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.tt.SetToolTip(Me.btnAdd, resources.GetString("btnAdd.ToolTip"))
        '
        'lstRRDBs4Analysis
        '
        resources.ApplyResources(Me.lstRRDBs4Analysis, "lstRRDBs4Analysis")
        Me.lstRRDBs4Analysis.Name = "lstRRDBs4Analysis"
        Me.lstRRDBs4Analysis.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.tt.SetToolTip(Me.lstRRDBs4Analysis, resources.GetString("lstRRDBs4Analysis.ToolTip"))
        '
        'btnRemove
        '
        resources.ApplyResources(Me.btnRemove, "btnRemove")
        Me.btnRemove.Name = "btnRemove"
        Me.tt.SetToolTip(Me.btnRemove, resources.GetString("btnRemove.ToolTip"))
        '
        'pnlLeft
        '
        resources.ApplyResources(Me.pnlLeft, "pnlLeft")
        Me.pnlLeft.Controls.Add(Me.grbRRDBs4Analysis)
        Me.pnlLeft.Controls.Add(Me.grpArchiviedRRDBs)
        Me.pnlLeft.Controls.Add(Me.Panel1)
        Me.pnlLeft.Name = "pnlLeft"
        Me.tt.SetToolTip(Me.pnlLeft, resources.GetString("pnlLeft.ToolTip"))
        '
        'grbRRDBs4Analysis
        '
        resources.ApplyResources(Me.grbRRDBs4Analysis, "grbRRDBs4Analysis")
        Me.grbRRDBs4Analysis.Controls.Add(Me.lstRRDBs4Analysis)
        Me.grbRRDBs4Analysis.Name = "grbRRDBs4Analysis"
        Me.grbRRDBs4Analysis.TabStop = False
        Me.tt.SetToolTip(Me.grbRRDBs4Analysis, resources.GetString("grbRRDBs4Analysis.ToolTip"))
        '
        'grpArchiviedRRDBs
        '
        resources.ApplyResources(Me.grpArchiviedRRDBs, "grpArchiviedRRDBs")
        Me.grpArchiviedRRDBs.Controls.Add(Me.lstArchRRDBs)
        Me.grpArchiviedRRDBs.Name = "grpArchiviedRRDBs"
        Me.grpArchiviedRRDBs.TabStop = False
        Me.tt.SetToolTip(Me.grpArchiviedRRDBs, resources.GetString("grpArchiviedRRDBs.ToolTip"))
        '
        'lstArchRRDBs
        '
        resources.ApplyResources(Me.lstArchRRDBs, "lstArchRRDBs")
        Me.lstArchRRDBs.Name = "lstArchRRDBs"
        Me.lstArchRRDBs.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.tt.SetToolTip(Me.lstArchRRDBs, resources.GetString("lstArchRRDBs.ToolTip"))
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.picDown)
        Me.Panel1.Controls.Add(Me.picUp)
        Me.Panel1.Controls.Add(Me.btnAdd)
        Me.Panel1.Controls.Add(Me.btnRemove)
        Me.Panel1.Name = "Panel1"
        Me.tt.SetToolTip(Me.Panel1, resources.GetString("Panel1.ToolTip"))
        '
        'picDown
        '
        resources.ApplyResources(Me.picDown, "picDown")
        Me.picDown.Name = "picDown"
        Me.picDown.TabStop = False
        Me.tt.SetToolTip(Me.picDown, resources.GetString("picDown.ToolTip"))
        '
        'picUp
        '
        resources.ApplyResources(Me.picUp, "picUp")
        Me.picUp.Name = "picUp"
        Me.picUp.TabStop = False
        Me.tt.SetToolTip(Me.picUp, resources.GetString("picUp.ToolTip"))
        '
        'pnlRight
        '
        resources.ApplyResources(Me.pnlRight, "pnlRight")
        Me.pnlRight.Controls.Add(Me.grpResultsInfo)
        Me.pnlRight.Name = "pnlRight"
        Me.tt.SetToolTip(Me.pnlRight, resources.GetString("pnlRight.ToolTip"))
        '
        'grpResultsInfo
        '
        resources.ApplyResources(Me.grpResultsInfo, "grpResultsInfo")
        Me.grpResultsInfo.Controls.Add(Me.rtbResultInfo)
        Me.grpResultsInfo.Name = "grpResultsInfo"
        Me.grpResultsInfo.TabStop = False
        Me.tt.SetToolTip(Me.grpResultsInfo, resources.GetString("grpResultsInfo.ToolTip"))
        '
        'rtbResultInfo
        '
        resources.ApplyResources(Me.rtbResultInfo, "rtbResultInfo")
        Me.rtbResultInfo.Name = "rtbResultInfo"
        Me.tt.SetToolTip(Me.rtbResultInfo, resources.GetString("rtbResultInfo.ToolTip"))
        '
        'btnInfoToggle
        '
        resources.ApplyResources(Me.btnInfoToggle, "btnInfoToggle")
        Me.btnInfoToggle.Name = "btnInfoToggle"
        Me.tt.SetToolTip(Me.btnInfoToggle, resources.GetString("btnInfoToggle.ToolTip"))
        '
        'btnDone
        '
        resources.ApplyResources(Me.btnDone, "btnDone")
        Me.btnDone.Name = "btnDone"
        Me.tt.SetToolTip(Me.btnDone, resources.GetString("btnDone.ToolTip"))
        '
        'frmRRDBSelector
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnInfoToggle)
        Me.Controls.Add(Me.pnlLeft)
        Me.Controls.Add(Me.pnlRight)
        Me.Controls.Add(Me.btnDone)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRRDBSelector"
        Me.tt.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.pnlLeft.ResumeLayout(False)
        Me.grbRRDBs4Analysis.ResumeLayout(False)
        Me.grpArchiviedRRDBs.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        CType(Me.picDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.picUp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlRight.ResumeLayout(False)
        Me.grpResultsInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
