Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ConsultEqua
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    Private components As ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(ConsultEqua))
        Btn_Fermer = New Krypton.Toolkit.KryptonButton()
        CheptelSelect = New Lordaren.Winforms.KryptonToolkit.Controls.ExtendedTiersSelector()
        PictureBox1 = New PictureBox()
        KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        panInfoEquarrisseur = New Panel()
        LabeledTextBox1 = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        dBindEquarrisseur = New BindingSource(components)
        txtNomEquarrisseur = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        linkMailResponsable = New Krypton.Toolkit.KryptonLinkLabel()
        KryptonLabel4 = New Krypton.Toolkit.KryptonLabel()
        lblMailResponsable = New Krypton.Toolkit.KryptonLabel()
        txtNumExploitation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        txtTelResponsable = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        linkSiteWeb = New Krypton.Toolkit.KryptonLinkLabel()
        txtServeurVocal = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        txtNomResponsable = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        txtAssistance = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        lblSiteWeb = New Krypton.Toolkit.KryptonLabel()
        KryptonLabel2 = New Krypton.Toolkit.KryptonLabel()
        KryptonGroup2 = New Krypton.Toolkit.KryptonGroup()
        pic_Sifdda = New PictureBox()
        pic_Atemax = New PictureBox()
        KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
        CType(CheptelSelect, ComponentModel.ISupportInitialize).BeginInit()
        CType(PictureBox1, ComponentModel.ISupportInitialize).BeginInit()
        CType(KryptonGroup1, ComponentModel.ISupportInitialize).BeginInit()
        CType(KryptonGroup1.Panel, ComponentModel.ISupportInitialize).BeginInit()
        KryptonGroup1.Panel.SuspendLayout()
        panInfoEquarrisseur.SuspendLayout()
        CType(LabeledTextBox1, ComponentModel.ISupportInitialize).BeginInit()
        CType(dBindEquarrisseur, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtNomEquarrisseur, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtNumExploitation, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTelResponsable, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtServeurVocal, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtNomResponsable, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtAssistance, ComponentModel.ISupportInitialize).BeginInit()
        CType(KryptonGroup2, ComponentModel.ISupportInitialize).BeginInit()
        CType(KryptonGroup2.Panel, ComponentModel.ISupportInitialize).BeginInit()
        KryptonGroup2.Panel.SuspendLayout()
        CType(pic_Sifdda, ComponentModel.ISupportInitialize).BeginInit()
        CType(pic_Atemax, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' Btn_Fermer
        ' 
        Btn_Fermer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Btn_Fermer.Location = New Point(677, 465)
        Btn_Fermer.Name = "Btn_Fermer"
        Btn_Fermer.Size = New Size(70, 30)
        Btn_Fermer.TabIndex = 3
        Btn_Fermer.Values.DropDownArrowColor = Color.Empty
        Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"), Image)
        Btn_Fermer.Values.Text = "Fermer"
        ' 
        ' CheptelSelect
        ' 
        CheptelSelect.AllowedTiers = Lordaren.InterServices.Objets.TiersFilterMode.Cheptel
        CheptelSelect.AutoLoadTiers = False
        CheptelSelect.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        CheptelSelect.Location = New Point(0, 12)
        CheptelSelect.MaximumSize = New Size(10000, 155)
        CheptelSelect.MinimumSize = New Size(741, 155)
        CheptelSelect.Name = "CheptelSelect"
        CheptelSelect.Size = New Size(747, 155)
        CheptelSelect.TabIndex = 0
        ' 
        ' PictureBox1
        ' 
        PictureBox1.BackColor = Color.Transparent
        PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), Image)
        PictureBox1.Location = New Point(55, 317)
        PictureBox1.Name = "PictureBox1"
        PictureBox1.Size = New Size(172, 142)
        PictureBox1.SizeMode = PictureBoxSizeMode.Zoom
        PictureBox1.TabIndex = 11
        PictureBox1.TabStop = False
        ' 
        ' KryptonGroup1
        ' 
        KryptonGroup1.Location = New Point(311, 176)
        KryptonGroup1.Name = "KryptonGroup1"
        ' 
        ' KryptonGroup1.Panel
        ' 
        KryptonGroup1.Panel.Controls.Add(panInfoEquarrisseur)
        KryptonGroup1.Panel.Controls.Add(KryptonLabel2)
        KryptonGroup1.Size = New Size(436, 283)
        KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        KryptonGroup1.StateCommon.Border.Rounding = 7F
        KryptonGroup1.TabIndex = 12
        ' 
        ' panInfoEquarrisseur
        ' 
        panInfoEquarrisseur.BackColor = Color.Transparent
        panInfoEquarrisseur.Controls.Add(LabeledTextBox1)
        panInfoEquarrisseur.Controls.Add(txtNomEquarrisseur)
        panInfoEquarrisseur.Controls.Add(linkMailResponsable)
        panInfoEquarrisseur.Controls.Add(KryptonLabel4)
        panInfoEquarrisseur.Controls.Add(lblMailResponsable)
        panInfoEquarrisseur.Controls.Add(txtNumExploitation)
        panInfoEquarrisseur.Controls.Add(txtTelResponsable)
        panInfoEquarrisseur.Controls.Add(linkSiteWeb)
        panInfoEquarrisseur.Controls.Add(txtServeurVocal)
        panInfoEquarrisseur.Controls.Add(txtNomResponsable)
        panInfoEquarrisseur.Controls.Add(txtAssistance)
        panInfoEquarrisseur.Controls.Add(lblSiteWeb)
        panInfoEquarrisseur.Location = New Point(3, 33)
        panInfoEquarrisseur.Name = "panInfoEquarrisseur"
        panInfoEquarrisseur.Size = New Size(420, 232)
        panInfoEquarrisseur.TabIndex = 17
        ' 
        ' LabeledTextBox1
        ' 
        LabeledTextBox1.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        LabeledTextBox1.DataBindings.Add(New Binding("Text", dBindEquarrisseur, "Notes", True))
        LabeledTextBox1.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LabeledTextBox1.LabelText = "Notes"
        LabeledTextBox1.Location = New Point(3, 75)
        LabeledTextBox1.MaxLength = 255
        LabeledTextBox1.Multiline = True
        LabeledTextBox1.Name = "LabeledTextBox1"
        LabeledTextBox1.Size = New Size(414, 50)
        LabeledTextBox1.TabIndex = 17
        LabeledTextBox1.TextBackColor = Color.Empty
        ' 
        ' dBindEquarrisseur
        ' 
        dBindEquarrisseur.AllowNew = False
        dBindEquarrisseur.DataSource = GetType(Elevage.Objets.References.EquarissageEtablissement)
        ' 
        ' txtNomEquarrisseur
        ' 
        txtNomEquarrisseur.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        txtNomEquarrisseur.DataBindings.Add(New Binding("Text", dBindEquarrisseur, "NomEtablissement", True))
        txtNomEquarrisseur.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtNomEquarrisseur.LabelText = "Nom"
        txtNomEquarrisseur.Location = New Point(3, 3)
        txtNomEquarrisseur.MaxLength = 255
        txtNomEquarrisseur.Name = "txtNomEquarrisseur"
        txtNomEquarrisseur.ReadOnly = True
        txtNomEquarrisseur.Size = New Size(228, 22)
        txtNomEquarrisseur.TabIndex = 6
        txtNomEquarrisseur.TextBackColor = Color.Empty
        ' 
        ' linkMailResponsable
        ' 
        linkMailResponsable.DataBindings.Add(New Binding("Text", dBindEquarrisseur, "MailResponsable", True))
        linkMailResponsable.Location = New Point(105, 211)
        linkMailResponsable.Name = "linkMailResponsable"
        linkMailResponsable.Size = New Size(28, 20)
        linkMailResponsable.TabIndex = 14
        linkMailResponsable.Values.Text = "me"
        ' 
        ' KryptonLabel4
        ' 
        KryptonLabel4.LabelStyle = Krypton.Toolkit.LabelStyle.ItalicControl
        KryptonLabel4.Location = New Point(3, 131)
        KryptonLabel4.Name = "KryptonLabel4"
        KryptonLabel4.Size = New Size(308, 29)
        KryptonLabel4.TabIndex = 16
        KryptonLabel4.Values.Text = "Responsable du centre de collecte"
        ' 
        ' lblMailResponsable
        ' 
        lblMailResponsable.Location = New Point(3, 211)
        lblMailResponsable.Name = "lblMailResponsable"
        lblMailResponsable.Size = New Size(103, 20)
        lblMailResponsable.TabIndex = 13
        lblMailResponsable.Values.Text = "Mail responsable"
        ' 
        ' txtNumExploitation
        ' 
        txtNumExploitation.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        txtNumExploitation.DataBindings.Add(New Binding("Text", dBindEquarrisseur, "LibelleNumeroCheptel", True))
        txtNumExploitation.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtNumExploitation.LabelText = "N° exploitation"
        txtNumExploitation.Location = New Point(237, 3)
        txtNumExploitation.MaxLength = 255
        txtNumExploitation.Name = "txtNumExploitation"
        txtNumExploitation.ReadOnly = True
        txtNumExploitation.Size = New Size(180, 22)
        txtNumExploitation.TabIndex = 11
        txtNumExploitation.TextAlign = HorizontalAlignment.Center
        txtNumExploitation.TextBackColor = Color.Empty
        ' 
        ' txtTelResponsable
        ' 
        txtTelResponsable.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        txtTelResponsable.CharacterCasing = CharacterCasing.Upper
        txtTelResponsable.DataBindings.Add(New Binding("Text", dBindEquarrisseur, "TelephoneResponsable", True))
        txtTelResponsable.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtTelResponsable.LabelText = "Téléphone (ne pas diffuser)"
        txtTelResponsable.Location = New Point(6, 186)
        txtTelResponsable.MaxLength = 255
        txtTelResponsable.Name = "txtTelResponsable"
        txtTelResponsable.ReadOnly = True
        txtTelResponsable.Size = New Size(237, 22)
        txtTelResponsable.TabIndex = 8
        txtTelResponsable.TextAlign = HorizontalAlignment.Center
        txtTelResponsable.TextBackColor = Color.Empty
        ' 
        ' linkSiteWeb
        ' 
        linkSiteWeb.DataBindings.Add(New Binding("Text", dBindEquarrisseur, "SiteWeb", True))
        linkSiteWeb.Location = New Point(65, 53)
        linkSiteWeb.Name = "linkSiteWeb"
        linkSiteWeb.Size = New Size(45, 20)
        linkSiteWeb.TabIndex = 15
        linkSiteWeb.Values.Text = "http://"
        ' 
        ' txtServeurVocal
        ' 
        txtServeurVocal.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        txtServeurVocal.DataBindings.Add(New Binding("Text", dBindEquarrisseur, "NumeroServeurVocal", True))
        txtServeurVocal.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtServeurVocal.LabelText = "Serveur Vocal"
        txtServeurVocal.Location = New Point(6, 28)
        txtServeurVocal.MaxLength = 255
        txtServeurVocal.Name = "txtServeurVocal"
        txtServeurVocal.ReadOnly = True
        txtServeurVocal.Size = New Size(187, 22)
        txtServeurVocal.TabIndex = 9
        txtServeurVocal.TextAlign = HorizontalAlignment.Center
        txtServeurVocal.TextBackColor = Color.Empty
        ' 
        ' txtNomResponsable
        ' 
        txtNomResponsable.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        txtNomResponsable.DataBindings.Add(New Binding("Text", dBindEquarrisseur, "NomResponsable", True))
        txtNomResponsable.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtNomResponsable.LabelText = "Nom"
        txtNomResponsable.Location = New Point(3, 161)
        txtNomResponsable.MaxLength = 255
        txtNomResponsable.Name = "txtNomResponsable"
        txtNomResponsable.ReadOnly = True
        txtNomResponsable.Size = New Size(414, 22)
        txtNomResponsable.TabIndex = 7
        txtNomResponsable.TextBackColor = Color.Empty
        ' 
        ' txtAssistance
        ' 
        txtAssistance.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Opaque
        txtAssistance.DataBindings.Add(New Binding("Text", dBindEquarrisseur, "NumeroAssistance", True))
        txtAssistance.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtAssistance.LabelText = "Numéro assistance"
        txtAssistance.Location = New Point(196, 28)
        txtAssistance.MaxLength = 20
        txtAssistance.Name = "txtAssistance"
        txtAssistance.ReadOnly = True
        txtAssistance.Size = New Size(221, 22)
        txtAssistance.TabIndex = 10
        txtAssistance.TextAlign = HorizontalAlignment.Center
        txtAssistance.TextBackColor = Color.Empty
        ' 
        ' lblSiteWeb
        ' 
        lblSiteWeb.Location = New Point(3, 53)
        lblSiteWeb.Name = "lblSiteWeb"
        lblSiteWeb.Size = New Size(59, 20)
        lblSiteWeb.TabIndex = 12
        lblSiteWeb.Values.Text = "Site Web"
        ' 
        ' KryptonLabel2
        ' 
        KryptonLabel2.LabelStyle = Krypton.Toolkit.LabelStyle.ItalicControl
        KryptonLabel2.Location = New Point(3, 3)
        KryptonLabel2.Name = "KryptonLabel2"
        KryptonLabel2.Size = New Size(343, 29)
        KryptonLabel2.TabIndex = 5
        KryptonLabel2.Values.Text = "Informations relatives à l'équarrisseur"
        ' 
        ' KryptonGroup2
        ' 
        KryptonGroup2.Location = New Point(0, 176)
        KryptonGroup2.Name = "KryptonGroup2"
        ' 
        ' KryptonGroup2.Panel
        ' 
        KryptonGroup2.Panel.Controls.Add(pic_Sifdda)
        KryptonGroup2.Panel.Controls.Add(pic_Atemax)
        KryptonGroup2.Panel.Controls.Add(KryptonLabel1)
        KryptonGroup2.Size = New Size(305, 135)
        KryptonGroup2.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        KryptonGroup2.StateCommon.Border.Rounding = 7F
        KryptonGroup2.TabIndex = 13
        ' 
        ' pic_Sifdda
        ' 
        pic_Sifdda.BackColor = Color.Transparent
        pic_Sifdda.Image = CType(resources.GetObject("pic_Sifdda.Image"), Image)
        pic_Sifdda.Location = New Point(36, 35)
        pic_Sifdda.Name = "pic_Sifdda"
        pic_Sifdda.Size = New Size(215, 73)
        pic_Sifdda.SizeMode = PictureBoxSizeMode.Zoom
        pic_Sifdda.TabIndex = 15
        pic_Sifdda.TabStop = False
        ' 
        ' pic_Atemax
        ' 
        pic_Atemax.BackColor = Color.Transparent
        pic_Atemax.Image = CType(resources.GetObject("pic_Atemax.Image"), Image)
        pic_Atemax.Location = New Point(37, 33)
        pic_Atemax.Name = "pic_Atemax"
        pic_Atemax.Size = New Size(214, 75)
        pic_Atemax.SizeMode = PictureBoxSizeMode.Zoom
        pic_Atemax.TabIndex = 14
        pic_Atemax.TabStop = False
        ' 
        ' KryptonLabel1
        ' 
        KryptonLabel1.LabelStyle = Krypton.Toolkit.LabelStyle.ItalicControl
        KryptonLabel1.Location = New Point(3, 3)
        KryptonLabel1.Name = "KryptonLabel1"
        KryptonLabel1.Size = New Size(120, 29)
        KryptonLabel1.TabIndex = 1
        KryptonLabel1.Values.Text = "Equarrisseur"
        ' 
        ' ConsultEqua
        ' 
        AutoScaleDimensions = New SizeF(6F, 14F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(747, 523)
        Controls.Add(KryptonGroup2)
        Controls.Add(KryptonGroup1)
        Controls.Add(CheptelSelect)
        Controls.Add(Btn_Fermer)
        Controls.Add(PictureBox1)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MaximizeBox = False
        MinimizeBox = False
        MinimumSize = New Size(398, 331)
        Name = "ConsultEqua"
        ShowSizeGrip = False
        ShowStatusStrip = True
        StartPosition = FormStartPosition.CenterParent
        Text = "EDE - Consultation équarissage"
        Controls.SetChildIndex(PictureBox1, 0)
        Controls.SetChildIndex(Btn_Fermer, 0)
        Controls.SetChildIndex(CheptelSelect, 0)
        Controls.SetChildIndex(KryptonGroup1, 0)
        Controls.SetChildIndex(KryptonGroup2, 0)
        CType(CheptelSelect, ComponentModel.ISupportInitialize).EndInit()
        CType(PictureBox1, ComponentModel.ISupportInitialize).EndInit()
        CType(KryptonGroup1.Panel, ComponentModel.ISupportInitialize).EndInit()
        KryptonGroup1.Panel.ResumeLayout(False)
        KryptonGroup1.Panel.PerformLayout()
        CType(KryptonGroup1, ComponentModel.ISupportInitialize).EndInit()
        panInfoEquarrisseur.ResumeLayout(False)
        panInfoEquarrisseur.PerformLayout()
        CType(LabeledTextBox1, ComponentModel.ISupportInitialize).EndInit()
        CType(dBindEquarrisseur, ComponentModel.ISupportInitialize).EndInit()
        CType(txtNomEquarrisseur, ComponentModel.ISupportInitialize).EndInit()
        CType(txtNumExploitation, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTelResponsable, ComponentModel.ISupportInitialize).EndInit()
        CType(txtServeurVocal, ComponentModel.ISupportInitialize).EndInit()
        CType(txtNomResponsable, ComponentModel.ISupportInitialize).EndInit()
        CType(txtAssistance, ComponentModel.ISupportInitialize).EndInit()
        CType(KryptonGroup2.Panel, ComponentModel.ISupportInitialize).EndInit()
        KryptonGroup2.Panel.ResumeLayout(False)
        KryptonGroup2.Panel.PerformLayout()
        CType(KryptonGroup2, ComponentModel.ISupportInitialize).EndInit()
        CType(pic_Sifdda, ComponentModel.ISupportInitialize).EndInit()
        CType(pic_Atemax, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Private WithEvents Btn_Fermer As Krypton.Toolkit.KryptonButton

    Private WithEvents CheptelSelect As Lordaren.Winforms.KryptonToolkit.Controls.ExtendedTiersSelector

    Private WithEvents PictureBox1 As PictureBox

    Private WithEvents dBindEquarrisseur As BindingSource

    Private WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup

    Private WithEvents KryptonGroup2 As Krypton.Toolkit.KryptonGroup

    Private WithEvents KryptonLabel2 As Krypton.Toolkit.KryptonLabel

    Private WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel

    Private WithEvents pic_Sifdda As PictureBox

    Private WithEvents pic_Atemax As PictureBox

    Private WithEvents txtAssistance As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox

    Private WithEvents txtServeurVocal As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox

    Private WithEvents txtTelResponsable As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox

    Private WithEvents txtNomResponsable As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox

    Private WithEvents txtNomEquarrisseur As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox

    Private WithEvents txtNumExploitation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox

    Private WithEvents linkMailResponsable As Krypton.Toolkit.KryptonLinkLabel

    Private WithEvents lblMailResponsable As Krypton.Toolkit.KryptonLabel

    Private WithEvents lblSiteWeb As Krypton.Toolkit.KryptonLabel

    Private WithEvents KryptonLabel4 As Krypton.Toolkit.KryptonLabel

    Private WithEvents linkSiteWeb As Krypton.Toolkit.KryptonLinkLabel

    Private WithEvents panInfoEquarrisseur As Panel

    Private WithEvents LabeledTextBox1 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
End Class
End Namespace
