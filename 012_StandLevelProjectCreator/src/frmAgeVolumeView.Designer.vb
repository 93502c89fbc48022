<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAgeVolumeView
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents chPreview As SoftwareFX.ChartFX.Chart

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAgeVolumeView))
        Dim TitleDockable2 As SoftwareFX.ChartFX.TitleDockable = New SoftwareFX.ChartFX.TitleDockable
        Me.chPreview = New SoftwareFX.ChartFX.Chart
        Me.SuspendLayout()
        '
        'chPreview
        '
        Me.chPreview.AccessibleDescription = Nothing
        resources.ApplyResources(Me.chPreview, "chPreview")
        Me.chPreview.AxisX.LabelsFormat.Format = CType(5, SoftwareFX.ChartFX.AxisFormat)
        Me.chPreview.DesignTimeData = "c:\program files\chartfx for .net 6.2\wizard\normalstacked.txt"
        Me.chPreview.Font = Nothing
        Me.chPreview.Gallery = CType(1, SoftwareFX.ChartFX.Gallery)
        Me.chPreview.Name = "chPreview"
        Me.chPreview.NSeries = 3
        Me.chPreview.NValues = 7
        Me.chPreview.Stacked = CType(1, SoftwareFX.ChartFX.Stacked)
        Me.chPreview.Titles.AddRange(New SoftwareFX.ChartFX.TitleDockable() {TitleDockable2})
        '
        'frmAgeVolumeView
        '
        Me.AccessibleDescription = Nothing
        Me.AccessibleName = Nothing
        resources.ApplyResources(Me, "$this")
        Me.BackgroundImage = Nothing
        Me.Controls.Add(Me.chPreview)
        Me.Font = Nothing
        Me.Name = "frmAgeVolumeView"
        Me.ResumeLayout(False)

    End Sub

End Class
