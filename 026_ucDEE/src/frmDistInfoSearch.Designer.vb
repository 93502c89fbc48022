' Layout of frmDistInfoSearch.
Partial Class frmDistInfoSearch

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not (components Is Nothing) Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.gbFilters = New System.Windows.Forms.GroupBox
        Me.chkSPUGroup = New System.Windows.Forms.CheckBox
        Me.cbSPUGroup = New System.Windows.Forms.ComboBox
        Me.chkDisturbanceType = New System.Windows.Forms.CheckBox
        Me.cbDT = New System.Windows.Forms.ComboBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.gbResults = New System.Windows.Forms.GroupBox
        Me.lstDistGrp = New System.Windows.Forms.ListBox
        Me.btnViewEvents = New System.Windows.Forms.Button
        Me.btnAdd = New System.Windows.Forms.Button
        Me.gbFilters.SuspendLayout()
        Me.gbResults.SuspendLayout()
        Me.SuspendLayout()
        Me.gbFilters.Controls.Add(Me.chkSPUGroup)
        Me.gbFilters.Controls.Add(Me.cbSPUGroup)
        Me.gbFilters.Controls.Add(Me.chkDisturbanceType)
        Me.gbFilters.Controls.Add(Me.cbDT)
        Me.gbFilters.Controls.Add(Me.btnSearch)
        Me.gbFilters.Location = New System.Drawing.Point(8, 8)
        Me.gbFilters.Name = "gbFilters"
        Me.gbFilters.Size = New System.Drawing.Size(336, 112)
        Me.gbFilters.Text = "Filters"
        Me.chkSPUGroup.Location = New System.Drawing.Point(10, 20)
        Me.chkSPUGroup.Name = "chkSPUGroup"
        Me.chkSPUGroup.Size = New System.Drawing.Size(120, 22)
        Me.chkSPUGroup.Text = "SPU Group"
        Me.cbSPUGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSPUGroup.Location = New System.Drawing.Point(136, 20)
        Me.cbSPUGroup.Name = "cbSPUGroup"
        Me.cbSPUGroup.Size = New System.Drawing.Size(190, 21)
        Me.chkDisturbanceType.Location = New System.Drawing.Point(10, 48)
        Me.chkDisturbanceType.Name = "chkDisturbanceType"
        Me.chkDisturbanceType.Size = New System.Drawing.Size(120, 22)
        Me.chkDisturbanceType.Text = "Disturbance Type"
        Me.cbDT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDT.Location = New System.Drawing.Point(136, 48)
        Me.cbDT.Name = "cbDT"
        Me.cbDT.Size = New System.Drawing.Size(190, 21)
        Me.btnSearch.Location = New System.Drawing.Point(246, 78)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(80, 26)
        Me.btnSearch.Text = "Search"
        Me.gbResults.Controls.Add(Me.lstDistGrp)
        Me.gbResults.Controls.Add(Me.btnViewEvents)
        Me.gbResults.Controls.Add(Me.btnAdd)
        Me.gbResults.Location = New System.Drawing.Point(8, 128)
        Me.gbResults.Name = "gbResults"
        Me.gbResults.Size = New System.Drawing.Size(336, 232)
        Me.gbResults.Text = "Disturbance Group Assumptions"
        Me.lstDistGrp.Location = New System.Drawing.Point(10, 20)
        Me.lstDistGrp.Name = "lstDistGrp"
        Me.lstDistGrp.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.lstDistGrp.Size = New System.Drawing.Size(316, 160)
        Me.btnViewEvents.Location = New System.Drawing.Point(10, 196)
        Me.btnViewEvents.Name = "btnViewEvents"
        Me.btnViewEvents.Size = New System.Drawing.Size(100, 26)
        Me.btnViewEvents.Text = "View Events"
        Me.btnAdd.Location = New System.Drawing.Point(226, 196)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(100, 26)
        Me.btnAdd.Text = "Add..."
        Me.AcceptButton = Me.btnSearch
        Me.ClientSize = New System.Drawing.Size(352, 368)
        Me.Controls.Add(Me.gbResults)
        Me.Controls.Add(Me.gbFilters)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDistInfoSearch"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Disturbance Events Search"
        Me.gbFilters.ResumeLayout(False)
        Me.gbResults.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents gbFilters As System.Windows.Forms.GroupBox
    Friend WithEvents chkSPUGroup As System.Windows.Forms.CheckBox
    Friend WithEvents cbSPUGroup As System.Windows.Forms.ComboBox
    Friend WithEvents chkDisturbanceType As System.Windows.Forms.CheckBox
    Friend WithEvents cbDT As System.Windows.Forms.ComboBox
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents gbResults As System.Windows.Forms.GroupBox
    Friend WithEvents lstDistGrp As System.Windows.Forms.ListBox
    Friend WithEvents btnViewEvents As System.Windows.Forms.Button
    Friend WithEvents btnAdd As System.Windows.Forms.Button
End Class
