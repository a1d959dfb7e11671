Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Krypton.Toolkit

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
#Region " Ctor & définition "
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class ValideArticlesFacultatifs
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ValideArticlesFacultatifs))
        Dim style_AlternatingRows As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim style_LibNumOrdre As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim style_NumTiers As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim style_TotalTtcObligatoire As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim style_RajoutTtc As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim style_TotalTTC As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.KryptonLabel3 = New Krypton.Toolkit.KryptonLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New Krypton.Toolkit.KryptonLabel()
        Me.Label2 = New Krypton.Toolkit.KryptonLabel()
        Me.Label1 = New Krypton.Toolkit.KryptonLabel()
        Me.ctlAnnee = New GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector()
        Me.ctlOrganisme = New Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector()
        Me.Btn_ChangerMode = New Krypton.Toolkit.KryptonButton()
        Me.Btn_ValiderMode = New Krypton.Toolkit.KryptonButton()
        Me.Btn_Fermer = New Krypton.Toolkit.KryptonButton()
        Me.dGrid_Cotisations = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.LibNumOrdre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumTiers = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalTtcObligatoire = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.RajoutTtc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalTTC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NomDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Commune = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dBindCotisations = New System.Windows.Forms.BindingSource(Me.components)
        Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        Me.ck_ModeOterFacultatifs = New Krypton.Toolkit.KryptonRadioButton()
        Me.ck_ModeAjouterFacultatifs = New Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonBorderEdge2 = New Krypton.Toolkit.KryptonBorderEdge()
        Me.KryptonLabel4 = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonBorderEdge1 = New Krypton.Toolkit.KryptonBorderEdge()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.cmbTypeCotisation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.txtLectureCodeBarre = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.cmbEspece = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonGroup2 = New Krypton.Toolkit.KryptonGroup()
        Me.btnTraiterTout = New Krypton.Toolkit.KryptonButton()
        Me.KryptonLabel2 = New Krypton.Toolkit.KryptonLabel()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlOrganisme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dGrid_Cotisations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindCotisations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup1.Panel.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTypeCotisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLectureCodeBarre, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEspece, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup2.Panel.SuspendLayout()
        Me.SuspendLayout()
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonLabel3.Location = New System.Drawing.Point(424, 82)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(102, 20)
        Me.KryptonLabel3.TabIndex = 9
        Me.KryptonLabel3.Values.Text = "Mode par défaut"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(6, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(51, 48)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(63, 55)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(575, 20)
        Me.Label4.TabIndex = 3
        Me.Label4.Values.Text = "3 - Pour ôter la prestation facultative d'une cotisation, double-cliquez à nouveau" &
    " sur la ligne du tableau."
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(63, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(608, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Values.Text = "2 - Pour ajouter les prestations facultatives à une cotisation, double-cliquez sur" &
    " la ligne du tableau ci-dessous."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(63, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(382, 20)
        Me.Label1.TabIndex = 1
        Me.Label1.Values.Text = "1 - Validez ci-dessus le type de cotisation que vous souhaitez traiter."
        '
        'ctlAnnee
        '
        Me.ctlAnnee.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlAnnee.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.ctlAnnee.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlAnnee.Location = New System.Drawing.Point(231, 32)
        Me.ctlAnnee.Name = "ctlAnnee"
        Me.ctlAnnee.Size = New System.Drawing.Size(178, 22)
        Me.ctlAnnee.TabIndex = 2
        Me.ctlAnnee.Titre = "Cotisation de l'année"
        '
        'ctlOrganisme
        '
        Me.ctlOrganisme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlOrganisme.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.ctlOrganisme.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlOrganisme.LoadMode = Lordaren.Winforms.KryptonToolkit.Controls.CtlOrganismeLoadMode.CBDEtOGDS
        Me.ctlOrganisme.Location = New System.Drawing.Point(2, 32)
        Me.ctlOrganisme.Name = "ctlOrganisme"
        Me.ctlOrganisme.Size = New System.Drawing.Size(229, 22)
        Me.ctlOrganisme.TabIndex = 1
        '
        'Btn_ChangerMode
        '
        Me.Btn_ChangerMode.Location = New System.Drawing.Point(170, 90)
        Me.Btn_ChangerMode.Name = "Btn_ChangerMode"
        Me.Btn_ChangerMode.Size = New System.Drawing.Size(201, 26)
        Me.Btn_ChangerMode.TabIndex = 6
        Me.Btn_ChangerMode.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_ChangerMode.Values.Image = CType(resources.GetObject("Btn_ChangerMode.Values.Image"), System.Drawing.Image)
        Me.Btn_ChangerMode.Values.Text = "Changer de mode de validation"
        '
        'Btn_ValiderMode
        '
        Me.Btn_ValiderMode.Location = New System.Drawing.Point(29, 90)
        Me.Btn_ValiderMode.Name = "Btn_ValiderMode"
        Me.Btn_ValiderMode.Size = New System.Drawing.Size(135, 26)
        Me.Btn_ValiderMode.TabIndex = 5
        Me.Btn_ValiderMode.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_ValiderMode.Values.Image = CType(resources.GetObject("Btn_ValiderMode.Values.Image"), System.Drawing.Image)
        Me.Btn_ValiderMode.Values.Text = "Valider ce mode"
        '
        'Btn_Fermer
        '
        Me.Btn_Fermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Fermer.Location = New System.Drawing.Point(715, 23)
        Me.Btn_Fermer.Name = "Btn_Fermer"
        Me.Btn_Fermer.Size = New System.Drawing.Size(105, 26)
        Me.Btn_Fermer.TabIndex = 12
        Me.Btn_Fermer.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"), System.Drawing.Image)
        Me.Btn_Fermer.Values.Text = "Fermer"
        '
        'dGrid_Cotisations
        '
        Me.dGrid_Cotisations.AllowUserToAddRows = False
        Me.dGrid_Cotisations.AllowUserToDeleteRows = False
        Me.dGrid_Cotisations.AllowUserToResizeRows = False
        style_AlternatingRows.BackColor = System.Drawing.Color.White
        style_AlternatingRows.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
        style_AlternatingRows.SelectionForeColor = System.Drawing.Color.White
        Me.dGrid_Cotisations.AlternatingRowsDefaultCellStyle = style_AlternatingRows
        Me.dGrid_Cotisations.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dGrid_Cotisations.AutoGenerateColumns = False
        Me.dGrid_Cotisations.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGrid_Cotisations.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LibNumOrdre, Me.NumTiers, Me.TotalTtcObligatoire, Me.RajoutTtc, Me.TotalTTC, Me.NomDataGridViewTextBoxColumn, Me.Commune})
        Me.dGrid_Cotisations.DataSource = Me.dBindCotisations
        Me.dGrid_Cotisations.DisableContextMenu = False
        Me.dGrid_Cotisations.DisableTopLeftMenu = False
        Me.dGrid_Cotisations.Location = New System.Drawing.Point(1, 77)
        Me.dGrid_Cotisations.MultiSelect = False
        Me.dGrid_Cotisations.Name = "dGrid_Cotisations"
        Me.dGrid_Cotisations.ReadOnly = True
        Me.dGrid_Cotisations.RowHeadersWidth = 20
        Me.dGrid_Cotisations.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dGrid_Cotisations.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGrid_Cotisations.Size = New System.Drawing.Size(819, 276)
        Me.dGrid_Cotisations.TabIndex = 4
        '
        'LibNumOrdre
        '
        Me.LibNumOrdre.DataPropertyName = "FactureLibelleNumeroOrdre"
        style_LibNumOrdre.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.LibNumOrdre.DefaultCellStyle = style_LibNumOrdre
        Me.LibNumOrdre.Frozen = True
        Me.LibNumOrdre.HeaderText = "N° ordre"
        Me.LibNumOrdre.Name = "LibNumOrdre"
        Me.LibNumOrdre.ReadOnly = True
        Me.LibNumOrdre.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LibNumOrdre.ToolTipText = "N° d'ordre de la facture"
        Me.LibNumOrdre.Width = 70
        '
        'NumTiers
        '
        Me.NumTiers.DataPropertyName = "IdentifiantTiers"
        style_NumTiers.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.NumTiers.DefaultCellStyle = style_NumTiers
        Me.NumTiers.FillWeight = 80.0!
        Me.NumTiers.Frozen = True
        Me.NumTiers.HeaderText = "N° Tiers"
        Me.NumTiers.Name = "NumTiers"
        Me.NumTiers.ReadOnly = True
        Me.NumTiers.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NumTiers.Width = 80
        '
        'TotalTtcObligatoire
        '
        Me.TotalTtcObligatoire.DataPropertyName = "TotalTtcSansFacultatif"
        style_TotalTtcObligatoire.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        style_TotalTtcObligatoire.Format = "C2"
        Me.TotalTtcObligatoire.DefaultCellStyle = style_TotalTtcObligatoire
        Me.TotalTtcObligatoire.HeaderText = "Total TTC obl."
        Me.TotalTtcObligatoire.Name = "TotalTtcObligatoire"
        Me.TotalTtcObligatoire.ReadOnly = True
        Me.TotalTtcObligatoire.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TotalTtcObligatoire.ToolTipText = "Total TTC obligatoire"
        '
        'RajoutTtc
        '
        Me.RajoutTtc.DataPropertyName = "LibelleAjoutTtcFacultatif"
        style_RajoutTtc.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        style_RajoutTtc.Format = "C2"
        Me.RajoutTtc.DefaultCellStyle = style_RajoutTtc
        Me.RajoutTtc.FillWeight = 80.0!
        Me.RajoutTtc.HeaderText = "Rajout TTC"
        Me.RajoutTtc.Name = "RajoutTtc"
        Me.RajoutTtc.ReadOnly = True
        Me.RajoutTtc.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.RajoutTtc.ToolTipText = "Montant facultatif rajouté"
        Me.RajoutTtc.Width = 80
        '
        'TotalTTC
        '
        Me.TotalTTC.DataPropertyName = "TotalTtc"
        style_TotalTTC.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        style_TotalTTC.Format = "C2"
        Me.TotalTTC.DefaultCellStyle = style_TotalTTC
        Me.TotalTTC.HeaderText = "Total TTC payé"
        Me.TotalTTC.Name = "TotalTTC"
        Me.TotalTTC.ReadOnly = True
        Me.TotalTTC.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'NomDataGridViewTextBoxColumn
        '
        Me.NomDataGridViewTextBoxColumn.DataPropertyName = "FactureDestinataire1"
        Me.NomDataGridViewTextBoxColumn.FillWeight = 200.0!
        Me.NomDataGridViewTextBoxColumn.HeaderText = "Nom"
        Me.NomDataGridViewTextBoxColumn.Name = "NomDataGridViewTextBoxColumn"
        Me.NomDataGridViewTextBoxColumn.ReadOnly = True
        Me.NomDataGridViewTextBoxColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NomDataGridViewTextBoxColumn.Width = 200
        '
        'Commune
        '
        Me.Commune.DataPropertyName = "FactureCommune"
        Me.Commune.FillWeight = 150.0!
        Me.Commune.HeaderText = "Commune"
        Me.Commune.Name = "Commune"
        Me.Commune.ReadOnly = True
        Me.Commune.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Commune.Width = 150
        '
        'dBindCotisations
        '
        Me.dBindCotisations.AllowNew = False
        Me.dBindCotisations.DataSource = GetType(Lordaren.Facturation.Objets.CotisationForValidationFacultatif)
        '
        'KryptonGroup1
        '
        Me.KryptonGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup1.Location = New System.Drawing.Point(5, 10)
        Me.KryptonGroup1.Name = "KryptonGroup1"
        '
        'KryptonGroup1.Panel
        '
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonLabel3)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ck_ModeOterFacultatifs)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ck_ModeAjouterFacultatifs)
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonBorderEdge2)
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonLabel4)
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonBorderEdge1)
        Me.KryptonGroup1.Panel.Controls.Add(Me.PictureBox2)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Btn_ChangerMode)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbTypeCotisation)
        Me.KryptonGroup1.Panel.Controls.Add(Me.txtLectureCodeBarre)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Btn_ValiderMode)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbEspece)
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlAnnee)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlOrganisme)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Btn_Fermer)
        Me.KryptonGroup1.Size = New System.Drawing.Size(829, 132)
        Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup1.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup1.TabIndex = 0
        '
        'ck_ModeOterFacultatifs
        '
        Me.ck_ModeOterFacultatifs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ck_ModeOterFacultatifs.Location = New System.Drawing.Point(532, 71)
        Me.ck_ModeOterFacultatifs.Name = "ck_ModeOterFacultatifs"
        Me.ck_ModeOterFacultatifs.Size = New System.Drawing.Size(162, 20)
        Me.ck_ModeOterFacultatifs.TabIndex = 10
        Me.ck_ModeOterFacultatifs.Values.Text = "Oter les articles facultatifs"
        '
        'ck_ModeAjouterFacultatifs
        '
        Me.ck_ModeAjouterFacultatifs.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ck_ModeAjouterFacultatifs.Checked = True
        Me.ck_ModeAjouterFacultatifs.Location = New System.Drawing.Point(530, 93)
        Me.ck_ModeAjouterFacultatifs.Name = "ck_ModeAjouterFacultatifs"
        Me.ck_ModeAjouterFacultatifs.Size = New System.Drawing.Size(178, 20)
        Me.ck_ModeAjouterFacultatifs.TabIndex = 11
        Me.ck_ModeAjouterFacultatifs.Values.Text = "Ajouter les articles facultatifs"
        '
        'KryptonBorderEdge2
        '
        Me.KryptonBorderEdge2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonBorderEdge2.Location = New System.Drawing.Point(708, 33)
        Me.KryptonBorderEdge2.Name = "KryptonBorderEdge2"
        Me.KryptonBorderEdge2.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.KryptonBorderEdge2.Size = New System.Drawing.Size(1, 80)
        Me.KryptonBorderEdge2.Text = "KryptonBorderEdge2"
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonLabel4.Location = New System.Drawing.Point(441, 27)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(114, 20)
        Me.KryptonLabel4.TabIndex = 7
        Me.KryptonLabel4.Values.Text = "Lecture code-barre"
        '
        'KryptonBorderEdge1
        '
        Me.KryptonBorderEdge1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonBorderEdge1.Location = New System.Drawing.Point(419, 33)
        Me.KryptonBorderEdge1.Name = "KryptonBorderEdge1"
        Me.KryptonBorderEdge1.Orientation = System.Windows.Forms.Orientation.Vertical
        Me.KryptonBorderEdge1.Size = New System.Drawing.Size(1, 80)
        Me.KryptonBorderEdge1.Text = "KryptonBorderEdge1"
        '
        'PictureBox2
        '
        Me.PictureBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(575, 14)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(82, 54)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 7
        Me.PictureBox2.TabStop = False
        '
        'cmbTypeCotisation
        '
        Me.cmbTypeCotisation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTypeCotisation.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbTypeCotisation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTypeCotisation.Location = New System.Drawing.Point(159, 59)
        Me.cmbTypeCotisation.Name = "cmbTypeCotisation"
        Me.cmbTypeCotisation.Size = New System.Drawing.Size(253, 22)
        Me.cmbTypeCotisation.TabIndex = 4
        Me.cmbTypeCotisation.Titre = "Type"
        '
        'txtLectureCodeBarre
        '
        Me.txtLectureCodeBarre.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLectureCodeBarre.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtLectureCodeBarre.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLectureCodeBarre.LabelText = "Lecture code-barres"
        Me.txtLectureCodeBarre.Location = New System.Drawing.Point(443, 49)
        Me.txtLectureCodeBarre.MaxLength = 22
        Me.txtLectureCodeBarre.Name = "txtLectureCodeBarre"
        Me.txtLectureCodeBarre.ShowLabel = False
        Me.txtLectureCodeBarre.Size = New System.Drawing.Size(120, 22)
        Me.txtLectureCodeBarre.TabIndex = 8
        Me.txtLectureCodeBarre.TextBackColor = System.Drawing.Color.Empty
        '
        'cmbEspece
        '
        Me.cmbEspece.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbEspece.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEspece.Location = New System.Drawing.Point(6, 59)
        Me.cmbEspece.Name = "cmbEspece"
        Me.cmbEspece.Size = New System.Drawing.Size(147, 22)
        Me.cmbEspece.TabIndex = 3
        Me.cmbEspece.Titre = "Espèce"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.LabelStyle = Krypton.Toolkit.LabelStyle.NormalPanel
        Me.KryptonLabel1.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(230, 29)
        Me.KryptonLabel1.TabIndex = 0
        Me.KryptonLabel1.Values.Text = "Paramètres de validation"
        '
        'KryptonGroup2
        '
        Me.KryptonGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup2.Location = New System.Drawing.Point(5, 148)
        Me.KryptonGroup2.Name = "KryptonGroup2"
        '
        'KryptonGroup2.Panel
        '
        Me.KryptonGroup2.Panel.Controls.Add(Me.btnTraiterTout)
        Me.KryptonGroup2.Panel.Controls.Add(Me.Label4)
        Me.KryptonGroup2.Panel.Controls.Add(Me.Label2)
        Me.KryptonGroup2.Panel.Controls.Add(Me.KryptonLabel2)
        Me.KryptonGroup2.Panel.Controls.Add(Me.Label1)
        Me.KryptonGroup2.Panel.Controls.Add(Me.dGrid_Cotisations)
        Me.KryptonGroup2.Panel.Controls.Add(Me.PictureBox1)
        Me.KryptonGroup2.Size = New System.Drawing.Size(829, 362)
        Me.KryptonGroup2.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup2.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup2.TabIndex = 1
        '
        'btnTraiterTout
        '
        Me.btnTraiterTout.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTraiterTout.Location = New System.Drawing.Point(498, 3)
        Me.btnTraiterTout.Name = "btnTraiterTout"
        Me.btnTraiterTout.Size = New System.Drawing.Size(322, 26)
        Me.btnTraiterTout.TabIndex = 5
        Me.btnTraiterTout.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnTraiterTout.Values.Image = CType(resources.GetObject("btnTraiterTout.Values.Image"), System.Drawing.Image)
        Me.btnTraiterTout.Values.Text = "Traiter toutes les cotisations avec le mode sélectionné"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.LabelStyle = Krypton.Toolkit.LabelStyle.NormalPanel
        Me.KryptonLabel2.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(187, 29)
        Me.KryptonLabel2.TabIndex = 0
        Me.KryptonLabel2.Values.Text = "Liste des cotisations"
        '
        'ValideArticlesFacultatifs
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 535)
        Me.Controls.Add(Me.KryptonGroup2)
        Me.Controls.Add(Me.KryptonGroup1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(796, 574)
        Me.Name = "ValideArticlesFacultatifs"
        Me.ShowStatusStrip = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Facturation - Validation des prestations facultatives d'une cotisation"
        Me.Controls.SetChildIndex(Me.KryptonGroup1, 0)
        Me.Controls.SetChildIndex(Me.KryptonGroup2, 0)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlOrganisme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGrid_Cotisations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindCotisations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup1.Panel.ResumeLayout(False)
        Me.KryptonGroup1.Panel.PerformLayout()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTypeCotisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLectureCodeBarre, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEspece, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup2.Panel.ResumeLayout(False)
        Me.KryptonGroup2.Panel.PerformLayout()
        CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Btn_Fermer As KryptonButton
    Private WithEvents dBindCotisations As BindingSource
    Private WithEvents dGrid_Cotisations As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents Btn_ValiderMode As KryptonButton
    Private WithEvents Btn_ChangerMode As KryptonButton
    Private WithEvents ctlOrganisme As Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector
    Private WithEvents ctlAnnee As GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector
    Private WithEvents KryptonGroup1 As KryptonGroup
    Private WithEvents KryptonLabel1 As KryptonLabel
    Private WithEvents KryptonGroup2 As KryptonGroup
    Private WithEvents KryptonLabel2 As KryptonLabel
    Private WithEvents txtLectureCodeBarre As LabeledTextBox
    Private WithEvents PictureBox2 As PictureBox
    Private WithEvents cmbTypeCotisation As LabeledComboBox
    Private WithEvents cmbEspece As LabeledComboBox
    Private WithEvents KryptonBorderEdge2 As KryptonBorderEdge
    Private WithEvents KryptonLabel4 As KryptonLabel
    Private WithEvents KryptonBorderEdge1 As KryptonBorderEdge
    Private WithEvents LibNumOrdre As DataGridViewTextBoxColumn
    Private WithEvents NumTiers As DataGridViewTextBoxColumn
    Private WithEvents TotalTtcObligatoire As DataGridViewTextBoxColumn
    Private WithEvents RajoutTtc As DataGridViewTextBoxColumn
    Private WithEvents TotalTTC As DataGridViewTextBoxColumn
    Private WithEvents NomDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents Commune As DataGridViewTextBoxColumn
    Private WithEvents ck_ModeOterFacultatifs As KryptonRadioButton
    Private WithEvents ck_ModeAjouterFacultatifs As KryptonRadioButton
    Private WithEvents Label4 As KryptonLabel
    Private WithEvents Label2 As KryptonLabel
    Private WithEvents Label1 As KryptonLabel
    Private WithEvents PictureBox1 As PictureBox
    Private WithEvents KryptonLabel3 As KryptonLabel
    Private WithEvents btnTraiterTout As KryptonButton
End Class
#End Region
End Namespace
