Partial Class frmStep7
    Inherits System.Windows.Forms.Form


    Friend WithEvents StemSnagPoolC_HW As System.Windows.Forms.TextBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents PSoilPoolC As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents MSoilPoolC As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents SSoilPoolC_BG As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents FSoilPoolC_BG As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents FSoilPoolC_AG As System.Windows.Forms.TextBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents VFSoilPoolC_BG As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents VFSoilPoolC_AG As System.Windows.Forms.TextBox
    Friend WithEvents SSoilPoolC_AG As System.Windows.Forms.TextBox
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TotalSoilPoolCarbon As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents tabCtrlParameters As System.Windows.Forms.TabControl
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents SW_MerchantableBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents HW_MerchantableBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents SW_SubMerchantableBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_SubMerchantableBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents SW_FoliageBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_FoliageBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents SW_CoarseRootBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_CoarseRootBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents SW_FineRootBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_FineRootBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents SW_OtherBiomassCarbon As System.Windows.Forms.TextBox
    Friend WithEvents HW_OtherBiomassCarbon As System.Windows.Forms.TextBox
End Class
