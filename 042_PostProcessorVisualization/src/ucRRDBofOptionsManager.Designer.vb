Partial Class ucRRDBofOptionsManager
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents llblRRDBPathnName As System.Windows.Forms.LinkLabel
    Friend WithEvents picDBSelector As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucRRDBofOptionsManager))
        Me.llblRRDBPathnName = New System.Windows.Forms.LinkLabel
        Me.picDBSelector = New System.Windows.Forms.PictureBox
        CType(Me.picDBSelector, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'llblRRDBPathnName
        '
        resources.ApplyResources(Me.llblRRDBPathnName, "llblRRDBPathnName")
        Me.llblRRDBPathnName.Name = "llblRRDBPathnName"
        Me.llblRRDBPathnName.TabStop = True
        '
        'picDBSelector
        '
        resources.ApplyResources(Me.picDBSelector, "picDBSelector")
        Me.picDBSelector.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.picDBSelector.Name = "picDBSelector"
        Me.picDBSelector.TabStop = False
        '
        'ucRRDBofOptionsManager
        '
        Me.Controls.Add(Me.llblRRDBPathnName)
        Me.Controls.Add(Me.picDBSelector)
        Me.Name = "ucRRDBofOptionsManager"
        resources.ApplyResources(Me, "$this")
        CType(Me.picDBSelector, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
