<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDMSearch
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents gbFilters As System.Windows.Forms.GroupBox
    Friend WithEvents chkDistType As System.Windows.Forms.CheckBox
    Friend WithEvents cbDistType As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents gbResults As System.Windows.Forms.GroupBox
    Friend WithEvents lstDMs As System.Windows.Forms.ListBox
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents btnAssociate As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbFilters = New System.Windows.Forms.GroupBox
        Me.chkDistType = New System.Windows.Forms.CheckBox
        Me.cbDistType = New System.Windows.Forms.ComboBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.gbResults = New System.Windows.Forms.GroupBox
        Me.lstDMs = New System.Windows.Forms.ListBox
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnCopy = New System.Windows.Forms.Button
        Me.btnAssociate = New System.Windows.Forms.Button
        Me.gbFilters.SuspendLayout()
        Me.gbResults.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbFilters
        '
        Me.gbFilters.Controls.Add(Me.chkDistType)
        Me.gbFilters.Controls.Add(Me.cbDistType)
        Me.gbFilters.Controls.Add(Me.btnSearch)
        Me.gbFilters.Location = New System.Drawing.Point(8, 8)
        Me.gbFilters.Name = "gbFilters"
        Me.gbFilters.Size = New System.Drawing.Size(304, 84)
        Me.gbFilters.TabStop = False
        Me.gbFilters.Text = "Search by"
        '
        'chkDistType
        '
        Me.chkDistType.Location = New System.Drawing.Point(10, 20)
        Me.chkDistType.Name = "chkDistType"
        Me.chkDistType.Size = New System.Drawing.Size(200, 20)
        Me.chkDistType.Text = "Disturbance type"
        '
        'cbDistType
        '
        Me.cbDistType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDistType.Location = New System.Drawing.Point(10, 46)
        Me.cbDistType.Name = "cbDistType"
        Me.cbDistType.Size = New System.Drawing.Size(200, 21)
        '
        'btnSearch
        '
        Me.btnSearch.Location = New System.Drawing.Point(220, 45)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(75, 23)
        Me.btnSearch.Text = "Search"
        '
        'gbResults
        '
        Me.gbResults.Controls.Add(Me.lstDMs)
        Me.gbResults.Controls.Add(Me.btnEdit)
        Me.gbResults.Controls.Add(Me.btnCopy)
        Me.gbResults.Controls.Add(Me.btnAssociate)
        Me.gbResults.Location = New System.Drawing.Point(8, 98)
        Me.gbResults.Name = "gbResults"
        Me.gbResults.Size = New System.Drawing.Size(304, 300)
        Me.gbResults.TabStop = False
        Me.gbResults.Text = "Disturbance matrices"
        '
        'lstDMs
        '
        Me.lstDMs.Location = New System.Drawing.Point(10, 20)
        Me.lstDMs.Name = "lstDMs"
        Me.lstDMs.Size = New System.Drawing.Size(284, 238)
        '
        'btnEdit
        '
        Me.btnEdit.Location = New System.Drawing.Point(10, 266)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnEdit.Text = "Edit"
        '
        'btnCopy
        '
        Me.btnCopy.Location = New System.Drawing.Point(94, 266)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(75, 23)
        Me.btnCopy.Text = "Copy"
        '
        'btnAssociate
        '
        Me.btnAssociate.Location = New System.Drawing.Point(178, 266)
        Me.btnAssociate.Name = "btnAssociate"
        Me.btnAssociate.Size = New System.Drawing.Size(116, 23)
        Me.btnAssociate.Text = "Associate"
        '
        'frmDMSearch
        '
        Me.ClientSize = New System.Drawing.Size(320, 406)
        Me.Controls.Add(Me.gbFilters)
        Me.Controls.Add(Me.gbResults)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmDMSearch"
        Me.Text = "Disturbance Matrix Search"
        Me.gbFilters.ResumeLayout(False)
        Me.gbResults.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
