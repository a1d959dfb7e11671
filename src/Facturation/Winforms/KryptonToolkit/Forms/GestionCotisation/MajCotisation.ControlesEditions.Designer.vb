Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
    Implements Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers.IMajCotisationForm

#Region "Propriétés"

    Private WithEvents KryptonLabel71 As Krypton.Toolkit.KryptonLabel
    Private WithEvents DecimalTextBox28 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel72 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel73 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel74 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel75 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel76 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel77 As Krypton.Toolkit.KryptonLabel
    Private WithEvents LabeledTextBox5 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents TabPage20 As TabPage
    Private WithEvents KryptonPanel12 As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonPanel13 As Krypton.Toolkit.KryptonPanel
    Private WithEvents PictureBox7 As PictureBox
    Private WithEvents KryptonWrapLabel6 As Krypton.Toolkit.KryptonWrapLabel
    Private WithEvents KryptonCheckBox7 As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents TableLayoutPanel5 As TableLayoutPanel
    Private WithEvents DecimalTextBox29 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents DecimalTextBox30 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents DecimalTextBox31 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents DecimalTextBox32 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel78 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel79 As Krypton.Toolkit.KryptonLabel
    Private WithEvents DecimalTextBox33 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel80 As Krypton.Toolkit.KryptonLabel
    Private WithEvents DecimalTextBox34 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel81 As Krypton.Toolkit.KryptonLabel
    Private WithEvents DecimalTextBox35 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel82 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel83 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel84 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel85 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel86 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel87 As Krypton.Toolkit.KryptonLabel
    Private WithEvents LabeledTextBox6 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents TabPage21 As TabPage
    Private WithEvents KryptonPanel14 As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonLabel88 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonWrapLabel7 As Krypton.Toolkit.KryptonWrapLabel
    Private WithEvents KryptonBorderEdge6 As Krypton.Toolkit.KryptonBorderEdge
    Private WithEvents KryptonLabel89 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonCheckBox8 As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonButton7 As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonButton8 As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonLabel90 As Krypton.Toolkit.KryptonLabel
    Private WithEvents TabPage22 As TabPage
    Private WithEvents KryptonPanel15 As Krypton.Toolkit.KryptonPanel
    Private WithEvents LabeledDateSelector3 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Private WithEvents LabeledDateSelector4 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Private WithEvents LabeledDecimalTextBox3 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents KryptonLabel91 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonButton9 As Krypton.Toolkit.KryptonButton
    Private WithEvents ckSiteNeutreOvin As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents ckLogicielFTP As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents ckSiteNeutreBovin As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents ckEstElevageBovin As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents ckEstElevageOvin As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents btnRechargerForfaitNotifElect As Krypton.Toolkit.KryptonButton
    Private WithEvents lblContratCpb As Krypton.Toolkit.KryptonLabel
    Private WithEvents dgwContratCpb As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents dBindContratCpb As BindingSource
    Private WithEvents CodeRace As DataGridViewTextBoxColumn
    Private WithEvents DateDebutContrat As DataGridViewTextBoxColumn
    Private WithEvents DateFinContrat As DataGridViewTextBoxColumn
    Private WithEvents Editions As TabPage
    Private WithEvents panEditions As Krypton.Toolkit.KryptonPanel
    Private WithEvents lblTitGridEditions As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnPrintLettreAnomalieCheque As Krypton.Toolkit.KryptonButton
    Private WithEvents dGrid_Editions As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView

#End Region

End Class
End Namespace
