Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CotisationBilanPeriode
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
    Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(CotisationBilanPeriode))
        Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        Me.dtRechFin = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.dtRechDebut = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.cmbEspece = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.ctlOrganisme = New Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector()
        Me.ctlAnnee = New GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector()
        Me.Btn_Apercu = New Krypton.Toolkit.KryptonButton()
        Me.Btn_Print = New Krypton.Toolkit.KryptonButton()
        Me.Btn_Fermer = New Krypton.Toolkit.KryptonButton()
        Me.btnBilan = New Krypton.Toolkit.KryptonButton()
        Me.btnExportExcel = New Krypton.Toolkit.KryptonButton()
        Me.ctlSaveXls = New System.Windows.Forms.SaveFileDialog()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup1.Panel.SuspendLayout()
        CType(Me.dtRechFin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtRechDebut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEspece, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlOrganisme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonGroup1
        '
        Me.KryptonGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup1.Location = New System.Drawing.Point(0, 12)
        Me.KryptonGroup1.Name = "KryptonGroup1"
        '
        'KryptonGroup1.Panel
        '
        Me.KryptonGroup1.Panel.Controls.Add(Me.dtRechFin)
        Me.KryptonGroup1.Panel.Controls.Add(Me.dtRechDebut)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbEspece)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlOrganisme)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlAnnee)
        Me.KryptonGroup1.Size = New System.Drawing.Size(670, 76)
        Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup1.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup1.TabIndex = 0
        '
        'dtRechFin
        '
        Me.dtRechFin.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.dtRechFin.CustomNullText = " à renseigner"
        Me.dtRechFin.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtRechFin.LabelText = "et le"
        Me.dtRechFin.Location = New System.Drawing.Point(373, 38)
        Me.dtRechFin.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.dtRechFin.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtRechFin.Name = "dtRechFin"
        Me.dtRechFin.Size = New System.Drawing.Size(118, 21)
        Me.dtRechFin.TabIndex = 4
        '
        'dtRechDebut
        '
        Me.dtRechDebut.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.dtRechDebut.CustomNullText = " à renseigner"
        Me.dtRechDebut.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtRechDebut.LabelText = "Bilan à extraire selon les bordereaux émis entre le"
        Me.dtRechDebut.Location = New System.Drawing.Point(6, 38)
        Me.dtRechDebut.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.dtRechDebut.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtRechDebut.Name = "dtRechDebut"
        Me.dtRechDebut.Size = New System.Drawing.Size(362, 21)
        Me.dtRechDebut.TabIndex = 3
        '
        'cmbEspece
        '
        Me.cmbEspece.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbEspece.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbEspece.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEspece.Location = New System.Drawing.Point(307, 8)
        Me.cmbEspece.Name = "cmbEspece"
        Me.cmbEspece.Size = New System.Drawing.Size(349, 22)
        Me.cmbEspece.TabIndex = 2
        Me.cmbEspece.Titre = "Espèce"
        '
        'ctlOrganisme
        '
        Me.ctlOrganisme.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.ctlOrganisme.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlOrganisme.LoadMode = Lordaren.Winforms.KryptonToolkit.Controls.CtlOrganismeLoadMode.SaisieCotisation
        Me.ctlOrganisme.Location = New System.Drawing.Point(6, 8)
        Me.ctlOrganisme.Name = "ctlOrganisme"
        Me.ctlOrganisme.Size = New System.Drawing.Size(170, 22)
        Me.ctlOrganisme.TabIndex = 0
        '
        'ctlAnnee
        '
        Me.ctlAnnee.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.ctlAnnee.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlAnnee.Location = New System.Drawing.Point(182, 8)
        Me.ctlAnnee.Name = "ctlAnnee"
        Me.ctlAnnee.Size = New System.Drawing.Size(122, 22)
        Me.ctlAnnee.TabIndex = 1
        Me.ctlAnnee.Titre = "Campagne"
        '
        'Btn_Apercu
        '
        Me.Btn_Apercu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btn_Apercu.Location = New System.Drawing.Point(92, 94)
        Me.Btn_Apercu.Name = "Btn_Apercu"
        Me.Btn_Apercu.Size = New System.Drawing.Size(167, 25)
        Me.Btn_Apercu.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.Btn_Apercu.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.Btn_Apercu.TabIndex = 2
        Me.Btn_Apercu.Values.DropDownArrowColor = New System.Nullable(Of System.Drawing.Color)(System.Drawing.Color.Empty)
        Me.Btn_Apercu.Values.Image = CType(resources.GetObject("Btn_Apercu.Values.Image"),Image)
        Me.Btn_Apercu.Values.Text = "Apercu avant impression"
        '
        'Btn_Print
        '
        Me.Btn_Print.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Btn_Print.Location = New System.Drawing.Point(0, 94)
        Me.Btn_Print.Name = "Btn_Print"
        Me.Btn_Print.Size = New System.Drawing.Size(86, 25)
        Me.Btn_Print.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.Btn_Print.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.Btn_Print.TabIndex = 1
        Me.Btn_Print.Values.DropDownArrowColor = New System.Nullable(Of System.Drawing.Color)(System.Drawing.Color.Empty)
        Me.Btn_Print.Values.Image = CType(resources.GetObject("Btn_Print.Values.Image"),Image)
        Me.Btn_Print.Values.Text = "Imprimer"
        '
        'Btn_Fermer
        '
        Me.Btn_Fermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Fermer.Location = New System.Drawing.Point(598, 94)
        Me.Btn_Fermer.Name = "Btn_Fermer"
        Me.Btn_Fermer.Size = New System.Drawing.Size(72, 25)
        Me.Btn_Fermer.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.Btn_Fermer.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.Btn_Fermer.TabIndex = 5
        Me.Btn_Fermer.Values.DropDownArrowColor = New System.Nullable(Of System.Drawing.Color)(System.Drawing.Color.Empty)
        Me.Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"),Image)
        Me.Btn_Fermer.Values.Text = "Fermer"
        '
        'btnBilan
        '
        Me.btnBilan.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBilan.Location = New System.Drawing.Point(293, 94)
        Me.btnBilan.Name = "btnBilan"
        Me.btnBilan.Size = New System.Drawing.Size(98, 25)
        Me.btnBilan.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.btnBilan.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnBilan.TabIndex = 3
        Me.btnBilan.Values.DropDownArrowColor = New System.Nullable(Of System.Drawing.Color)(System.Drawing.Color.Empty)
        Me.btnBilan.Values.Image = CType(resources.GetObject("btnBilan.Values.Image"),Image)
        Me.btnBilan.Values.Text = "Voir le bilan"
        '
        'btnExportExcel
        '
        Me.btnExportExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnExportExcel.Location = New System.Drawing.Point(397, 94)
        Me.btnExportExcel.Name = "btnExportExcel"
        Me.btnExportExcel.Size = New System.Drawing.Size(162, 25)
        Me.btnExportExcel.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.btnExportExcel.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnExportExcel.TabIndex = 4
        Me.btnExportExcel.Values.DropDownArrowColor = New System.Nullable(Of System.Drawing.Color)(System.Drawing.Color.Empty)
        Me.btnExportExcel.Values.Image = CType(resources.GetObject("btnExportExcel.Values.Image"),Image)
        Me.btnExportExcel.Values.Text = "Exporter liste vers Excel"
        '
        'CotisationBilanPeriode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(670, 150)
        Me.ControlBox = false
        Me.Controls.Add(Me.btnExportExcel)
        Me.Controls.Add(Me.btnBilan)
        Me.Controls.Add(Me.Btn_Apercu)
        Me.Controls.Add(Me.Btn_Print)
        Me.Controls.Add(Me.Btn_Fermer)
        Me.Controls.Add(Me.KryptonGroup1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "CotisationBilanPeriode"
        Me.ShowInTaskbar = false
        Me.ShowStatusStrip = true
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Facturation - Cotisation - Bilan et extractions par bordereau"
        Me.Controls.SetChildIndex(Me.KryptonGroup1, 0)
        Me.Controls.SetChildIndex(Me.Btn_Fermer, 0)
        Me.Controls.SetChildIndex(Me.Btn_Print, 0)
        Me.Controls.SetChildIndex(Me.Btn_Apercu, 0)
        Me.Controls.SetChildIndex(Me.btnBilan, 0)
        Me.Controls.SetChildIndex(Me.btnExportExcel, 0)
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup1.Panel.ResumeLayout(false)
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtRechFin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtRechDebut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEspece, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlOrganisme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Private WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
    Private WithEvents Btn_Apercu As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Print As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Fermer As Krypton.Toolkit.KryptonButton
    Private WithEvents ctlAnnee As GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector
    Private WithEvents ctlOrganisme As Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector
    Private WithEvents cmbEspece As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents btnBilan As Krypton.Toolkit.KryptonButton
    Private WithEvents btnExportExcel As Krypton.Toolkit.KryptonButton
    Private WithEvents ctlSaveXls As SaveFileDialog
    Friend WithEvents dtRechDebut As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Friend WithEvents dtRechFin As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
End Class
End Namespace
