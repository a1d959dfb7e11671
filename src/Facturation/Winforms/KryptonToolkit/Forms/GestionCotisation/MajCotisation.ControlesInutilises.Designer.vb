Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial NotInheritable Class MajCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
    Implements Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers.IMajCotisationForm

    Private WithEvents TiersSelector1 As Lordaren.Winforms.KryptonToolkit.Controls.TiersSelector
    Private WithEvents TabPage13 As TabPage
    Private WithEvents KryptonPanel4 As Krypton.Toolkit.KryptonPanel
    Private WithEvents Panel1 As Panel
    Private WithEvents KryptonLabel42 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonCheckBox5 As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents LabeledDecimalTextBox1 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents LabeledDecimalTextBox2 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Private WithEvents LabeledDateSelector2 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Private WithEvents KryptonLabel43 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonButton3 As Krypton.Toolkit.KryptonButton
    Private WithEvents TabPage14 As TabPage
    Private WithEvents KryptonPanel5 As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonButton4 As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonLabel45 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel46 As Krypton.Toolkit.KryptonLabel
    Private WithEvents TableLayoutPanel3 As TableLayoutPanel
    Private WithEvents KryptonLabel47 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel48 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel49 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonTextBox7 As Krypton.Toolkit.KryptonTextBox
    Private WithEvents KryptonTextBox8 As Krypton.Toolkit.KryptonTextBox
    Private WithEvents KryptonLabel55 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonTextBox9 As Krypton.Toolkit.KryptonTextBox
    Private WithEvents TabPage15 As TabPage
    Private WithEvents KryptonPanel6 As Krypton.Toolkit.KryptonPanel
    Private WithEvents PictureBox5 As PictureBox
    Private WithEvents DecimalTextBox15 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents DecimalTextBox16 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents DecimalTextBox17 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel56 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel57 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonButton5 As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonLabel58 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel59 As Krypton.Toolkit.KryptonLabel
    Private WithEvents TabPage16 As TabPage
    Private WithEvents KryptonPanel7 As Krypton.Toolkit.KryptonPanel
    Private WithEvents DecimalTextBox18 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents DecimalTextBox19 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents DecimalTextBox20 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel60 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel61 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonButton6 As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonLabel62 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel63 As Krypton.Toolkit.KryptonLabel
    Private WithEvents TabPage17 As TabPage
    Private WithEvents KryptonPanel8 As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonLabel64 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel65 As Krypton.Toolkit.KryptonLabel
    Private WithEvents DecimalTextBox21 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents TabPage18 As TabPage
    Private WithEvents KryptonPanel9 As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonWrapLabel4 As Krypton.Toolkit.KryptonWrapLabel
    Private WithEvents KryptonLabel67 As Krypton.Toolkit.KryptonLabel
    Private WithEvents TabPage19 As TabPage
    Private WithEvents KryptonPanel10 As Krypton.Toolkit.KryptonPanel
    Private WithEvents KryptonPanel11 As Krypton.Toolkit.KryptonPanel
    Private WithEvents PictureBox6 As PictureBox
    Private WithEvents KryptonWrapLabel5 As Krypton.Toolkit.KryptonWrapLabel
    Private WithEvents KryptonCheckBox6 As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents TableLayoutPanel4 As TableLayoutPanel
    Private WithEvents DecimalTextBox22 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents DecimalTextBox23 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents DecimalTextBox24 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents DecimalTextBox25 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel68 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel69 As Krypton.Toolkit.KryptonLabel
    Private WithEvents DecimalTextBox26 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Private WithEvents KryptonLabel70 As Krypton.Toolkit.KryptonLabel
    Private WithEvents DecimalTextBox27 As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
End Class
End Namespace
