Partial Class ctrGraphSummary
    Inherits System.Windows.Forms.UserControl

	'UserControl overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents rdiSummary As System.Windows.Forms.RadioButton
    Friend WithEvents pnlToggle As System.Windows.Forms.Panel
    Friend WithEvents pnlContainer As System.Windows.Forms.Panel
    Friend WithEvents rdiGraph As System.Windows.Forms.RadioButton
    Friend WithEvents rdiAdvanced As System.Windows.Forms.RadioButton

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ctrGraphSummary))
        Me.rdiGraph = New System.Windows.Forms.RadioButton
        Me.rdiSummary = New System.Windows.Forms.RadioButton
        Me.pnlToggle = New System.Windows.Forms.Panel
        Me.rdiAdvanced = New System.Windows.Forms.RadioButton
        Me.pnlContainer = New System.Windows.Forms.Panel
        Me.pnlToggle.SuspendLayout()
        Me.SuspendLayout()
        '
        'rdiGraph
        '
        Me.rdiGraph.AccessibleDescription = Nothing
        Me.rdiGraph.AccessibleName = Nothing
        resources.ApplyResources(Me.rdiGraph, "rdiGraph")
        Me.rdiGraph.BackgroundImage = Nothing
        Me.rdiGraph.Font = Nothing
        Me.rdiGraph.Name = "rdiGraph"
        '
        'rdiSummary
        '
        Me.rdiSummary.AccessibleDescription = Nothing
        Me.rdiSummary.AccessibleName = Nothing
        resources.ApplyResources(Me.rdiSummary, "rdiSummary")
        Me.rdiSummary.BackgroundImage = Nothing
        Me.rdiSummary.Font = Nothing
        Me.rdiSummary.Name = "rdiSummary"
        '
        'pnlToggle
        '
        Me.pnlToggle.AccessibleDescription = Nothing
        Me.pnlToggle.AccessibleName = Nothing
        resources.ApplyResources(Me.pnlToggle, "pnlToggle")
        Me.pnlToggle.BackgroundImage = Nothing
        Me.pnlToggle.Controls.Add(Me.rdiAdvanced)
        Me.pnlToggle.Controls.Add(Me.rdiGraph)
        Me.pnlToggle.Controls.Add(Me.rdiSummary)
        Me.pnlToggle.Font = Nothing
        Me.pnlToggle.Name = "pnlToggle"
        '
        'rdiAdvanced
        '
        Me.rdiAdvanced.AccessibleDescription = Nothing
        Me.rdiAdvanced.AccessibleName = Nothing
        resources.ApplyResources(Me.rdiAdvanced, "rdiAdvanced")
        Me.rdiAdvanced.BackgroundImage = Nothing
        Me.rdiAdvanced.Font = Nothing
        Me.rdiAdvanced.Name = "rdiAdvanced"
        '
        'pnlContainer
        '
        Me.pnlContainer.AccessibleDescription = Nothing
        Me.pnlContainer.AccessibleName = Nothing
        resources.ApplyResources(Me.pnlContainer, "pnlContainer")
        Me.pnlContainer.BackgroundImage = Nothing
        Me.pnlContainer.Font = Nothing
        Me.pnlContainer.Name = "pnlContainer"
        '
        'ctrGraphSummary
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.pnlContainer)
        Me.Controls.Add(Me.pnlToggle)
        Me.Font = Nothing
        Me.Name = "ctrGraphSummary"
        Me.pnlToggle.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
