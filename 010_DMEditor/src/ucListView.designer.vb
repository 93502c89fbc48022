Partial Class ucListView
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucListView))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblValue = New System.Windows.Forms.Label
        Me.lstSources = New System.Windows.Forms.ListBox
        Me.cmFrmListView = New System.Windows.Forms.ContextMenu
        Me.lstSinks = New System.Windows.Forms.ListBox
        Me.lvValues = New System.Windows.Forms.ListView
        Me.DataView1 = New System.Data.DataView
        Me.pnlSink = New System.Windows.Forms.Panel
        Me.pnlSource = New System.Windows.Forms.Panel
        Me.pnlValue = New System.Windows.Forms.Panel
        Me.mpbOne = New ProgressBarControl
        Me.pnlSrcSnk = New System.Windows.Forms.Panel
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Splitter1 = New System.Windows.Forms.Splitter
        CType(Me.DataView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSink.SuspendLayout()
        Me.pnlSource.SuspendLayout()
        Me.pnlValue.SuspendLayout()
        Me.pnlSrcSnk.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'lblValue
        '
        resources.ApplyResources(Me.lblValue, "lblValue")
        Me.lblValue.Name = "lblValue"
        '
        'lstSources
        '
        Me.lstSources.ContextMenu = Me.cmFrmListView
        resources.ApplyResources(Me.lstSources, "lstSources")
        Me.lstSources.Name = "lstSources"
        '
        'lstSinks
        '
        resources.ApplyResources(Me.lstSinks, "lstSinks")
        Me.lstSinks.Name = "lstSinks"
        '
        'lvValues
        '
        resources.ApplyResources(Me.lvValues, "lvValues")
        Me.lvValues.LabelEdit = True
        Me.lvValues.MultiSelect = False
        Me.lvValues.Name = "lvValues"
        Me.lvValues.UseCompatibleStateImageBehavior = False
        Me.lvValues.View = System.Windows.Forms.View.List
        '
        'pnlSink
        '
        Me.pnlSink.Controls.Add(Me.lstSinks)
        Me.pnlSink.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.pnlSink, "pnlSink")
        Me.pnlSink.Name = "pnlSink"
        '
        'pnlSource
        '
        Me.pnlSource.Controls.Add(Me.lstSources)
        Me.pnlSource.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.pnlSource, "pnlSource")
        Me.pnlSource.Name = "pnlSource"
        '
        'pnlValue
        '
        Me.pnlValue.Controls.Add(Me.mpbOne)
        Me.pnlValue.Controls.Add(Me.lvValues)
        Me.pnlValue.Controls.Add(Me.lblValue)
        resources.ApplyResources(Me.pnlValue, "pnlValue")
        Me.pnlValue.Name = "pnlValue"
        '
        'mpbOne
        '
        Me.mpbOne.BackColor = System.Drawing.SystemColors.ControlDark
        resources.ApplyResources(Me.mpbOne, "mpbOne")
        Me.mpbOne.Name = "mpbOne"
        Me.mpbOne.value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'pnlSrcSnk
        '
        Me.pnlSrcSnk.Controls.Add(Me.pnlSink)
        Me.pnlSrcSnk.Controls.Add(Me.Splitter2)
        Me.pnlSrcSnk.Controls.Add(Me.pnlSource)
        resources.ApplyResources(Me.pnlSrcSnk, "pnlSrcSnk")
        Me.pnlSrcSnk.Name = "pnlSrcSnk"
        '
        'Splitter2
        '
        resources.ApplyResources(Me.Splitter2, "Splitter2")
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.TabStop = False
        '
        'Splitter1
        '
        resources.ApplyResources(Me.Splitter1, "Splitter1")
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.TabStop = False
        '
        'ucListView
        '
        Me.Controls.Add(Me.pnlValue)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.pnlSrcSnk)
        Me.Name = "ucListView"
        resources.ApplyResources(Me, "$this")
        CType(Me.DataView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSink.ResumeLayout(False)
        Me.pnlSource.ResumeLayout(False)
        Me.pnlValue.ResumeLayout(False)
        Me.pnlSrcSnk.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lstSources As System.Windows.Forms.ListBox
    Friend WithEvents lstSinks As System.Windows.Forms.ListBox
    Friend WithEvents DataView1 As System.Data.DataView
    Friend WithEvents lvValues As System.Windows.Forms.ListView
    Friend WithEvents cmFrmListView As System.Windows.Forms.ContextMenu
    Friend WithEvents pnlSource As System.Windows.Forms.Panel
    Friend WithEvents pnlSink As System.Windows.Forms.Panel
    Friend WithEvents pnlValue As System.Windows.Forms.Panel
    Friend WithEvents lblValue As System.Windows.Forms.Label
    Friend WithEvents pnlSrcSnk As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents mpbOne As ProgressBarControl

End Class
