Partial Class frmGUI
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents sfdGetFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblFileName As System.Windows.Forms.Label
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cboDelimiter As System.Windows.Forms.ComboBox
    Friend WithEvents btnExport As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdiExcelFile As System.Windows.Forms.RadioButton
    Friend WithEvents rdiTextFile As System.Windows.Forms.RadioButton
    Friend WithEvents chkColHeaders As System.Windows.Forms.CheckBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pbar As System.Windows.Forms.ProgressBar

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGUI))
        Me.sfdGetFile = New System.Windows.Forms.SaveFileDialog
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblFileName = New System.Windows.Forms.Label
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cboDelimiter = New System.Windows.Forms.ComboBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnExport = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdiExcelFile = New System.Windows.Forms.RadioButton
        Me.rdiTextFile = New System.Windows.Forms.RadioButton
        Me.chkColHeaders = New System.Windows.Forms.CheckBox
        Me.pbar = New System.Windows.Forms.ProgressBar
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'sfdGetFile
        '
        resources.ApplyResources(Me.sfdGetFile, "sfdGetFile")
        Me.sfdGetFile.OverwritePrompt = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblFileName
        '
        resources.ApplyResources(Me.lblFileName, "lblFileName")
        Me.lblFileName.Name = "lblFileName"
        '
        'btnBrowse
        '
        resources.ApplyResources(Me.btnBrowse, "btnBrowse")
        Me.btnBrowse.Name = "btnBrowse"
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.cboDelimiter)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'cboDelimiter
        '
        resources.ApplyResources(Me.cboDelimiter, "cboDelimiter")
        Me.cboDelimiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDelimiter.Items.AddRange(New Object() {resources.GetString("cboDelimiter.Items"), resources.GetString("cboDelimiter.Items1"), resources.GetString("cboDelimiter.Items2"), resources.GetString("cboDelimiter.Items3")})
        Me.cboDelimiter.Name = "cboDelimiter"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        '
        'btnExport
        '
        resources.ApplyResources(Me.btnExport, "btnExport")
        Me.btnExport.Name = "btnExport"
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.rdiExcelFile)
        Me.GroupBox1.Controls.Add(Me.rdiTextFile)
        Me.GroupBox1.Controls.Add(Me.chkColHeaders)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'rdiExcelFile
        '
        resources.ApplyResources(Me.rdiExcelFile, "rdiExcelFile")
        Me.rdiExcelFile.Checked = True
        Me.rdiExcelFile.Name = "rdiExcelFile"
        Me.rdiExcelFile.TabStop = True
        '
        'rdiTextFile
        '
        resources.ApplyResources(Me.rdiTextFile, "rdiTextFile")
        Me.rdiTextFile.Name = "rdiTextFile"
        '
        'chkColHeaders
        '
        resources.ApplyResources(Me.chkColHeaders, "chkColHeaders")
        Me.chkColHeaders.Checked = True
        Me.chkColHeaders.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkColHeaders.Name = "chkColHeaders"
        '
        'pbar
        '
        resources.ApplyResources(Me.pbar, "pbar")
        Me.pbar.Name = "pbar"
        '
        'frmGUI
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.lblFileName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.pbar)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGUI"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
