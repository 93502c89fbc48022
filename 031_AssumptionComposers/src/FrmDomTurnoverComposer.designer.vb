Partial Class FrmDomTurnoverComposer
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents HardwoodStemSnagToDOM As System.Windows.Forms.TextBox
    Friend WithEvents SoftwoodStemSnagToDOM As System.Windows.Forms.TextBox
    Friend WithEvents HardwoodFoliageFallRate As System.Windows.Forms.TextBox
    Friend WithEvents SoftwoodFoliageFallRate As System.Windows.Forms.TextBox
    Friend WithEvents AnnualCarbonLossRate As System.Windows.Forms.TextBox
    Friend WithEvents AnnualCarbonAddition As System.Windows.Forms.TextBox
    Friend WithEvents q10 As System.Windows.Forms.TextBox
    Friend WithEvents PropToAtmosphere As System.Windows.Forms.TextBox
    Friend WithEvents ReferenceTemp As System.Windows.Forms.TextBox
    Friend WithEvents MaxDecayRate_hard As System.Windows.Forms.TextBox
    Friend WithEvents MaxDecayRate_soft As System.Windows.Forms.TextBox
    Friend WithEvents OrganicMatterDecayRate As System.Windows.Forms.TextBox
    Friend WithEvents btnUpdateDomTurn As System.Windows.Forms.Button
    Friend WithEvents btnUpdateDomPar As System.Windows.Forms.Button
    Friend WithEvents cbSoil As System.Windows.Forms.ComboBox
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents err As ErrorProvider
    Friend WithEvents btnEditTurn As System.Windows.Forms.Button
    Friend WithEvents btnEditDomPar As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tips As System.Windows.Forms.ToolTip
    Friend WithEvents HelpProvider1 As System.Windows.Forms.HelpProvider
    Friend WithEvents grpCarbonFlux As System.Windows.Forms.GroupBox
End Class
