Partial Class ctrDMListGrid
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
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
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbtnList As System.Windows.Forms.RadioButton
    Friend WithEvents rbtnGrid As System.Windows.Forms.RadioButton
    Friend WithEvents panelEditor As System.Windows.Forms.Panel

    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrDMListGrid))
        Me.rbtnList = New System.Windows.Forms.RadioButton
        Me.rbtnGrid = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.panelEditor = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbtnList
        '
        resources.ApplyResources(Me.rbtnList, "rbtnList")
        Me.rbtnList.Name = "rbtnList"
        '
        'rbtnGrid
        '
        resources.ApplyResources(Me.rbtnGrid, "rbtnGrid")
        Me.rbtnGrid.Name = "rbtnGrid"
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Controls.Add(Me.rbtnList)
        Me.Panel1.Controls.Add(Me.rbtnGrid)
        Me.Panel1.Name = "Panel1"
        '
        'panelEditor
        '
        resources.ApplyResources(Me.panelEditor, "panelEditor")
        Me.panelEditor.Name = "panelEditor"
        '
        'ctrDMListGrid
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.panelEditor)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ctrDMListGrid"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
