<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStep1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    Friend WithEvents gbLocation As System.Windows.Forms.GroupBox
    Friend WithEvents cbAdminBoundary As System.Windows.Forms.ComboBox
    Friend WithEvents lblEcoBoundary As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbEcoBoundary As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents gbProjectSpeciesTypes As System.Windows.Forms.GroupBox
    Friend WithEvents lblSpeciesTypes As System.Windows.Forms.Label
    Friend WithEvents lbSelectedSpecies As System.Windows.Forms.ListBox
    Friend WithEvents lbDefaultSpecies As System.Windows.Forms.ListBox
    Friend WithEvents btnRemoveSpecies As System.Windows.Forms.Button
    Friend WithEvents btnSelectSpecies As System.Windows.Forms.Button
    Friend WithEvents gbLandCoverTypes As System.Windows.Forms.GroupBox
    Friend WithEvents lbDefaultPreTypes As System.Windows.Forms.ListBox
    Friend WithEvents btnRemovePreType As System.Windows.Forms.Button
    Friend WithEvents btnSelectPreType As System.Windows.Forms.Button
    Friend WithEvents lbSelectedPreTypes As System.Windows.Forms.ListBox
    Friend WithEvents lblPreTypeDescription As System.Windows.Forms.Label
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents btnBackStep1 As System.Windows.Forms.Button
    Friend WithEvents btnNextStep1 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblIncludedSoilTypes As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStep1))
        Me.gbLocation = New System.Windows.Forms.GroupBox
        Me.cbEcoBoundary = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblEcoBoundary = New System.Windows.Forms.Label
        Me.cbAdminBoundary = New System.Windows.Forms.ComboBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnNextStep1 = New System.Windows.Forms.Button
        Me.gbProjectSpeciesTypes = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lbDefaultSpecies = New System.Windows.Forms.ListBox
        Me.lbSelectedSpecies = New System.Windows.Forms.ListBox
        Me.lblSpeciesTypes = New System.Windows.Forms.Label
        Me.btnRemoveSpecies = New System.Windows.Forms.Button
        Me.btnSelectSpecies = New System.Windows.Forms.Button
        Me.gbLandCoverTypes = New System.Windows.Forms.GroupBox
        Me.lblIncludedSoilTypes = New System.Windows.Forms.Label
        Me.lbDefaultPreTypes = New System.Windows.Forms.ListBox
        Me.lbSelectedPreTypes = New System.Windows.Forms.ListBox
        Me.lblPreTypeDescription = New System.Windows.Forms.Label
        Me.btnRemovePreType = New System.Windows.Forms.Button
        Me.btnSelectPreType = New System.Windows.Forms.Button
        Me.tips = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnBackStep1 = New System.Windows.Forms.Button
        Me.gbLocation.SuspendLayout()
        Me.gbProjectSpeciesTypes.SuspendLayout()
        Me.gbLandCoverTypes.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbLocation
        '
        resources.ApplyResources(Me.gbLocation, "gbLocation")
        Me.gbLocation.Controls.Add(Me.cbEcoBoundary)
        Me.gbLocation.Controls.Add(Me.Label1)
        Me.gbLocation.Controls.Add(Me.lblEcoBoundary)
        Me.gbLocation.Controls.Add(Me.cbAdminBoundary)
        Me.gbLocation.Name = "gbLocation"
        Me.gbLocation.TabStop = False
        Me.tips.SetToolTip(Me.gbLocation, resources.GetString("gbLocation.ToolTip"))
        '
        'cbEcoBoundary
        '
        resources.ApplyResources(Me.cbEcoBoundary, "cbEcoBoundary")
        Me.cbEcoBoundary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbEcoBoundary.Name = "cbEcoBoundary"
        Me.tips.SetToolTip(Me.cbEcoBoundary, resources.GetString("cbEcoBoundary.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.tips.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'lblEcoBoundary
        '
        resources.ApplyResources(Me.lblEcoBoundary, "lblEcoBoundary")
        Me.lblEcoBoundary.Name = "lblEcoBoundary"
        Me.tips.SetToolTip(Me.lblEcoBoundary, resources.GetString("lblEcoBoundary.ToolTip"))
        '
        'cbAdminBoundary
        '
        resources.ApplyResources(Me.cbAdminBoundary, "cbAdminBoundary")
        Me.cbAdminBoundary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAdminBoundary.Name = "cbAdminBoundary"
        Me.tips.SetToolTip(Me.cbAdminBoundary, resources.GetString("cbAdminBoundary.ToolTip"))
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.tips.SetToolTip(Me.btnCancel, resources.GetString("btnCancel.ToolTip"))
        '
        'btnNextStep1
        '
        resources.ApplyResources(Me.btnNextStep1, "btnNextStep1")
        Me.btnNextStep1.Name = "btnNextStep1"
        Me.tips.SetToolTip(Me.btnNextStep1, resources.GetString("btnNextStep1.ToolTip"))
        '
        'gbProjectSpeciesTypes
        '
        resources.ApplyResources(Me.gbProjectSpeciesTypes, "gbProjectSpeciesTypes")
        Me.gbProjectSpeciesTypes.Controls.Add(Me.Label2)
        Me.gbProjectSpeciesTypes.Controls.Add(Me.lbDefaultSpecies)
        Me.gbProjectSpeciesTypes.Controls.Add(Me.lbSelectedSpecies)
        Me.gbProjectSpeciesTypes.Controls.Add(Me.lblSpeciesTypes)
        Me.gbProjectSpeciesTypes.Controls.Add(Me.btnRemoveSpecies)
        Me.gbProjectSpeciesTypes.Controls.Add(Me.btnSelectSpecies)
        Me.gbProjectSpeciesTypes.Name = "gbProjectSpeciesTypes"
        Me.gbProjectSpeciesTypes.TabStop = False
        Me.tips.SetToolTip(Me.gbProjectSpeciesTypes, resources.GetString("gbProjectSpeciesTypes.ToolTip"))
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        Me.tips.SetToolTip(Me.Label2, resources.GetString("Label2.ToolTip"))
        '
        'lbDefaultSpecies
        '
        resources.ApplyResources(Me.lbDefaultSpecies, "lbDefaultSpecies")
        Me.lbDefaultSpecies.Name = "lbDefaultSpecies"
        Me.lbDefaultSpecies.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.tips.SetToolTip(Me.lbDefaultSpecies, resources.GetString("lbDefaultSpecies.ToolTip"))
        '
        'lbSelectedSpecies
        '
        resources.ApplyResources(Me.lbSelectedSpecies, "lbSelectedSpecies")
        Me.lbSelectedSpecies.Name = "lbSelectedSpecies"
        Me.lbSelectedSpecies.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.tips.SetToolTip(Me.lbSelectedSpecies, resources.GetString("lbSelectedSpecies.ToolTip"))
        '
        'lblSpeciesTypes
        '
        resources.ApplyResources(Me.lblSpeciesTypes, "lblSpeciesTypes")
        Me.lblSpeciesTypes.Name = "lblSpeciesTypes"
        Me.tips.SetToolTip(Me.lblSpeciesTypes, resources.GetString("lblSpeciesTypes.ToolTip"))
        '
        'btnRemoveSpecies
        '
        resources.ApplyResources(Me.btnRemoveSpecies, "btnRemoveSpecies")
        Me.btnRemoveSpecies.Name = "btnRemoveSpecies"
        Me.tips.SetToolTip(Me.btnRemoveSpecies, resources.GetString("btnRemoveSpecies.ToolTip"))
        '
        'btnSelectSpecies
        '
        resources.ApplyResources(Me.btnSelectSpecies, "btnSelectSpecies")
        Me.btnSelectSpecies.Name = "btnSelectSpecies"
        Me.tips.SetToolTip(Me.btnSelectSpecies, resources.GetString("btnSelectSpecies.ToolTip"))
        '
        'gbLandCoverTypes
        '
        resources.ApplyResources(Me.gbLandCoverTypes, "gbLandCoverTypes")
        Me.gbLandCoverTypes.Controls.Add(Me.lblIncludedSoilTypes)
        Me.gbLandCoverTypes.Controls.Add(Me.lbDefaultPreTypes)
        Me.gbLandCoverTypes.Controls.Add(Me.lbSelectedPreTypes)
        Me.gbLandCoverTypes.Controls.Add(Me.lblPreTypeDescription)
        Me.gbLandCoverTypes.Controls.Add(Me.btnRemovePreType)
        Me.gbLandCoverTypes.Controls.Add(Me.btnSelectPreType)
        Me.gbLandCoverTypes.Name = "gbLandCoverTypes"
        Me.gbLandCoverTypes.TabStop = False
        Me.tips.SetToolTip(Me.gbLandCoverTypes, resources.GetString("gbLandCoverTypes.ToolTip"))
        '
        'lblIncludedSoilTypes
        '
        resources.ApplyResources(Me.lblIncludedSoilTypes, "lblIncludedSoilTypes")
        Me.lblIncludedSoilTypes.Name = "lblIncludedSoilTypes"
        Me.tips.SetToolTip(Me.lblIncludedSoilTypes, resources.GetString("lblIncludedSoilTypes.ToolTip"))
        '
        'lbDefaultPreTypes
        '
        resources.ApplyResources(Me.lbDefaultPreTypes, "lbDefaultPreTypes")
        Me.lbDefaultPreTypes.Name = "lbDefaultPreTypes"
        Me.lbDefaultPreTypes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.tips.SetToolTip(Me.lbDefaultPreTypes, resources.GetString("lbDefaultPreTypes.ToolTip"))
        '
        'lbSelectedPreTypes
        '
        resources.ApplyResources(Me.lbSelectedPreTypes, "lbSelectedPreTypes")
        Me.lbSelectedPreTypes.Name = "lbSelectedPreTypes"
        Me.lbSelectedPreTypes.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.tips.SetToolTip(Me.lbSelectedPreTypes, resources.GetString("lbSelectedPreTypes.ToolTip"))
        '
        'lblPreTypeDescription
        '
        resources.ApplyResources(Me.lblPreTypeDescription, "lblPreTypeDescription")
        Me.lblPreTypeDescription.Name = "lblPreTypeDescription"
        Me.tips.SetToolTip(Me.lblPreTypeDescription, resources.GetString("lblPreTypeDescription.ToolTip"))
        '
        'btnRemovePreType
        '
        resources.ApplyResources(Me.btnRemovePreType, "btnRemovePreType")
        Me.btnRemovePreType.Name = "btnRemovePreType"
        Me.tips.SetToolTip(Me.btnRemovePreType, resources.GetString("btnRemovePreType.ToolTip"))
        '
        'btnSelectPreType
        '
        resources.ApplyResources(Me.btnSelectPreType, "btnSelectPreType")
        Me.btnSelectPreType.Name = "btnSelectPreType"
        Me.tips.SetToolTip(Me.btnSelectPreType, resources.GetString("btnSelectPreType.ToolTip"))
        '
        'btnBackStep1
        '
        resources.ApplyResources(Me.btnBackStep1, "btnBackStep1")
        Me.btnBackStep1.Name = "btnBackStep1"
        Me.tips.SetToolTip(Me.btnBackStep1, resources.GetString("btnBackStep1.ToolTip"))
        '
        'frmStep1
        '
        Me.AcceptButton = Me.btnNextStep1
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.btnCancel
        Me.Controls.Add(Me.btnBackStep1)
        Me.Controls.Add(Me.btnNextStep1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.gbLocation)
        Me.Controls.Add(Me.gbProjectSpeciesTypes)
        Me.Controls.Add(Me.gbLandCoverTypes)
        Me.MaximizeBox = False
        Me.Name = "frmStep1"
        Me.tips.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.gbLocation.ResumeLayout(False)
        Me.gbProjectSpeciesTypes.ResumeLayout(False)
        Me.gbLandCoverTypes.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
