Partial Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents gbStepsToCompletion As System.Windows.Forms.GroupBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents chkListSteps As System.Windows.Forms.CheckedListBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.gbStepsToCompletion = New System.Windows.Forms.GroupBox
        Me.chkListSteps = New System.Windows.Forms.CheckedListBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.gbStepsToCompletion.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbStepsToCompletion
        '
        resources.ApplyResources(Me.gbStepsToCompletion, "gbStepsToCompletion")
        Me.gbStepsToCompletion.BackColor = System.Drawing.SystemColors.Control
        Me.gbStepsToCompletion.Controls.Add(Me.chkListSteps)
        Me.gbStepsToCompletion.Controls.Add(Me.PictureBox1)
        Me.gbStepsToCompletion.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.gbStepsToCompletion.Name = "gbStepsToCompletion"
        Me.gbStepsToCompletion.TabStop = False
        Me.tips.SetToolTip(Me.gbStepsToCompletion, resources.GetString("gbStepsToCompletion.ToolTip"))
        '
        'chkListSteps
        '
        resources.ApplyResources(Me.chkListSteps, "chkListSteps")
        Me.chkListSteps.BackColor = System.Drawing.SystemColors.Window
        Me.chkListSteps.Items.AddRange(New Object() {resources.GetString("chkListSteps.Items"), resources.GetString("chkListSteps.Items1"), resources.GetString("chkListSteps.Items2"), resources.GetString("chkListSteps.Items3"), resources.GetString("chkListSteps.Items4"), resources.GetString("chkListSteps.Items5"), resources.GetString("chkListSteps.Items6")})
        Me.chkListSteps.Name = "chkListSteps"
        Me.tips.SetToolTip(Me.chkListSteps, resources.GetString("chkListSteps.ToolTip"))
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        Me.tips.SetToolTip(Me.PictureBox1, resources.GetString("PictureBox1.ToolTip"))
        '
        'btnNext
        '
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.BackColor = System.Drawing.SystemColors.Control
        Me.btnNext.Name = "btnNext"
        Me.tips.SetToolTip(Me.btnNext, resources.GetString("btnNext.ToolTip"))
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'frmMain
        '
        Me.AcceptButton = Me.btnNext
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.gbStepsToCompletion)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.gbStepsToCompletion.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
