Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
    Implements CompteTiers.IMajCotisationForm

    Private WithEvents KryptonLabel105 As Krypton.Toolkit.KryptonLabel
    Private WithEvents txtNum_CaprinsViandeReproducteurs As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents txtNum_TotalAnneePasse As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents txtNum_TotalReproducteurs As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents txtNum_CaprinsLaitAnneePasse As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents txtNum_CaprinsLaitReproducteurs As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel29 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel99 As Krypton.Toolkit.KryptonLabel
    Private WithEvents txtNum_OvinsViandeReproducteurs As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel100 As Krypton.Toolkit.KryptonLabel
    Private WithEvents txtNum_CaprinsEngraisse As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel101 As Krypton.Toolkit.KryptonLabel
    Private WithEvents txtNum_OvinsLaitReproducteurs As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel102 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel103 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel104 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel107 As Krypton.Toolkit.KryptonLabel
    Private WithEvents LabeledTextBox7 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents btnRechargerRecensementOC As Krypton.Toolkit.KryptonButton
    Private WithEvents TabPage34 As TabPage
    Private WithEvents panCvoForfaitOC_2015 As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonLabel106 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonWrapLabel10 As Krypton.Toolkit.KryptonWrapLabel
    Private WithEvents KryptonBorderEdge3 As Krypton.Toolkit.KryptonBorderEdge
    Private WithEvents btn_ReloadRecensement As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonLabel109 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel110 As Krypton.Toolkit.KryptonLabel
    Private WithEvents ckAvecCvoOvinsCaprins As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonLabel111 As Krypton.Toolkit.KryptonLabel
    Private WithEvents ckAvecCvoOvinsCaprins2015 As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents radCvoOvinsCaprinsForfait As RadioButton
    Private WithEvents radCvoOvinsCaprins As RadioButton
    Private WithEvents LabeledTextBox9 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents LabeledTextBox10 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents lblMessageCVOForfaitOvinsCaprins As Label
    Private WithEvents btnSpecModeSpecial As Krypton.Toolkit.ButtonSpecHeaderGroup
    Private WithEvents cmdModeSpecial As Krypton.Toolkit.KryptonCommand
    Private WithEvents TabPage35 As TabPage
    Private WithEvents panCaisseCoupDurVolailles As Krypton.Toolkit.KryptonPanel
    Private WithEvents lblExplicationCaisseCoupDurVolailles As Krypton.Toolkit.KryptonWrapLabel
    Private WithEvents KryptonLabel108 As Krypton.Toolkit.KryptonLabel
    Private WithEvents Lbl_Tbl_NbMvt As Krypton.Toolkit.KryptonLabel
    Private WithEvents Lbl_Tbl_Taux As Krypton.Toolkit.KryptonLabel
    Private WithEvents Lbl_Tbl_Papier As Krypton.Toolkit.KryptonLabel
    Private WithEvents Lbl_Tbl_Electronique As Krypton.Toolkit.KryptonLabel
    Private WithEvents Lbl_Tbl_Total As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel7 As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnImprDetailTitre As Krypton.Toolkit.KryptonButton
    Friend WithEvents TabPage36 As TabPage
    Friend WithEvents TabPage37 As TabPage
    Friend WithEvents TabPage38 As TabPage
    Friend WithEvents TabPage39 As TabPage
    Private WithEvents panFacturationBouclesNaisBovin As Krypton.Toolkit.KryptonPanel
    Private WithEvents txtNbFactBouclesN10FDX_BNAI As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents txtNbFactBouclesN10_BNAI As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents txtNbFactBouclesN10HDX_BNAI As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
End Class
End Namespace
