Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation

  Partial Public NotInheritable Class MajCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    Private WithEvents txtNbFactBouclesR2Elec_BR2E As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents txtNbFactBouclesR2HDX_BR2E As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents PictureBox9 As PictureBox
    Private WithEvents btnReloadFacturationR2Elec As Krypton.Toolkit.KryptonButton
    Private WithEvents lblTitFacturationBouclesR2Elec As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnSpecForcerFacture As Krypton.Toolkit.ButtonSpecHeaderGroup
    Private WithEvents cmdModeFacture As Krypton.Toolkit.KryptonCommand
    Private WithEvents btnSpecPasserPrelevement As Krypton.Toolkit.ButtonSpecHeaderGroup
    Private WithEvents cmdModePrelevement As Krypton.Toolkit.KryptonCommand
    Private WithEvents lblLivreBovinsNombreArrondi As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblSuiviNombreArrondi As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblArticleFacultatif As Label
    Private WithEvents TabPage31 As TabPage
    Private WithEvents panAnnulation As Krypton.Toolkit.KryptonPanel
    Private WithEvents picboxAnnulation As PictureBox
    Private WithEvents KryptonLabel98 As Krypton.Toolkit.KryptonLabel
    Private WithEvents txtMotifAnnulation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtUserAnnulation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtDtAnnulation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Private WithEvents Ck_Annule As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonTextBox16 As Krypton.Toolkit.KryptonTextBox
    Private WithEvents KryptonTextBox15 As Krypton.Toolkit.KryptonTextBox
    Private WithEvents KryptonTextBox14 As Krypton.Toolkit.KryptonTextBox
    Private WithEvents KryptonTextBox13 As Krypton.Toolkit.KryptonTextBox
    Private WithEvents KryptonTextBox11 As Krypton.Toolkit.KryptonTextBox
    Private WithEvents txtCommune As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtCodePostal As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtDistributionSpeciale As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtPays As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtAdressePrincipale As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtComplementAdresse As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtDestinataire2 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtDestinataire1 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents btnTransfertATM As Krypton.Toolkit.KryptonButton
    Private WithEvents panScinderCVO As Panel
    Private WithEvents lblInfoMontantSansCVO As Label
    Private WithEvents TabPage32 As TabPage
    Private WithEvents panCvoForfaitBovin As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonLabel28 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel32 As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblTxtMontantCvoBovinHT As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents lblTxtMontantForfaitCvoBovinHT As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents lblMessageCVOForfaitBovin As Label
    Private WithEvents radCvoBovinForfait As RadioButton
    Private WithEvents radCvoBovin As RadioButton
    Private WithEvents KryptonLabel33 As Krypton.Toolkit.KryptonLabel
    Private WithEvents ckAvecCvoBovins As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents DataGridView1 As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Private WithEvents TabPage33 As TabPage
    Private WithEvents panRecensementOC As Krypton.Toolkit.KryptonPanel
    Private WithEvents TableLayoutPanel6 As TableLayoutPanel
    Private WithEvents txtNum_CaprinsViandeAnneePasse As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents txtNum_OvinsViandeAnneePasse As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents txtNum_OvinsLaitAnneePasse As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents txtNum_TotalEngraisse As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents txtNum_OvinsEngraisse As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox

  End Class

End Namespace
