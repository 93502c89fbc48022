Partial Public Class frmLoaderAlone
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnOutPutFilesPath As System.Windows.Forms.Button
    Friend WithEvents btnDBPathAndName As System.Windows.Forms.Button
    Friend WithEvents txtDBPathAndName As System.Windows.Forms.TextBox
    Friend WithEvents txtOutPutFilesPath As System.Windows.Forms.TextBox
    Friend WithEvents btnLoad As System.Windows.Forms.Button
    Friend WithEvents lblOutPutFiles As System.Windows.Forms.Label
    Friend WithEvents lblDBPathAndName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnAiDBPathandName As System.Windows.Forms.Button
    Friend WithEvents txtAiDBPathandName As System.Windows.Forms.TextBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblInputDBPathAndName As System.Windows.Forms.Label
    Friend WithEvents btnInputDBPathAndName As System.Windows.Forms.Button
    Friend WithEvents txtInputDBPathAndName As System.Windows.Forms.TextBox
    Friend WithEvents lblRRDBTemplate As System.Windows.Forms.Label
    Friend WithEvents txtRRDBTemplate As System.Windows.Forms.TextBox
    Friend WithEvents btnRRDBTemplate As System.Windows.Forms.Button
    Friend WithEvents lblSimID As System.Windows.Forms.Label
    Friend WithEvents txtSimID As System.Windows.Forms.TextBox
    Private components As System.ComponentModel.IContainer

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLoaderAlone))
        Me.btnOutPutFilesPath = New System.Windows.Forms.Button
        Me.btnDBPathAndName = New System.Windows.Forms.Button
        Me.txtDBPathAndName = New System.Windows.Forms.TextBox
        Me.txtOutPutFilesPath = New System.Windows.Forms.TextBox
        Me.btnLoad = New System.Windows.Forms.Button
        Me.txtAiDBPathandName = New System.Windows.Forms.TextBox
        Me.btnAiDBPathandName = New System.Windows.Forms.Button
        Me.lblOutPutFiles = New System.Windows.Forms.Label
        Me.lblDBPathAndName = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.lblInputDBPathAndName = New System.Windows.Forms.Label
        Me.txtInputDBPathAndName = New System.Windows.Forms.TextBox
        Me.btnInputDBPathAndName = New System.Windows.Forms.Button
        Me.lblRRDBTemplate = New System.Windows.Forms.Label
        Me.txtRRDBTemplate = New System.Windows.Forms.TextBox
        Me.btnRRDBTemplate = New System.Windows.Forms.Button
        Me.txtSimID = New System.Windows.Forms.TextBox
        Me.lblSimID = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnOutPutFilesPath
        '
        resources.ApplyResources(Me.btnOutPutFilesPath, "btnOutPutFilesPath")
        Me.btnOutPutFilesPath.Name = "btnOutPutFilesPath"
        '
        'btnDBPathAndName
        '
        resources.ApplyResources(Me.btnDBPathAndName, "btnDBPathAndName")
        Me.btnDBPathAndName.Name = "btnDBPathAndName"
        '
        'txtDBPathAndName
        '
        resources.ApplyResources(Me.txtDBPathAndName, "txtDBPathAndName")
        Me.txtDBPathAndName.Name = "txtDBPathAndName"
        '
        'txtOutPutFilesPath
        '
        resources.ApplyResources(Me.txtOutPutFilesPath, "txtOutPutFilesPath")
        Me.txtOutPutFilesPath.Name = "txtOutPutFilesPath"
        '
        'btnLoad
        '
        resources.ApplyResources(Me.btnLoad, "btnLoad")
        Me.btnLoad.Name = "btnLoad"
        '
        'txtAiDBPathandName
        '
        resources.ApplyResources(Me.txtAiDBPathandName, "txtAiDBPathandName")
        Me.txtAiDBPathandName.Name = "txtAiDBPathandName"
        '
        'btnAiDBPathandName
        '
        resources.ApplyResources(Me.btnAiDBPathandName, "btnAiDBPathandName")
        Me.btnAiDBPathandName.Name = "btnAiDBPathandName"
        '
        'lblOutPutFiles
        '
        resources.ApplyResources(Me.lblOutPutFiles, "lblOutPutFiles")
        Me.lblOutPutFiles.Name = "lblOutPutFiles"
        '
        'lblDBPathAndName
        '
        resources.ApplyResources(Me.lblDBPathAndName, "lblDBPathAndName")
        Me.lblDBPathAndName.Name = "lblDBPathAndName"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Name = "btnClose"
        '
        'lblInputDBPathAndName
        '
        resources.ApplyResources(Me.lblInputDBPathAndName, "lblInputDBPathAndName")
        Me.lblInputDBPathAndName.Name = "lblInputDBPathAndName"
        '
        'txtInputDBPathAndName
        '
        resources.ApplyResources(Me.txtInputDBPathAndName, "txtInputDBPathAndName")
        Me.txtInputDBPathAndName.Name = "txtInputDBPathAndName"
        '
        'btnInputDBPathAndName
        '
        resources.ApplyResources(Me.btnInputDBPathAndName, "btnInputDBPathAndName")
        Me.btnInputDBPathAndName.Name = "btnInputDBPathAndName"
        '
        'lblRRDBTemplate
        '
        resources.ApplyResources(Me.lblRRDBTemplate, "lblRRDBTemplate")
        Me.lblRRDBTemplate.Name = "lblRRDBTemplate"
        '
        'txtRRDBTemplate
        '
        resources.ApplyResources(Me.txtRRDBTemplate, "txtRRDBTemplate")
        Me.txtRRDBTemplate.Name = "txtRRDBTemplate"
        '
        'btnRRDBTemplate
        '
        resources.ApplyResources(Me.btnRRDBTemplate, "btnRRDBTemplate")
        Me.btnRRDBTemplate.Name = "btnRRDBTemplate"
        '
        'txtSimID
        '
        resources.ApplyResources(Me.txtSimID, "txtSimID")
        Me.txtSimID.Name = "txtSimID"
        '
        'lblSimID
        '
        resources.ApplyResources(Me.lblSimID, "lblSimID")
        Me.lblSimID.Name = "lblSimID"
        '
        'frmLoaderAlone
        '
        Me.AcceptButton = Me.btnLoad
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.txtSimID)
        Me.Controls.Add(Me.lblSimID)
        Me.Controls.Add(Me.lblRRDBTemplate)
        Me.Controls.Add(Me.txtRRDBTemplate)
        Me.Controls.Add(Me.txtInputDBPathAndName)
        Me.Controls.Add(Me.txtAiDBPathandName)
        Me.Controls.Add(Me.txtOutPutFilesPath)
        Me.Controls.Add(Me.txtDBPathAndName)
        Me.Controls.Add(Me.btnRRDBTemplate)
        Me.Controls.Add(Me.lblInputDBPathAndName)
        Me.Controls.Add(Me.btnInputDBPathAndName)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblDBPathAndName)
        Me.Controls.Add(Me.lblOutPutFiles)
        Me.Controls.Add(Me.btnAiDBPathandName)
        Me.Controls.Add(Me.btnLoad)
        Me.Controls.Add(Me.btnDBPathAndName)
        Me.Controls.Add(Me.btnOutPutFilesPath)
        Me.Name = "frmLoaderAlone"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
