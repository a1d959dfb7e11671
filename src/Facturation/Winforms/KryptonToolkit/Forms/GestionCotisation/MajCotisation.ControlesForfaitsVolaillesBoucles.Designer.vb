Imports Krypton.Toolkit
Imports GallaTor.Winforms.KryptonToolkit
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Facturation.Winforms.KryptonToolkit.Controls
Imports Lordaren.Winforms.KryptonToolkit.Controls

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation

    Partial Public NotInheritable Class MajCotisation
        Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

        Implements CompteTiers.IMajCotisationForm

#Region "Fields"

        Private WithEvents btnEditionRelance As KryptonButton
        Private WithEvents btnReeditionEdition As KryptonButton
        Private WithEvents btnSupprimerEdition As KryptonButton
        Private WithEvents Col_LblRelance As DataGridViewTextBoxColumn
        Private WithEvents Col_LblTypeEdition As DataGridViewTextBoxColumn
        Private WithEvents Col_DtHeEdition As DataGridViewTextBoxColumn
        Private WithEvents Col_Libelle As DataGridViewTextBoxColumn
        Private WithEvents Col_CdReponse As DataGridViewTextBoxColumn
        Private WithEvents dBindEditions As BindingSource

        Private WithEvents txtTypeFacture As LabeledTextBox

        Private WithEvents lblRemise As KryptonLabel

        Private WithEvents dBindServiceNotifElec As BindingSource
        Private WithEvents dGridNotifAboNotifElec As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
        Private WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
        Private WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
        Private WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn

        Private WithEvents ctlDetenteur As TiersDetenteurSelector

        Private WithEvents TabPage25 As TabPage
        Private WithEvents panDocCircOC As KryptonPanel
        Private WithEvents dtxtFinDocCircOC As LabeledDateSelector
        Private WithEvents dtxtDebDocCircOC As LabeledDateSelector
        Private WithEvents txtNbDocCircOC As LabeledDecimalTextBox
        Private WithEvents KryptonLabel92 As KryptonLabel
        Private WithEvents btnRechargeDocCircOC As KryptonButton

        Private WithEvents lblTransfertDetteATM As Label
        Private WithEvents panTransfertDetteATM As Panel
        Private WithEvents lblTransfertDetteAtmMontant As Label

        Private WithEvents TabPage26 As TabPage
        Private WithEvents panForfaitElevageBovin As KryptonPanel
        Private WithEvents KryptonWrapLabel8 As KryptonWrapLabel
        Private WithEvents KryptonLabel94 As KryptonLabel

        Private WithEvents TabPage27 As TabPage
        Private WithEvents panForfaitElevageVolaille As KryptonPanel
        Private WithEvents lblExplicationForfaitElevageVolailles As KryptonWrapLabel
        Private WithEvents KryptonLabel95 As KryptonLabel

        Private WithEvents TabPage28 As TabPage
        Private WithEvents panCvoVolaille As KryptonPanel
        Private WithEvents KryptonLabel97 As KryptonLabel
        Private WithEvents lblDtAboInternet As LabeledDateSelector
        Private WithEvents dBindDetailVolaille As BindingSource
        Private WithEvents dGridVolailles As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
        Private WithEvents btnRechargerDetailVolailles As KryptonButton
        Private WithEvents ctlDetailVolaille As CtlFactureMajDetailCotisationVolaille
        Private WithEvents CodeTypeVolaille As DataGridViewTextBoxColumn
        Private WithEvents DateDebutPeriode As DataGridViewTextBoxColumn
        Private WithEvents DateFinPeriode As DataGridViewTextBoxColumn
        Private WithEvents Quantite As DataGridViewTextBoxColumn

        Private WithEvents TabPage29 As TabPage
        Private WithEvents panFacturationBouclesN10 As KryptonPanel
        Private WithEvents PictureBox8 As PictureBox
        Private WithEvents btnReloadFacturationN10 As KryptonButton
        Private WithEvents lblTitFacturationBoucleN10 As KryptonLabel
        Private WithEvents txtNbFactBouclesN10FDX_BN10 As LabeledDecimalTextBox
        Private WithEvents txtNbFactBouclesN10_BN10 As LabeledDecimalTextBox
        Private WithEvents txtNbFactBouclesN10HDX_BN10 As LabeledDecimalTextBox

        Private WithEvents TabPage30 As TabPage
        Private WithEvents panFacturationBouclesR2Elec As KryptonPanel
        Private WithEvents txtNbFactBouclesR2FDX_BR2E As LabeledDecimalTextBox

#End Region

    End Class

End Namespace
