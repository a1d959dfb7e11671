Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
Partial Class CotisationPrintListe
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CotisationPrintListe))
        KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        cmbEspece = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        ctlOrganisme = New Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector()
        ctlPrinter = New GallaTor.Winforms.KryptonToolkit.Controls.PrinterSelector()
        cmbTypeCotisation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        ctlDepartement = New Lordaren.Winforms.KryptonToolkit.Controls.DepartementSelector()
        ctlAnnee = New GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector()
        nud_NbCopies = New Krypton.Toolkit.KryptonNumericUpDown()
        Lbl_NbCopies = New Krypton.Toolkit.KryptonLabel()
        Btn_Apercu = New Krypton.Toolkit.KryptonButton()
        Btn_Print = New Krypton.Toolkit.KryptonButton()
        Btn_Fermer = New Krypton.Toolkit.KryptonButton()
        KryptonGroup2 = New Krypton.Toolkit.KryptonGroup()
        lblTypeImpression = New Krypton.Toolkit.KryptonLabel()
        CType(KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        KryptonGroup1.Panel.SuspendLayout()
        CType(cmbEspece, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ctlOrganisme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ctlPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(cmbTypeCotisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ctlDepartement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ctlAnnee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(KryptonGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        KryptonGroup2.Panel.SuspendLayout()
        SuspendLayout()
        ' 
        ' KryptonGroup1
        ' 
        KryptonGroup1.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        KryptonGroup1.Location = New Point(0, 42)
        KryptonGroup1.Name = "KryptonGroup1"
        ' 
        ' KryptonGroup1.Panel
        ' 
        KryptonGroup1.Panel.Controls.Add(cmbEspece)
        KryptonGroup1.Panel.Controls.Add(ctlOrganisme)
        KryptonGroup1.Panel.Controls.Add(ctlPrinter)
        KryptonGroup1.Panel.Controls.Add(cmbTypeCotisation)
        KryptonGroup1.Panel.Controls.Add(ctlDepartement)
        KryptonGroup1.Panel.Controls.Add(ctlAnnee)
        KryptonGroup1.Panel.Controls.Add(nud_NbCopies)
        KryptonGroup1.Panel.Controls.Add(Lbl_NbCopies)
        KryptonGroup1.Size = New Size(577, 105)
        KryptonGroup1.StateCommon.Border.DrawBorders = Krypton.Toolkit.PaletteDrawBorders.All
        KryptonGroup1.StateCommon.Border.Rounding = 7F
        KryptonGroup1.TabIndex = 0
        ' 
        ' cmbEspece
        ' 
        cmbEspece.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        cmbEspece.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        cmbEspece.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmbEspece.Location = New Point(307, 8)
        cmbEspece.Name = "cmbEspece"
        cmbEspece.Size = New Size(261, 22)
        cmbEspece.TabIndex = 19
        cmbEspece.Titre = "Espèce"
        ' 
        ' ctlOrganisme
        ' 
        ctlOrganisme.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        ctlOrganisme.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ctlOrganisme.LoadMode = Lordaren.Winforms.KryptonToolkit.Controls.CtlOrganismeLoadMode.CompteOrCA
        ctlOrganisme.Location = New Point(6, 8)
        ctlOrganisme.Name = "ctlOrganisme"
        ctlOrganisme.Size = New Size(170, 22)
        ctlOrganisme.TabIndex = 16
        ' 
        ' ctlPrinter
        ' 
        ctlPrinter.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        ctlPrinter.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ctlPrinter.Location = New Point(3, 68)
        ctlPrinter.Name = "ctlPrinter"
        ctlPrinter.Size = New Size(391, 22)
        ctlPrinter.TabIndex = 15
        ' 
        ' cmbTypeCotisation
        ' 
        cmbTypeCotisation.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        cmbTypeCotisation.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        cmbTypeCotisation.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmbTypeCotisation.Location = New Point(6, 38)
        cmbTypeCotisation.Name = "cmbTypeCotisation"
        cmbTypeCotisation.Size = New Size(400, 22)
        cmbTypeCotisation.TabIndex = 14
        cmbTypeCotisation.Titre = "Type"
        ' 
        ' ctlDepartement
        ' 
        ctlDepartement.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ctlDepartement.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        ctlDepartement.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ctlDepartement.Location = New Point(412, 38)
        ctlDepartement.Name = "ctlDepartement"
        ctlDepartement.Size = New Size(156, 22)
        ctlDepartement.TabIndex = 12
        ctlDepartement.Titre = "Dept."
        ' 
        ' ctlAnnee
        ' 
        ctlAnnee.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        ctlAnnee.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ctlAnnee.Location = New Point(179, 8)
        ctlAnnee.Name = "ctlAnnee"
        ctlAnnee.Size = New Size(122, 22)
        ctlAnnee.TabIndex = 7
        ctlAnnee.Titre = "Campagne"
        ' 
        ' nud_NbCopies
        ' 
        nud_NbCopies.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        nud_NbCopies.Increment = New Decimal(New Integer() {1, 0, 0, 0})
        nud_NbCopies.Location = New Point(523, 68)
        nud_NbCopies.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        nud_NbCopies.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        nud_NbCopies.Name = "nud_NbCopies"
        nud_NbCopies.Size = New Size(45, 22)
        nud_NbCopies.StateCommon.Content.TextH = Krypton.Toolkit.PaletteRelativeAlign.Center
        nud_NbCopies.TabIndex = 6
        nud_NbCopies.Value = New Decimal(New Integer() {1, 0, 0, 0})
        ' 
        ' Lbl_NbCopies
        ' 
        Lbl_NbCopies.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Lbl_NbCopies.Location = New Point(404, 69)
        Lbl_NbCopies.Name = "Lbl_NbCopies"
        Lbl_NbCopies.Size = New Size(111, 20)
        Lbl_NbCopies.TabIndex = 2
        Lbl_NbCopies.Values.Text = "Nombre de copies"
        ' 
        ' Btn_Apercu
        ' 
        Btn_Apercu.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Btn_Apercu.Location = New Point(92, 153)
        Btn_Apercu.Name = "Btn_Apercu"
        Btn_Apercu.Size = New Size(168, 25)
        Btn_Apercu.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Btn_Apercu.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Btn_Apercu.TabIndex = 2
        Btn_Apercu.Values.DropDownArrowColor = Color.Empty
        Btn_Apercu.Values.Image = CType(resources.GetObject("Btn_Apercu.Values.Image"), System.Drawing.Image)
        Btn_Apercu.Values.Text = "Apercu avant impression"
        ' 
        ' Btn_Print
        ' 
        Btn_Print.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Btn_Print.Location = New Point(0, 153)
        Btn_Print.Name = "Btn_Print"
        Btn_Print.Size = New Size(86, 25)
        Btn_Print.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Btn_Print.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Btn_Print.TabIndex = 1
        Btn_Print.Values.DropDownArrowColor = Color.Empty
        Btn_Print.Values.Image = CType(resources.GetObject("Btn_Print.Values.Image"), System.Drawing.Image)
        Btn_Print.Values.Text = "Imprimer"
        ' 
        ' Btn_Fermer
        ' 
        Btn_Fermer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Btn_Fermer.Location = New Point(504, 153)
        Btn_Fermer.Name = "Btn_Fermer"
        Btn_Fermer.Size = New Size(73, 25)
        Btn_Fermer.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Btn_Fermer.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Btn_Fermer.TabIndex = 3
        Btn_Fermer.Values.DropDownArrowColor = Color.Empty
        Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"), System.Drawing.Image)
        Btn_Fermer.Values.Text = "Fermer"
        ' 
        ' KryptonGroup2
        ' 
        KryptonGroup2.Location = New Point(0, 10)
        KryptonGroup2.Name = "KryptonGroup2"
        ' 
        ' KryptonGroup2.Panel
        ' 
        KryptonGroup2.Panel.Controls.Add(lblTypeImpression)
        KryptonGroup2.Size = New Size(577, 26)
        KryptonGroup2.TabIndex = 4
        ' 
        ' lblTypeImpression
        ' 
        lblTypeImpression.Dock = DockStyle.Fill
        lblTypeImpression.Location = New Point(0, 0)
        lblTypeImpression.Name = "lblTypeImpression"
        lblTypeImpression.Size = New Size(575, 24)
        lblTypeImpression.StateCommon.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Center
        lblTypeImpression.TabIndex = 0
        lblTypeImpression.Values.Text = "Test"
        ' 
        ' CotisationPrintListe
        ' 
        AutoScaleDimensions = New SizeF(6F, 14F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(577, 207)
        ControlBox = False
        Controls.Add(KryptonGroup2)
        Controls.Add(Btn_Apercu)
        Controls.Add(Btn_Print)
        Controls.Add(Btn_Fermer)
        Controls.Add(KryptonGroup1)
        FormBorderStyle = FormBorderStyle.FixedSingle
        Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        MaximizeBox = False
        MinimizeBox = False
        Name = "CotisationPrintListe"
        ShowInTaskbar = False
        ShowStatusStrip = True
        SizeGripStyle = SizeGripStyle.Hide
        Text = "Facturation - Cotisation - Impression des listes"
        Controls.SetChildIndex(KryptonGroup1, 0)
        Controls.SetChildIndex(Btn_Fermer, 0)
        Controls.SetChildIndex(Btn_Print, 0)
        Controls.SetChildIndex(Btn_Apercu, 0)
        Controls.SetChildIndex(KryptonGroup2, 0)
        CType(KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        KryptonGroup1.Panel.ResumeLayout(False)
        KryptonGroup1.Panel.PerformLayout()
        CType(KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cmbEspece, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ctlOrganisme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ctlPrinter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(cmbTypeCotisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ctlDepartement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ctlAnnee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        KryptonGroup2.Panel.ResumeLayout(False)
        KryptonGroup2.Panel.PerformLayout()
        CType(KryptonGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Private WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
    Private WithEvents Lbl_NbCopies As Krypton.Toolkit.KryptonLabel
    Private WithEvents Btn_Apercu As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Print As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Fermer As Krypton.Toolkit.KryptonButton
    Private WithEvents nud_NbCopies As Krypton.Toolkit.KryptonNumericUpDown
    Private WithEvents ctlAnnee As GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector
    Private WithEvents ctlDepartement As Lordaren.Winforms.KryptonToolkit.Controls.DepartementSelector
    Private WithEvents cmbTypeCotisation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents KryptonGroup2 As Krypton.Toolkit.KryptonGroup
    Private WithEvents lblTypeImpression As Krypton.Toolkit.KryptonLabel
    Private WithEvents ctlPrinter As GallaTor.Winforms.KryptonToolkit.Controls.PrinterSelector
    Private WithEvents ctlOrganisme As Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector
    Private WithEvents cmbEspece As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
End Class
End Namespace
