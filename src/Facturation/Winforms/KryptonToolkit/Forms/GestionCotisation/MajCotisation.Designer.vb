Imports Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers
Imports Lordaren.Winforms.KryptonToolkit.Controls
Imports GallaTor.Winforms.KryptonToolkit.Controls

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
    Implements IMajCotisationForm

    Private WithEvents dBindCotisation As BindingSource
    Private WithEvents chkAdherentInternet As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents Btn_Actualiser_LivreBovin As Krypton.Toolkit.KryptonButton
    Private WithEvents Lbl_Mvt_Ignore As Krypton.Toolkit.KryptonLabel
    Private WithEvents Btn_Actualiser_NotifMvt As Krypton.Toolkit.KryptonButton
    Private WithEvents Txt_NbMvtIgnore As Krypton.Toolkit.KryptonTextBox
    Private WithEvents TblPan_NotifElectronique As TableLayoutPanel
    Private WithEvents Lbl_Tbl_TxtElectronique As Krypton.Toolkit.KryptonLabel
    Private WithEvents Lbl_Tbl_TxTotal As Krypton.Toolkit.KryptonLabel
    Private WithEvents Lbl_Tbl_NbMvtTotal As Krypton.Toolkit.KryptonLabel
    Private WithEvents Txt_NbMvtPapier As Krypton.Toolkit.KryptonTextBox
    Private WithEvents txt_NbMvtElectronique As Krypton.Toolkit.KryptonTextBox
    Private WithEvents Lbl_Tbl_TxPapier As Krypton.Toolkit.KryptonLabel
    Private WithEvents Pan_AvertModifInterdite As Krypton.Toolkit.KryptonPanel
    Private WithEvents PicBox_Avertissement As PictureBox
    Private WithEvents Lbl_Avertissement As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnFermer As Krypton.Toolkit.KryptonButton
    Private WithEvents HeadGrp_Main As Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents KryptonHeaderGroup2 As Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents Btn_Annuler As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Enregistrer As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonHeaderGroup1 As Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents ListBox_Rubriques As Krypton.Toolkit.KryptonListBox
    Private WithEvents panAdresse As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel
    Private WithEvents panFacturer As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonBorderEdge1 As Krypton.Toolkit.KryptonBorderEdge
    Private WithEvents PictureBox1 As PictureBox
    Private WithEvents chkAFacturer As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonLabel9 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel8 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel6 As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblTauxTva As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel5 As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblTotalHT As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonBorderEdge2 As Krypton.Toolkit.KryptonBorderEdge
    Private WithEvents lblTotalTva As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblTotalTtc As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblNombrePrix As Krypton.Toolkit.KryptonLabel
    Private WithEvents panLivreBovins As Krypton.Toolkit.KryptonPanel
    Private WithEvents panStatNotif As Krypton.Toolkit.KryptonPanel
    Private WithEvents lblTitreStatNotifs As Krypton.Toolkit.KryptonLabel
    Private WithEvents dBindArticle As BindingSource
    Private WithEvents Btn_RechargerAdresseDet As Krypton.Toolkit.KryptonButton
    Private WithEvents Lbl_Tiers As Krypton.Toolkit.KryptonLabel
    Private WithEvents uTiers_NumTiers As TiersSelector
    Private WithEvents panRemise As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonLabel3 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel2 As Krypton.Toolkit.KryptonLabel
    Private WithEvents txtQuantiteRemise As DecimalTextBox
    Private WithEvents btnVoirFacture As Krypton.Toolkit.KryptonButton
    Private WithEvents panCvoBovins As Krypton.Toolkit.KryptonPanel
    Private WithEvents dtxtUbeAutresBovins As DecimalTextBox
    Private WithEvents KryptonLabel12 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel11 As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnRechargerCvoBovins As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonLabel4 As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblTitreCvoBovins As Krypton.Toolkit.KryptonLabel
    Private WithEvents dtxtUbeVache As DecimalTextBox
    Private WithEvents dtxtUbeBovins As DecimalTextBox
End Class
End Namespace
