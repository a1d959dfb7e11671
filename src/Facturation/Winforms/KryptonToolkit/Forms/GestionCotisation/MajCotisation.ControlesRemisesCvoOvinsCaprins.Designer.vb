#Region "Imports"

Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Krypton.Toolkit

#End Region ' Imports

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation

#Region "Classe MajCotisation : Formulaire de création/modification d'une cotisation"

Partial Public NotInheritable Class MajCotisation
    Inherits Global.GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

#Region "Propriétés"

    Private WithEvents panRemboursementN98 As KryptonPanel
    Private WithEvents dtxtStockN98 As DecimalTextBox
    Private WithEvents dtxtStockN98Rembourse As DecimalTextBox
    Private WithEvents dtxtFranchise As DecimalTextBox
    Private WithEvents KryptonLabel13 As KryptonLabel
    Private WithEvents KryptonLabel14 As KryptonLabel
    Private WithEvents btnRechargerStockN98 As KryptonButton
    Private WithEvents lblStockN98 As KryptonLabel
    Private WithEvents KryptonLabel16 As KryptonLabel
    Private WithEvents PictureBox2 As PictureBox
    Private WithEvents txtNbPages As LabeledDecimalTextBox
    Private WithEvents txtDtEditLivreBovin As LabeledDateSelector
    Private WithEvents txtNbBovins As LabeledDecimalTextBox
    Private WithEvents txtSectCL As LabeledTextBox
    Private WithEvents cmbCategorie As LabeledComboBox
    Private WithEvents txtAnnee As LabeledTextBox
    Private WithEvents txtTypeCotisation As LabeledTextBox
    Private WithEvents txtNbArticles As LabeledDecimalTextBox
    Private WithEvents txtTotalTTC As LabeledTextBox
    Private WithEvents txtTotalTva As LabeledTextBox
    Private WithEvents txtTotalHT As LabeledTextBox
    Private WithEvents txtOrganisme As LabeledTextBox
    Private WithEvents chkElevageVeauxBoucherie As KryptonCheckBox
    Private WithEvents lblElevageVeauxBoucherie As KryptonLabel
    Private WithEvents panElevageVeauxBoucherie As Panel
    Private WithEvents tabPanels As TabControl
    Private WithEvents TabPage1 As TabPage
    Private WithEvents TabPage2 As TabPage
    Private WithEvents TabPage3 As TabPage
    Private WithEvents TabPage4 As TabPage
    Private WithEvents TabPage5 As TabPage
    Private WithEvents TabPage6 As TabPage
    Private WithEvents TabPage7 As TabPage
    Private WithEvents TabPage8 As TabPage
    Private WithEvents panForfaitElevageOC As KryptonPanel
    Private WithEvents KryptonLabel15 As KryptonLabel
    Private WithEvents lblExplicationForfaitOC As KryptonWrapLabel
    Private WithEvents panCvoOvins As KryptonPanel
    Private WithEvents lblCvoOvins As KryptonLabel
    Private WithEvents txtOvinsEngr As DecimalTextBox
    Private WithEvents TableLayoutPanel1 As TableLayoutPanel
    Private WithEvents KryptonLabel18 As KryptonLabel
    Private WithEvents KryptonLabel17 As KryptonLabel
    Private WithEvents txtOvinReproLait As DecimalTextBox
    Private WithEvents lblTitreOvinsEngr As KryptonLabel
    Private WithEvents txtOvinReproViande As DecimalTextBox
    Private WithEvents lblTitreOvinsRepro As KryptonLabel
    Private WithEvents KryptonLabel26 As KryptonLabel
    Private WithEvents KryptonLabel25 As KryptonLabel
    Private WithEvents txtUbeOvinsEngr As DecimalTextBox
    Private WithEvents txtUbeOvinRepro As DecimalTextBox
    Private WithEvents txtTotalOvinsEngr As DecimalTextBox
    Private WithEvents txtTotalOvinRepro As DecimalTextBox
    Private WithEvents LabeledTextBox1 As LabeledTextBox
    Private WithEvents KryptonLabel27 As KryptonLabel
    Private WithEvents lblValeurUBEOvinRepro As KryptonLabel
    Private WithEvents lblValeurUBEOvinEngr As KryptonLabel
    Private WithEvents KryptonCheckBox1 As KryptonCheckBox
    Private WithEvents TabPage9 As TabPage
    Private WithEvents panCvoCaprins As KryptonPanel
    Private WithEvents KryptonCheckBox2 As KryptonCheckBox
    Private WithEvents TableLayoutPanel2 As TableLayoutPanel
    Private WithEvents txtUbeCaprinsEngr As DecimalTextBox
    Private WithEvents txtUbeCaprinRepro As DecimalTextBox
    Private WithEvents txtTotalCaprinsEngr As DecimalTextBox
    Private WithEvents txtTotalCaprinRepro As DecimalTextBox
    Private WithEvents KryptonLabel10 As KryptonLabel

#End Region ' Propriétés

End Class

#End Region ' Classe MajCotisation

End Namespace
