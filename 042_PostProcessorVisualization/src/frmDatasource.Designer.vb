Partial Class frmDatasource
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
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
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lstDB As System.Windows.Forms.ListBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents grpHelp As System.Windows.Forms.GroupBox
    Friend WithEvents lblHelp As System.Windows.Forms.Label
    Friend WithEvents llRefresh As System.Windows.Forms.LinkLabel
    Friend WithEvents rtbInfo As System.Windows.Forms.RichTextBox
    <DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatasource))
        Me.Label1 = New System.Windows.Forms.Label
        Me.lstDB = New System.Windows.Forms.ListBox
        Me.rtbInfo = New System.Windows.Forms.RichTextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.grpHelp = New System.Windows.Forms.GroupBox
        Me.llRefresh = New System.Windows.Forms.LinkLabel
        Me.lblHelp = New System.Windows.Forms.Label
        Me.grpHelp.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lstDB
        '
        resources.ApplyResources(Me.lstDB, "lstDB")
        Me.lstDB.Name = "lstDB"
        '
        'rtbInfo
        '
        resources.ApplyResources(Me.rtbInfo, "rtbInfo")
        Me.rtbInfo.Name = "rtbInfo"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        '
        'grpHelp
        '
        resources.ApplyResources(Me.grpHelp, "grpHelp")
        Me.grpHelp.Controls.Add(Me.llRefresh)
        Me.grpHelp.Controls.Add(Me.lblHelp)
        Me.grpHelp.Name = "grpHelp"
        Me.grpHelp.TabStop = False
        '
        'llRefresh
        '
        resources.ApplyResources(Me.llRefresh, "llRefresh")
        Me.llRefresh.Name = "llRefresh"
        Me.llRefresh.TabStop = True
        Me.llRefresh.UseCompatibleTextRendering = True
        '
        'lblHelp
        '
        resources.ApplyResources(Me.lblHelp, "lblHelp")
        Me.lblHelp.Name = "lblHelp"
        '
        'frmDatasource
        '
        Me.AcceptButton = Me.btnOK
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.grpHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.rtbInfo)
        Me.Controls.Add(Me.lstDB)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatasource"
        Me.grpHelp.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
