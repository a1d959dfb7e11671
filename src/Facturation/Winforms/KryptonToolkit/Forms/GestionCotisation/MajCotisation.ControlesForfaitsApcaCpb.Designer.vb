Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Public NotInheritable Class MajCotisation
  Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm
  Implements Lordaren.Facturation.Winforms.KryptonToolkit.Forms.CompteTiers.IMajCotisationForm

#Region "Propriétés"
  Private WithEvents lblTitreCaprinsEngr As Krypton.Toolkit.KryptonLabel

  Private WithEvents txtCaprinReproViande As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
  Private WithEvents KryptonLabel20 As Krypton.Toolkit.KryptonLabel

  Private WithEvents txtCaprinsEngr As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
  Private WithEvents KryptonLabel21 As Krypton.Toolkit.KryptonLabel
  Private WithEvents txtCaprinReproLait As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
  Private WithEvents lblTitreCaprinsRepro As Krypton.Toolkit.KryptonLabel
  Private WithEvents KryptonLabel30 As Krypton.Toolkit.KryptonLabel
  Private WithEvents KryptonLabel31 As Krypton.Toolkit.KryptonLabel
  Private WithEvents lblValeurUBECaprinRepro As Krypton.Toolkit.KryptonLabel
  Private WithEvents lblValeurUBECaprinEngr As Krypton.Toolkit.KryptonLabel
  Private WithEvents lblCvoCaprins As Krypton.Toolkit.KryptonLabel
  Private WithEvents LabeledTextBox2 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
  Private WithEvents TabPage10 As System.Windows.Forms.TabPage
  Private WithEvents panCvoForfaitOC As Krypton.Toolkit.KryptonPanel
  Private WithEvents btnAppliquerCvoForfaitOC As Krypton.Toolkit.KryptonButton
  Private WithEvents btnRechargerCvoOC As Krypton.Toolkit.KryptonButton
  Private WithEvents KryptonLabel44 As Krypton.Toolkit.KryptonLabel
  Private WithEvents KryptonPanel3 As Krypton.Toolkit.KryptonPanel
  Private WithEvents PictureBox4 As System.Windows.Forms.PictureBox
  Private WithEvents KryptonWrapLabel2 As Krypton.Toolkit.KryptonWrapLabel
  Private WithEvents KryptonCheckBox3 As Krypton.Toolkit.KryptonCheckBox
  Private WithEvents KryptonPanel1 As Krypton.Toolkit.KryptonPanel
  Private WithEvents PictureBox3 As System.Windows.Forms.PictureBox
  Private WithEvents KryptonWrapLabel1 As Krypton.Toolkit.KryptonWrapLabel
  Private WithEvents KryptonLabel35 As Krypton.Toolkit.KryptonLabel
  Private WithEvents KryptonWrapLabel3 As Krypton.Toolkit.KryptonWrapLabel
  Private WithEvents KryptonBorderEdge4 As Krypton.Toolkit.KryptonBorderEdge
  Private WithEvents KryptonLabel36 As Krypton.Toolkit.KryptonLabel
  Private WithEvents lblStatutPaiement As Krypton.Toolkit.KryptonWrapLabel
  Private WithEvents KryptonHeaderGroup3 As Krypton.Toolkit.KryptonHeaderGroup
  Private WithEvents Btn_RechargerAdresseCour As Krypton.Toolkit.KryptonButton
  Private WithEvents TabPage11 As System.Windows.Forms.TabPage
  Private WithEvents panNbBovinsSuiviAPCA As Krypton.Toolkit.KryptonPanel
  Private WithEvents txtNbBovinSuiviAPCA As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
  Private WithEvents KryptonLabel38 As Krypton.Toolkit.KryptonLabel
  Private WithEvents btnRechargerSuiviAPCA As Krypton.Toolkit.KryptonButton
  Private WithEvents txtDtFinSuiviAPCA As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
  Private WithEvents txtDtDebSuiviAPCA As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
  Private WithEvents txtArticleToolTip As System.Windows.Forms.ToolTip
  Private WithEvents TabPage23 As System.Windows.Forms.TabPage
  Private WithEvents panForfNotElec As Krypton.Toolkit.KryptonPanel
  Private WithEvents KryptonLabel93 As Krypton.Toolkit.KryptonLabel
  Private WithEvents TabPage24 As System.Windows.Forms.TabPage
  Private WithEvents panCotisCPB As Krypton.Toolkit.KryptonPanel
  Private WithEvents KryptonLabel96 As Krypton.Toolkit.KryptonLabel
  Private WithEvents TabPage12 As System.Windows.Forms.TabPage
  Private WithEvents KryptonPanel2 As Krypton.Toolkit.KryptonPanel
  Private WithEvents KryptonButton1 As Krypton.Toolkit.KryptonButton
  Private WithEvents LabeledTextBox3 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
  Private WithEvents LabeledTextBox4 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
  Private WithEvents LabeledDateSelector1 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
  Private WithEvents KryptonBorderEdge5 As Krypton.Toolkit.KryptonBorderEdge
  Private WithEvents KryptonCheckBox4 As Krypton.Toolkit.KryptonCheckBox
  Private WithEvents KryptonTextBox1 As Krypton.Toolkit.KryptonTextBox
  Private WithEvents KryptonButton2 As Krypton.Toolkit.KryptonButton
  Private WithEvents KryptonTextBox2 As Krypton.Toolkit.KryptonTextBox
  Private WithEvents KryptonLabel37 As Krypton.Toolkit.KryptonLabel
  Private WithEvents KryptonTextBox3 As Krypton.Toolkit.KryptonTextBox
  Private WithEvents KryptonLabel39 As Krypton.Toolkit.KryptonLabel
  Private WithEvents KryptonTextBox4 As Krypton.Toolkit.KryptonTextBox
  Private WithEvents KryptonLabel40 As Krypton.Toolkit.KryptonLabel
  Private WithEvents KryptonTextBox5 As Krypton.Toolkit.KryptonTextBox
  Private WithEvents KryptonLabel41 As Krypton.Toolkit.KryptonLabel
  Private WithEvents KryptonTextBox6 As Krypton.Toolkit.KryptonTextBox
#End Region


End Class
End Namespace
