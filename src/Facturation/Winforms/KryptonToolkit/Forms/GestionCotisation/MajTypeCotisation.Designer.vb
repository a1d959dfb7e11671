Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class MajTypeCotisation
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing AndAlso _TypeCotisation IsNot Nothing Then

            RemoveHandler _TypeCotisation.DataStateChanged, AddressOf _TypeCotisation_DataStateChanged

        End If

        If disposing AndAlso components IsNot Nothing Then

            components.Dispose()

        End If

        MyBase.Dispose(disposing)

    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la proc�dure suivante est requise par le Concepteur Windows Form
    'Elle peut �tre modifi�e� l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas � l'aide de l'�diteur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MajTypeCotisation))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnFermer = New Krypton.Toolkit.KryptonButton()
        Me.hgrArticles = New Krypton.Toolkit.KryptonHeaderGroup()
        Me.dgwArticles = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.CodeModeDecompte = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.dBindModeDecompte = New System.Windows.Forms.BindingSource(Me.components)
        Me.CodeTarifArticle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.dBindTarifs = New System.Windows.Forms.BindingSource(Me.components)
        Me.TarifMontantHT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.QuantiteFixe = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewDecimalTextBoxColumn()
        Me.Facultatif = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.col_Facultatif_ActiveDefaut = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dBindTypeCotisArticle = New System.Windows.Forms.BindingSource(Me.components)
        Me.dBindTypeCotisation = New System.Windows.Forms.BindingSource(Me.components)
        Me.Btn_Enregistrer = New Krypton.Toolkit.KryptonButton()
        Me.Btn_Annuler = New Krypton.Toolkit.KryptonButton()
        Me.hgrGeneral = New Krypton.Toolkit.KryptonHeaderGroup()
        Me.LabeledTextBox1 = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtTitreArticleFacultatif = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.ck_AvecArticleFacultatif = New Krypton.Toolkit.KryptonCheckBox()
        Me.cmbSousType = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.cmbModeSelection = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.cmbDepartement = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.cmbPrestation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.txtCampagne = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtOrganisme = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtLibelle = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtEspece = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.Pan_AvertModifInterdite = New Krypton.Toolkit.KryptonPanel()
        Me.PicBox_Avertissement = New System.Windows.Forms.PictureBox()
        Me.Lbl_Avertissement = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel3 = New Krypton.Toolkit.KryptonLabel()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.panBovins = New System.Windows.Forms.Panel()
        Me.ckAvecVeauxCPB = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckAvecFacturationR2Conv = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckAvecFacturationR2 = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckAvecFacturationN98 = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckAvecFacturationBouclesNaisBovin = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckAvecFactMouvements = New Krypton.Toolkit.KryptonCheckBox()
        Me.ck_NbBovinsArrondi = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckAvecFacturationN10 = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckAvecFacturationR2Elec = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckAvecCotisationCPB = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckAvecForfaitNotifElec = New Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonLabel2 = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
        Me.txtFranchiseN98 = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.chkRemiseN98 = New Krypton.Toolkit.KryptonCheckBox()
        Me.txtRemiseElect = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbBovinMax = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.txtNbBovinMin = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.chkAvecRemiseElect = New Krypton.Toolkit.KryptonCheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.panOvinsCaprins = New System.Windows.Forms.Panel()
        Me.ckAvecDocCircOC = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckForfaitNotifElecOC = New Krypton.Toolkit.KryptonCheckBox()
        Me.chkOnlyActifsDateJour = New Krypton.Toolkit.KryptonCheckBox()
        Me.dtRechActifsOC = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.panVolailles = New System.Windows.Forms.Panel()
        Me.dGridDetailsCoupDurVolailles = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.dBindTypeVolaille = New System.Windows.Forms.BindingSource(Me.components)
        Me.dBindDetailsCoupDurVolailles = New System.Windows.Forms.BindingSource(Me.components)
        Me.ckCaisseCoupDurVolailles = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckUseDtMiseFact = New Krypton.Toolkit.KryptonCheckBox()
        Me.txtDtCreationForcee = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.ckForceDateCreation = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckDetailVolailles = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckForfElevVolailles = New Krypton.Toolkit.KryptonCheckBox()
        CType(Me.hgrArticles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hgrArticles.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hgrArticles.Panel.SuspendLayout()
        CType(Me.dgwArticles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindModeDecompte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindTarifs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindTypeCotisArticle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindTypeCotisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hgrGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hgrGeneral.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hgrGeneral.Panel.SuspendLayout()
        CType(Me.LabeledTextBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTitreArticleFacultatif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSousType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbModeSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbDepartement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbPrestation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCampagne, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtOrganisme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLibelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEspece, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Pan_AvertModifInterdite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Pan_AvertModifInterdite.SuspendLayout()
        CType(Me.PicBox_Avertissement, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.panBovins.SuspendLayout()
        CType(Me.txtFranchiseN98, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtRemiseElect, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNbBovinMax, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNbBovinMin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.panOvinsCaprins.SuspendLayout()
        CType(Me.dtRechActifsOC, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage3.SuspendLayout()
        Me.panVolailles.SuspendLayout()
        CType(Me.dGridDetailsCoupDurVolailles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindTypeVolaille, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindDetailsCoupDurVolailles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDtCreationForcee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnFermer
        '
        Me.btnFermer.Location = New System.Drawing.Point(699, 538)
        Me.btnFermer.Name = "btnFermer"
        Me.btnFermer.Size = New System.Drawing.Size(71, 25)
        Me.btnFermer.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.btnFermer.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnFermer.TabIndex = 3
        Me.btnFermer.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnFermer.Values.Image = CType(resources.GetObject("btnFermer.Values.Image"), System.Drawing.Image)
        Me.btnFermer.Values.Text = "Fermer"
        '
        'hgrArticles
        '
        Me.hgrArticles.Location = New System.Drawing.Point(3, 375)
        Me.hgrArticles.Name = "hgrArticles"
        '
        'hgrArticles.Panel
        '
        Me.hgrArticles.Panel.Controls.Add(Me.dgwArticles)
        Me.hgrArticles.Size = New System.Drawing.Size(767, 157)
        Me.hgrArticles.TabIndex = 1
        Me.hgrArticles.ValuesPrimary.Description = "Nb. articles : {0}"
        Me.hgrArticles.ValuesPrimary.Heading = "Liste des articles figurants dans ce type de cotisation"
        Me.hgrArticles.ValuesPrimary.Image = CType(resources.GetObject("hgrArticles.ValuesPrimary.Image"), System.Drawing.Image)
        Me.hgrArticles.ValuesSecondary.Heading = "Cliquez sur une ligne pour la modifier. Appuyez <Suppr> pour la supprimer. Ajoutez" &
    " une nouvelle ligne en utilisant la derni�re ligne."
        '
        'dgwArticles
        '
        Me.dgwArticles.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dgwArticles.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgwArticles.AutoGenerateColumns = False
        Me.dgwArticles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgwArticles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.CodeModeDecompte, Me.CodeTarifArticle, Me.TarifMontantHT, Me.QuantiteFixe, Me.Facultatif, Me.col_Facultatif_ActiveDefaut})
        Me.dgwArticles.DataSource = Me.dBindTypeCotisArticle
        Me.dgwArticles.DisableContextMenu = False
        Me.dgwArticles.DisableTopLeftMenu = False
        Me.dgwArticles.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgwArticles.Location = New System.Drawing.Point(0, 0)
        Me.dgwArticles.Name = "dgwArticles"
        Me.dgwArticles.RowHeadersWidth = 22
        Me.dgwArticles.Size = New System.Drawing.Size(765, 104)
        Me.dgwArticles.TabIndex = 0
        '
        'CodeModeDecompte
        '
        Me.CodeModeDecompte.DataPropertyName = "CodeModeDecompte"
        Me.CodeModeDecompte.DataSource = Me.dBindModeDecompte
        Me.CodeModeDecompte.DisplayMember = "Description"
        Me.CodeModeDecompte.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.CodeModeDecompte.DisplayStyleForCurrentCellOnly = True
        Me.CodeModeDecompte.HeaderText = "Mode de d�compte de la quantit�"
        Me.CodeModeDecompte.Name = "CodeModeDecompte"
        Me.CodeModeDecompte.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CodeModeDecompte.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.CodeModeDecompte.ValueMember = "Id"
        Me.CodeModeDecompte.Width = 250
        '
        'dBindModeDecompte
        '
        Me.dBindModeDecompte.AllowNew = False
        Me.dBindModeDecompte.DataSource = GetType(GallaTor.UI.Specialized.StringComboItem)
        '
        'CodeTarifArticle
        '
        Me.CodeTarifArticle.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.CodeTarifArticle.DataPropertyName = "CodeTarifArticle"
        Me.CodeTarifArticle.DataSource = Me.dBindTarifs
        Me.CodeTarifArticle.DisplayMember = "Description"
        Me.CodeTarifArticle.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.CodeTarifArticle.DisplayStyleForCurrentCellOnly = True
        Me.CodeTarifArticle.HeaderText = "Tarification � utiliser"
        Me.CodeTarifArticle.Name = "CodeTarifArticle"
        Me.CodeTarifArticle.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.CodeTarifArticle.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.CodeTarifArticle.ValueMember = "Id"
        '
        'dBindTarifs
        '
        Me.dBindTarifs.AllowNew = False
        Me.dBindTarifs.DataSource = GetType(GallaTor.UI.Specialized.IntegerComboItem)
        '
        'TarifMontantHT
        '
        Me.TarifMontantHT.DataPropertyName = "TarifMontantHT"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "C2"
        Me.TarifMontantHT.DefaultCellStyle = DataGridViewCellStyle2
        Me.TarifMontantHT.HeaderText = "P.U H.T"
        Me.TarifMontantHT.Name = "TarifMontantHT"
        Me.TarifMontantHT.Width = 80
        '
        'QuantiteFixe
        '
        Me.QuantiteFixe.DataPropertyName = "QuantiteFixe"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.QuantiteFixe.DefaultCellStyle = DataGridViewCellStyle3
        Me.QuantiteFixe.HeaderText = "Quantit� fixe"
        Me.QuantiteFixe.MaximumDecimales = 3
        Me.QuantiteFixe.MaximumValue = New Decimal(New Integer() {999999999, 0, 0, 196608})
        Me.QuantiteFixe.MaxLength = 10
        Me.QuantiteFixe.MinimumValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.QuantiteFixe.Name = "QuantiteFixe"
        Me.QuantiteFixe.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.QuantiteFixe.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'Facultatif
        '
        Me.Facultatif.DataPropertyName = "Facultatif"
        Me.Facultatif.HeaderText = "Facultatif"
        Me.Facultatif.Name = "Facultatif"
        Me.Facultatif.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Facultatif.Width = 60
        '
        'col_Facultatif_ActiveDefaut
        '
        Me.col_Facultatif_ActiveDefaut.DataPropertyName = "FacultatifActiveDefaut"
        Me.col_Facultatif_ActiveDefaut.HeaderText = "Active"
        Me.col_Facultatif_ActiveDefaut.Name = "col_Facultatif_ActiveDefaut"
        Me.col_Facultatif_ActiveDefaut.Width = 60
        '
        'dBindTypeCotisArticle
        '
        Me.dBindTypeCotisArticle.DataMember = "Articles"
        Me.dBindTypeCotisArticle.DataSource = Me.dBindTypeCotisation
        '
        'dBindTypeCotisation
        '
        Me.dBindTypeCotisation.DataSource = GetType(Global.Lordaren.Facturation.Objets.TypeCotisation)
        '
        'Btn_Enregistrer
        '
        Me.Btn_Enregistrer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Enregistrer.Location = New System.Drawing.Point(575, 3)
        Me.Btn_Enregistrer.Name = "Btn_Enregistrer"
        Me.Btn_Enregistrer.Size = New System.Drawing.Size(188, 25)
        Me.Btn_Enregistrer.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.Btn_Enregistrer.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.Btn_Enregistrer.TabIndex = 10
        Me.Btn_Enregistrer.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Enregistrer.Values.Image = CType(resources.GetObject("Btn_Enregistrer.Values.Image"), System.Drawing.Image)
        Me.Btn_Enregistrer.Values.Text = "Enregistrer les modifications"
        '
        'Btn_Annuler
        '
        Me.Btn_Annuler.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Annuler.Location = New System.Drawing.Point(576, 34)
        Me.Btn_Annuler.Name = "Btn_Annuler"
        Me.Btn_Annuler.Size = New System.Drawing.Size(188, 25)
        Me.Btn_Annuler.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.Btn_Annuler.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.Btn_Annuler.TabIndex = 11
        Me.Btn_Annuler.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Annuler.Values.Image = CType(resources.GetObject("Btn_Annuler.Values.Image"), System.Drawing.Image)
        Me.Btn_Annuler.Values.Text = "Annuler les modifications"
        '
        'hgrGeneral
        '
        Me.hgrGeneral.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hgrGeneral.HeaderVisibleSecondary = False
        Me.hgrGeneral.Location = New System.Drawing.Point(3, 86)
        Me.hgrGeneral.Name = "hgrGeneral"
        '
        'hgrGeneral.Panel
        '
        Me.hgrGeneral.Panel.Controls.Add(Me.LabeledTextBox1)
        Me.hgrGeneral.Panel.Controls.Add(Me.txtTitreArticleFacultatif)
        Me.hgrGeneral.Panel.Controls.Add(Me.ck_AvecArticleFacultatif)
        Me.hgrGeneral.Panel.Controls.Add(Me.cmbSousType)
        Me.hgrGeneral.Panel.Controls.Add(Me.cmbModeSelection)
        Me.hgrGeneral.Panel.Controls.Add(Me.cmbDepartement)
        Me.hgrGeneral.Panel.Controls.Add(Me.cmbPrestation)
        Me.hgrGeneral.Panel.Controls.Add(Me.txtCampagne)
        Me.hgrGeneral.Panel.Controls.Add(Me.Btn_Annuler)
        Me.hgrGeneral.Panel.Controls.Add(Me.Btn_Enregistrer)
        Me.hgrGeneral.Panel.Controls.Add(Me.txtOrganisme)
        Me.hgrGeneral.Panel.Controls.Add(Me.txtLibelle)
        Me.hgrGeneral.Panel.Controls.Add(Me.txtEspece)
        Me.hgrGeneral.Size = New System.Drawing.Size(769, 283)
        Me.hgrGeneral.TabIndex = 0
        Me.hgrGeneral.ValuesPrimary.Heading = "Caract�ristiques g�n�rales du type de cotisation"
        Me.hgrGeneral.ValuesPrimary.Image = CType(resources.GetObject("hgrGeneral.ValuesPrimary.Image"), System.Drawing.Image)
        '
        'LabeledTextBox1
        '
        Me.LabeledTextBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabeledTextBox1.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.LabeledTextBox1.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindTypeCotisation, "CodeOrganismePrestation", True))
        Me.LabeledTextBox1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabeledTextBox1.LabelText = "Org. Prest."
        Me.LabeledTextBox1.Location = New System.Drawing.Point(635, 65)
        Me.LabeledTextBox1.MaxLength = 32767
        Me.LabeledTextBox1.Name = "LabeledTextBox1"
        Me.LabeledTextBox1.Size = New System.Drawing.Size(129, 22)
        Me.LabeledTextBox1.TabIndex = 12
        Me.LabeledTextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.LabeledTextBox1.TextBackColor = System.Drawing.Color.Empty
        Me.LabeledTextBox1.TextEnabled = False
        '
        'txtTitreArticleFacultatif
        '
        Me.txtTitreArticleFacultatif.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTitreArticleFacultatif.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtTitreArticleFacultatif.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindTypeCotisation, "TitreArticleFacultatif", True))
        Me.txtTitreArticleFacultatif.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTitreArticleFacultatif.LabelText = "dont le titre du groupe pour la facture est"
        Me.txtTitreArticleFacultatif.Location = New System.Drawing.Point(140, 90)
        Me.txtTitreArticleFacultatif.MaxLength = 32767
        Me.txtTitreArticleFacultatif.Name = "txtTitreArticleFacultatif"
        Me.txtTitreArticleFacultatif.Size = New System.Drawing.Size(483, 22)
        Me.txtTitreArticleFacultatif.TabIndex = 9
        Me.txtTitreArticleFacultatif.TextBackColor = System.Drawing.Color.Empty
        '
        'ck_AvecArticleFacultatif
        '
        Me.ck_AvecArticleFacultatif.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecArticleFacultatif", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ck_AvecArticleFacultatif.Location = New System.Drawing.Point(5, 91)
        Me.ck_AvecArticleFacultatif.Name = "ck_AvecArticleFacultatif"
        Me.ck_AvecArticleFacultatif.Size = New System.Drawing.Size(147, 20)
        Me.ck_AvecArticleFacultatif.TabIndex = 8
        Me.ck_AvecArticleFacultatif.Values.Text = "Avec articles facultatifs"
        '
        'cmbSousType
        '
        Me.cmbSousType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSousType.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbSousType.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.dBindTypeCotisation, "CodeSousTypeCotisation", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbSousType.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSousType.Location = New System.Drawing.Point(332, 36)
        Me.cmbSousType.Name = "cmbSousType"
        Me.cmbSousType.Size = New System.Drawing.Size(237, 22)
        Me.cmbSousType.TabIndex = 5
        Me.cmbSousType.Titre = "Sous-type"
        '
        'cmbModeSelection
        '
        Me.cmbModeSelection.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbModeSelection.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.dBindTypeCotisation, "CodeModeSelection", True))
        Me.cmbModeSelection.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbModeSelection.Location = New System.Drawing.Point(3, 36)
        Me.cmbModeSelection.Name = "cmbModeSelection"
        Me.cmbModeSelection.Size = New System.Drawing.Size(323, 22)
        Me.cmbModeSelection.TabIndex = 4
        Me.cmbModeSelection.Titre = "Mode s�lection"
        '
        'cmbDepartement
        '
        Me.cmbDepartement.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbDepartement.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbDepartement.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.dBindTypeCotisation, "CodeDepartementSelection", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbDepartement.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbDepartement.Location = New System.Drawing.Point(408, 5)
        Me.cmbDepartement.Name = "cmbDepartement"
        Me.cmbDepartement.Size = New System.Drawing.Size(161, 22)
        Me.cmbDepartement.TabIndex = 3
        Me.cmbDepartement.Titre = "D�partement"
        '
        'cmbPrestation
        '
        Me.cmbPrestation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbPrestation.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbPrestation.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.dBindTypeCotisation, "CodePrestation", True))
        Me.cmbPrestation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbPrestation.Location = New System.Drawing.Point(334, 65)
        Me.cmbPrestation.Name = "cmbPrestation"
        Me.cmbPrestation.Size = New System.Drawing.Size(289, 22)
        Me.cmbPrestation.TabIndex = 7
        Me.cmbPrestation.Titre = "Prestation rattach�e"
        '
        'txtCampagne
        '
        Me.txtCampagne.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtCampagne.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindTypeCotisation, "LibelleCampagne", True))
        Me.txtCampagne.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtCampagne.LabelText = "Campagne"
        Me.txtCampagne.Location = New System.Drawing.Point(156, 5)
        Me.txtCampagne.MaxLength = 32767
        Me.txtCampagne.Name = "txtCampagne"
        Me.txtCampagne.Size = New System.Drawing.Size(111, 22)
        Me.txtCampagne.TabIndex = 1
        Me.txtCampagne.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtCampagne.TextBackColor = System.Drawing.Color.Empty
        Me.txtCampagne.TextEnabled = False
        '
        'txtOrganisme
        '
        Me.txtOrganisme.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtOrganisme.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindTypeCotisation, "CodeOrganisme", True))
        Me.txtOrganisme.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtOrganisme.LabelText = "Organisme"
        Me.txtOrganisme.Location = New System.Drawing.Point(273, 5)
        Me.txtOrganisme.MaxLength = 32767
        Me.txtOrganisme.Name = "txtOrganisme"
        Me.txtOrganisme.Size = New System.Drawing.Size(129, 22)
        Me.txtOrganisme.TabIndex = 2
        Me.txtOrganisme.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtOrganisme.TextBackColor = System.Drawing.Color.Empty
        Me.txtOrganisme.TextEnabled = False
        '
        'txtLibelle
        '
        Me.txtLibelle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLibelle.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtLibelle.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindTypeCotisation, "Libelle", True))
        Me.txtLibelle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLibelle.LabelText = "Libell�"
        Me.txtLibelle.Location = New System.Drawing.Point(3, 65)
        Me.txtLibelle.MaxLength = 32767
        Me.txtLibelle.Name = "txtLibelle"
        Me.txtLibelle.Size = New System.Drawing.Size(325, 22)
        Me.txtLibelle.TabIndex = 6
        Me.txtLibelle.TextBackColor = System.Drawing.Color.Empty
        '
        'txtEspece
        '
        Me.txtEspece.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtEspece.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindTypeCotisation, "LibelleEspece", True))
        Me.txtEspece.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtEspece.LabelText = "Esp�ce"
        Me.txtEspece.Location = New System.Drawing.Point(3, 5)
        Me.txtEspece.MaxLength = 32767
        Me.txtEspece.Name = "txtEspece"
        Me.txtEspece.Size = New System.Drawing.Size(147, 22)
        Me.txtEspece.TabIndex = 0
        Me.txtEspece.TextBackColor = System.Drawing.Color.Empty
        Me.txtEspece.TextEnabled = False
        '
        'Pan_AvertModifInterdite
        '
        Me.Pan_AvertModifInterdite.Controls.Add(Me.PicBox_Avertissement)
        Me.Pan_AvertModifInterdite.Controls.Add(Me.Lbl_Avertissement)
        Me.Pan_AvertModifInterdite.Location = New System.Drawing.Point(3, 538)
        Me.Pan_AvertModifInterdite.Name = "Pan_AvertModifInterdite"
        Me.Pan_AvertModifInterdite.Size = New System.Drawing.Size(691, 24)
        Me.Pan_AvertModifInterdite.TabIndex = 2
        '
        'PicBox_Avertissement
        '
        Me.PicBox_Avertissement.BackColor = System.Drawing.Color.Transparent
        Me.PicBox_Avertissement.Image = CType(resources.GetObject("PicBox_Avertissement.Image"), System.Drawing.Image)
        Me.PicBox_Avertissement.Location = New System.Drawing.Point(0, 2)
        Me.PicBox_Avertissement.Name = "PicBox_Avertissement"
        Me.PicBox_Avertissement.Size = New System.Drawing.Size(22, 16)
        Me.PicBox_Avertissement.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PicBox_Avertissement.TabIndex = 1
        Me.PicBox_Avertissement.TabStop = False
        '
        'Lbl_Avertissement
        '
        Me.Lbl_Avertissement.Location = New System.Drawing.Point(28, 2)
        Me.Lbl_Avertissement.Name = "Lbl_Avertissement"
        Me.Lbl_Avertissement.Size = New System.Drawing.Size(552, 20)
        Me.Lbl_Avertissement.TabIndex = 0
        Me.Lbl_Avertissement.Values.Text = "ATTENTION : Cette cotisation n'est pas modifiable car vous ne disposez pas de dro" &
    "its de type <{0}>"
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.Location = New System.Drawing.Point(4, 597)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(352, 20)
        Me.KryptonLabel3.TabIndex = 4
        Me.KryptonLabel3.Values.Text = "-----  Taille fen�tre � l'execution 793 x 630 ----------------------"
        Me.KryptonLabel3.Visible = False
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(5, 620)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(767, 205)
        Me.TabControl1.TabIndex = 5
        Me.TabControl1.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.panBovins)
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(759, 178)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Bovins"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'panBovins
        '
        Me.panBovins.BackColor = System.Drawing.Color.Transparent
        Me.panBovins.Controls.Add(Me.ckAvecVeauxCPB)
        Me.panBovins.Controls.Add(Me.ckAvecFacturationR2Conv)
        Me.panBovins.Controls.Add(Me.ckAvecFacturationR2)
        Me.panBovins.Controls.Add(Me.ckAvecFacturationN98)
        Me.panBovins.Controls.Add(Me.ckAvecFacturationBouclesNaisBovin)
        Me.panBovins.Controls.Add(Me.ckAvecFactMouvements)
        Me.panBovins.Controls.Add(Me.ck_NbBovinsArrondi)
        Me.panBovins.Controls.Add(Me.ckAvecFacturationN10)
        Me.panBovins.Controls.Add(Me.ckAvecFacturationR2Elec)
        Me.panBovins.Controls.Add(Me.ckAvecCotisationCPB)
        Me.panBovins.Controls.Add(Me.ckAvecForfaitNotifElec)
        Me.panBovins.Controls.Add(Me.KryptonLabel2)
        Me.panBovins.Controls.Add(Me.KryptonLabel1)
        Me.panBovins.Controls.Add(Me.txtFranchiseN98)
        Me.panBovins.Controls.Add(Me.chkRemiseN98)
        Me.panBovins.Controls.Add(Me.txtRemiseElect)
        Me.panBovins.Controls.Add(Me.txtNbBovinMax)
        Me.panBovins.Controls.Add(Me.txtNbBovinMin)
        Me.panBovins.Controls.Add(Me.chkAvecRemiseElect)
        Me.panBovins.Location = New System.Drawing.Point(6, 6)
        Me.panBovins.Name = "panBovins"
        Me.panBovins.Size = New System.Drawing.Size(610, 126)
        Me.panBovins.TabIndex = 0
        '
        'ckAvecVeauxCPB
        '
        Me.ckAvecVeauxCPB.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecFactVeauxCPB", True))
        Me.ckAvecVeauxCPB.Location = New System.Drawing.Point(489, 5)
        Me.ckAvecVeauxCPB.Name = "ckAvecVeauxCPB"
        Me.ckAvecVeauxCPB.Size = New System.Drawing.Size(116, 20)
        Me.ckAvecVeauxCPB.TabIndex = 4
        Me.ckAvecVeauxCPB.Values.Text = "Avec Veaux C.P.B"
        '
        'ckAvecFacturationR2Conv
        '
        Me.ckAvecFacturationR2Conv.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecFactBouclesR2Conv", True))
        Me.ckAvecFacturationR2Conv.Location = New System.Drawing.Point(477, 103)
        Me.ckAvecFacturationR2Conv.Name = "ckAvecFacturationR2Conv"
        Me.ckAvecFacturationR2Conv.Size = New System.Drawing.Size(127, 20)
        Me.ckAvecFacturationR2Conv.TabIndex = 17
        Me.ckAvecFacturationR2Conv.Values.Text = "Avec fact. R2 Conv."
        '
        'ckAvecFacturationR2
        '
        Me.ckAvecFacturationR2.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecFactBouclesR2", True))
        Me.ckAvecFacturationR2.Location = New System.Drawing.Point(181, 103)
        Me.ckAvecFacturationR2.Name = "ckAvecFacturationR2"
        Me.ckAvecFacturationR2.Size = New System.Drawing.Size(174, 20)
        Me.ckAvecFacturationR2.TabIndex = 15
        Me.ckAvecFacturationR2.Values.Text = "Avec fact. R2 (Conv. + Elec.)"
        '
        'ckAvecFacturationN98
        '
        Me.ckAvecFacturationN98.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecFactBouclesN98", True))
        Me.ckAvecFacturationN98.Location = New System.Drawing.Point(476, 81)
        Me.ckAvecFacturationN98.Name = "ckAvecFacturationN98"
        Me.ckAvecFacturationN98.Size = New System.Drawing.Size(102, 20)
        Me.ckAvecFacturationN98.TabIndex = 13
        Me.ckAvecFacturationN98.Values.Text = "Avec fact. N98"
        '
        'ckAvecFacturationBouclesNaisBovin
        '
        Me.ckAvecFacturationBouclesNaisBovin.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecFactBouclesNaisBovin", True))
        Me.ckAvecFacturationBouclesNaisBovin.Location = New System.Drawing.Point(237, 81)
        Me.ckAvecFacturationBouclesNaisBovin.Name = "ckAvecFacturationBouclesNaisBovin"
        Me.ckAvecFacturationBouclesNaisBovin.Size = New System.Drawing.Size(139, 20)
        Me.ckAvecFacturationBouclesNaisBovin.TabIndex = 11
        Me.ckAvecFacturationBouclesNaisBovin.Values.Text = "Avec fact. N98 + N10"
        '
        'ckAvecFactMouvements
        '
        Me.ckAvecFactMouvements.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecFactMouvements", True))
        Me.ckAvecFactMouvements.Location = New System.Drawing.Point(5, 103)
        Me.ckAvecFactMouvements.Name = "ckAvecFactMouvements"
        Me.ckAvecFactMouvements.Size = New System.Drawing.Size(138, 20)
        Me.ckAvecFactMouvements.TabIndex = 14
        Me.ckAvecFactMouvements.Values.Text = "Avec fact. Mvt Papier"
        '
        'ck_NbBovinsArrondi
        '
        Me.ck_NbBovinsArrondi.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "NombreBovinsArrondi", True))
        Me.ck_NbBovinsArrondi.Location = New System.Drawing.Point(292, 5)
        Me.ck_NbBovinsArrondi.Name = "ck_NbBovinsArrondi"
        Me.ck_NbBovinsArrondi.Size = New System.Drawing.Size(109, 20)
        Me.ck_NbBovinsArrondi.TabIndex = 2
        Me.ck_NbBovinsArrondi.Values.Text = "Nb bov. arrondi"
        '
        'ckAvecFacturationN10
        '
        Me.ckAvecFacturationN10.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecFactBouclesN10", True))
        Me.ckAvecFacturationN10.Location = New System.Drawing.Point(371, 81)
        Me.ckAvecFacturationN10.Name = "ckAvecFacturationN10"
        Me.ckAvecFacturationN10.Size = New System.Drawing.Size(102, 20)
        Me.ckAvecFacturationN10.TabIndex = 12
        Me.ckAvecFacturationN10.Values.Text = "Avec fact. N10"
        '
        'ckAvecFacturationR2Elec
        '
        Me.ckAvecFacturationR2Elec.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecFactBouclesR2Elec", True))
        Me.ckAvecFacturationR2Elec.Location = New System.Drawing.Point(355, 103)
        Me.ckAvecFacturationR2Elec.Name = "ckAvecFacturationR2Elec"
        Me.ckAvecFacturationR2Elec.Size = New System.Drawing.Size(121, 20)
        Me.ckAvecFacturationR2Elec.TabIndex = 16
        Me.ckAvecFacturationR2Elec.Values.Text = "Avec fact. R2 Elec."
        '
        'ckAvecCotisationCPB
        '
        Me.ckAvecCotisationCPB.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecCotisationCpb", True))
        Me.ckAvecCotisationCPB.Location = New System.Drawing.Point(398, 5)
        Me.ckAvecCotisationCPB.Name = "ckAvecCotisationCPB"
        Me.ckAvecCotisationCPB.Size = New System.Drawing.Size(80, 20)
        Me.ckAvecCotisationCPB.TabIndex = 3
        Me.ckAvecCotisationCPB.Values.Text = "Avec C.P.B"
        '
        'ckAvecForfaitNotifElec
        '
        Me.ckAvecForfaitNotifElec.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecForfaitNotificationElectronique", True))
        Me.ckAvecForfaitNotifElec.Location = New System.Drawing.Point(5, 81)
        Me.ckAvecForfaitNotifElec.Name = "ckAvecForfaitNotifElec"
        Me.ckAvecForfaitNotifElec.Size = New System.Drawing.Size(234, 20)
        Me.ckAvecForfaitNotifElec.TabIndex = 10
        Me.ckAvecForfaitNotifElec.Values.Text = "Avec forfait ""Notification Electronique"""
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.Location = New System.Drawing.Point(509, 31)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(76, 20)
        Me.KryptonLabel2.TabIndex = 6
        Me.KryptonLabel2.Values.Text = "% minimum"
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(556, 57)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(52, 20)
        Me.KryptonLabel1.TabIndex = 9
        Me.KryptonLabel1.Values.Text = "boucles"
        '
        'txtFranchiseN98
        '
        Me.txtFranchiseN98.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtFranchiseN98.ContentBackColor = System.Drawing.Color.Empty
        Me.txtFranchiseN98.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindTypeCotisation, "FranchiseRemboursementN98", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtFranchiseN98.ErrorContentBackColor = System.Drawing.Color.LightSalmon
        Me.txtFranchiseN98.ErrorTextColor = System.Drawing.Color.Red
        Me.txtFranchiseN98.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtFranchiseN98.LabelText = "Avec remise du stock de boucles au 31/12/N -1 : Appliquer sur le total une franch" &
    "ise de"
        Me.txtFranchiseN98.Location = New System.Drawing.Point(24, 56)
        Me.txtFranchiseN98.Margin = New System.Windows.Forms.Padding(0)
        Me.txtFranchiseN98.MaximumValue = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtFranchiseN98.MinimumValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtFranchiseN98.Name = "txtFranchiseN98"
        Me.txtFranchiseN98.ShowZero = True
        Me.txtFranchiseN98.Size = New System.Drawing.Size(526, 23)
        Me.txtFranchiseN98.TabIndex = 8
        Me.txtFranchiseN98.TextColor = System.Drawing.Color.Empty
        Me.txtFranchiseN98.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'chkRemiseN98
        '
        Me.chkRemiseN98.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecRemboursementN98", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkRemiseN98.Location = New System.Drawing.Point(5, 59)
        Me.chkRemiseN98.Name = "chkRemiseN98"
        Me.chkRemiseN98.Size = New System.Drawing.Size(19, 13)
        Me.chkRemiseN98.TabIndex = 7
        Me.chkRemiseN98.Values.Text = ""
        '
        'txtRemiseElect
        '
        Me.txtRemiseElect.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtRemiseElect.ContentBackColor = System.Drawing.Color.Empty
        Me.txtRemiseElect.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindTypeCotisation, "TauxMinRemiseNotifElectronique", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtRemiseElect.ErrorContentBackColor = System.Drawing.Color.LightSalmon
        Me.txtRemiseElect.ErrorTextColor = System.Drawing.Color.Red
        Me.txtRemiseElect.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRemiseElect.LabelText = "Avec remise pour notification �lectronique : Appliquer la remise si le taux est d" &
    "e"
        Me.txtRemiseElect.Location = New System.Drawing.Point(24, 30)
        Me.txtRemiseElect.Margin = New System.Windows.Forms.Padding(0)
        Me.txtRemiseElect.MaximumValue = New Decimal(New Integer() {100, 0, 0, 0})
        Me.txtRemiseElect.MinimumValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtRemiseElect.Name = "txtRemiseElect"
        Me.txtRemiseElect.ShowZero = True
        Me.txtRemiseElect.Size = New System.Drawing.Size(484, 23)
        Me.txtRemiseElect.TabIndex = 6
        Me.txtRemiseElect.TextColor = System.Drawing.Color.Empty
        Me.txtRemiseElect.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNbBovinMax
        '
        Me.txtNbBovinMax.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtNbBovinMax.ContentBackColor = System.Drawing.Color.Empty
        Me.txtNbBovinMax.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindTypeCotisation, "MaximumNombreBovins", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtNbBovinMax.ErrorContentBackColor = System.Drawing.Color.LightSalmon
        Me.txtNbBovinMax.ErrorTextColor = System.Drawing.Color.Red
        Me.txtNbBovinMax.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNbBovinMax.LabelText = "Nb. bovins max"
        Me.txtNbBovinMax.Location = New System.Drawing.Point(145, 4)
        Me.txtNbBovinMax.Margin = New System.Windows.Forms.Padding(0)
        Me.txtNbBovinMax.MaximumValue = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.txtNbBovinMax.MinimumValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtNbBovinMax.Name = "txtNbBovinMax"
        Me.txtNbBovinMax.ShowZero = True
        Me.txtNbBovinMax.Size = New System.Drawing.Size(141, 23)
        Me.txtNbBovinMax.TabIndex = 1
        Me.txtNbBovinMax.TextColor = System.Drawing.Color.Empty
        Me.txtNbBovinMax.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'txtNbBovinMin
        '
        Me.txtNbBovinMin.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtNbBovinMin.ContentBackColor = System.Drawing.Color.Empty
        Me.txtNbBovinMin.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindTypeCotisation, "MinimumNombreBovins", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtNbBovinMin.ErrorContentBackColor = System.Drawing.Color.LightSalmon
        Me.txtNbBovinMin.ErrorTextColor = System.Drawing.Color.Red
        Me.txtNbBovinMin.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNbBovinMin.LabelText = "Nb. bovins min."
        Me.txtNbBovinMin.Location = New System.Drawing.Point(0, 4)
        Me.txtNbBovinMin.Margin = New System.Windows.Forms.Padding(0)
        Me.txtNbBovinMin.MaximumValue = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.txtNbBovinMin.MinimumValue = New Decimal(New Integer() {0, 0, 0, 0})
        Me.txtNbBovinMin.Name = "txtNbBovinMin"
        Me.txtNbBovinMin.ShowZero = True
        Me.txtNbBovinMin.Size = New System.Drawing.Size(139, 23)
        Me.txtNbBovinMin.TabIndex = 0
        Me.txtNbBovinMin.TextColor = System.Drawing.Color.Empty
        Me.txtNbBovinMin.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'chkAvecRemiseElect
        '
        Me.chkAvecRemiseElect.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecRemiseNotifElectronique", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.chkAvecRemiseElect.Location = New System.Drawing.Point(5, 33)
        Me.chkAvecRemiseElect.Name = "chkAvecRemiseElect"
        Me.chkAvecRemiseElect.Size = New System.Drawing.Size(19, 13)
        Me.chkAvecRemiseElect.TabIndex = 5
        Me.chkAvecRemiseElect.Values.Text = ""
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.panOvinsCaprins)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(759, 178)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Ovins - Caprins"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'panOvinsCaprins
        '
        Me.panOvinsCaprins.BackColor = System.Drawing.Color.Transparent
        Me.panOvinsCaprins.Controls.Add(Me.ckAvecDocCircOC)
        Me.panOvinsCaprins.Controls.Add(Me.ckForfaitNotifElecOC)
        Me.panOvinsCaprins.Controls.Add(Me.chkOnlyActifsDateJour)
        Me.panOvinsCaprins.Controls.Add(Me.dtRechActifsOC)
        Me.panOvinsCaprins.Location = New System.Drawing.Point(6, 6)
        Me.panOvinsCaprins.Name = "panOvinsCaprins"
        Me.panOvinsCaprins.Size = New System.Drawing.Size(392, 126)
        Me.panOvinsCaprins.TabIndex = 10
        '
        'ckAvecDocCircOC
        '
        Me.ckAvecDocCircOC.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecDocumentCirculationOC", True))
        Me.ckAvecDocCircOC.Location = New System.Drawing.Point(3, 69)
        Me.ckAvecDocCircOC.Name = "ckAvecDocCircOC"
        Me.ckAvecDocCircOC.Size = New System.Drawing.Size(253, 20)
        Me.ckAvecDocCircOC.TabIndex = 3
        Me.ckAvecDocCircOC.Values.Text = "Avec facturation documents de circulation"
        '
        'ckForfaitNotifElecOC
        '
        Me.ckForfaitNotifElecOC.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecForfaitNotificationElectronique", True))
        Me.ckForfaitNotifElecOC.Location = New System.Drawing.Point(3, 47)
        Me.ckForfaitNotifElecOC.Name = "ckForfaitNotifElecOC"
        Me.ckForfaitNotifElecOC.Size = New System.Drawing.Size(234, 20)
        Me.ckForfaitNotifElecOC.TabIndex = 2
        Me.ckForfaitNotifElecOC.Values.Text = "Avec forfait ""Notification Electronique"""
        '
        'chkOnlyActifsDateJour
        '
        Me.chkOnlyActifsDateJour.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "OnlyActifsDateJourTraitement", True))
        Me.chkOnlyActifsDateJour.Location = New System.Drawing.Point(3, 27)
        Me.chkOnlyActifsDateJour.Name = "chkOnlyActifsDateJour"
        Me.chkOnlyActifsDateJour.Size = New System.Drawing.Size(357, 20)
        Me.chkOnlyActifsDateJour.TabIndex = 1
        Me.chkOnlyActifsDateJour.Values.Text = "Ne garder que les cheptels encore actifs le jour du traitement"
        '
        'dtRechActifsOC
        '
        Me.dtRechActifsOC.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.dtRechActifsOC.CustomNullText = " � renseigner"
        Me.dtRechActifsOC.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindTypeCotisation, "DateRechercheActifOC", True))
        Me.dtRechActifsOC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.dtRechActifsOC.LabelText = "Date de recherche des cheptels ovins/caprins actifis"
        Me.dtRechActifsOC.Location = New System.Drawing.Point(0, 3)
        Me.dtRechActifsOC.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.dtRechActifsOC.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.dtRechActifsOC.Name = "dtRechActifsOC"
        Me.dtRechActifsOC.Size = New System.Drawing.Size(389, 21)
        Me.dtRechActifsOC.TabIndex = 0
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.panVolailles)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(759, 178)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Volailles"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'panVolailles
        '
        Me.panVolailles.BackColor = System.Drawing.Color.Transparent
        Me.panVolailles.Controls.Add(Me.dGridDetailsCoupDurVolailles)
        Me.panVolailles.Controls.Add(Me.ckCaisseCoupDurVolailles)
        Me.panVolailles.Controls.Add(Me.ckUseDtMiseFact)
        Me.panVolailles.Controls.Add(Me.txtDtCreationForcee)
        Me.panVolailles.Controls.Add(Me.ckForceDateCreation)
        Me.panVolailles.Controls.Add(Me.ckDetailVolailles)
        Me.panVolailles.Controls.Add(Me.ckForfElevVolailles)
        Me.panVolailles.Location = New System.Drawing.Point(5, 12)
        Me.panVolailles.Name = "panVolailles"
        Me.panVolailles.Size = New System.Drawing.Size(744, 126)
        Me.panVolailles.TabIndex = 11
        '
        'dGridDetailsCoupDurVolailles
        '
        Me.dGridDetailsCoupDurVolailles.AllowUserToResizeRows = False
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.Color.White
        Me.dGridDetailsCoupDurVolailles.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
        Me.dGridDetailsCoupDurVolailles.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dGridDetailsCoupDurVolailles.AutoGenerateColumns = False
        Me.dGridDetailsCoupDurVolailles.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGridDetailsCoupDurVolailles.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewComboBoxColumn1})
        Me.dGridDetailsCoupDurVolailles.DataSource = Me.dBindDetailsCoupDurVolailles
        Me.dGridDetailsCoupDurVolailles.DisableContextMenu = False
        Me.dGridDetailsCoupDurVolailles.DisableTopLeftMenu = False
        Me.dGridDetailsCoupDurVolailles.Location = New System.Drawing.Point(451, 0)
        Me.dGridDetailsCoupDurVolailles.Name = "dGridDetailsCoupDurVolailles"
        Me.dGridDetailsCoupDurVolailles.RowHeadersWidth = 22
        Me.dGridDetailsCoupDurVolailles.Size = New System.Drawing.Size(290, 123)
        Me.dGridDetailsCoupDurVolailles.TabIndex = 6
        '
        'DataGridViewComboBoxColumn1
        '
        Me.DataGridViewComboBoxColumn1.DataPropertyName = "TypeVolaille"
        Me.DataGridViewComboBoxColumn1.DataSource = Me.dBindTypeVolaille
        Me.DataGridViewComboBoxColumn1.DisplayMember = "LibRef"
        Me.DataGridViewComboBoxColumn1.DisplayStyle = System.Windows.Forms.DataGridViewComboBoxDisplayStyle.ComboBox
        Me.DataGridViewComboBoxColumn1.DisplayStyleForCurrentCellOnly = True
        Me.DataGridViewComboBoxColumn1.HeaderText = "Type de volaille d�compt�e 'Coup dur'"
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewComboBoxColumn1.ValueMember = "ValRef"
        Me.DataGridViewComboBoxColumn1.Width = 250
        '
        'dBindTypeVolaille
        '
        Me.dBindTypeVolaille.AllowNew = False
        Me.dBindTypeVolaille.DataSource = GetType(Global.Lordaren.Facturation.Objets.RefFacturationDivers)
        '
        'dBindDetailsCoupDurVolailles
        '
        Me.dBindDetailsCoupDurVolailles.AllowNew = True
        Me.dBindDetailsCoupDurVolailles.DataMember = "DetailsCoupDurVolaille"
        Me.dBindDetailsCoupDurVolailles.DataSource = Me.dBindTypeCotisation
        '
        'ckCaisseCoupDurVolailles
        '
        Me.ckCaisseCoupDurVolailles.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecCaisseCoupDurVolaille", True))
        Me.ckCaisseCoupDurVolailles.Location = New System.Drawing.Point(304, 3)
        Me.ckCaisseCoupDurVolailles.Name = "ckCaisseCoupDurVolailles"
        Me.ckCaisseCoupDurVolailles.Size = New System.Drawing.Size(149, 20)
        Me.ckCaisseCoupDurVolailles.TabIndex = 5
        Me.ckCaisseCoupDurVolailles.Values.Text = "Avec caisse ""Coup dur"""
        '
        'ckUseDtMiseFact
        '
        Me.ckUseDtMiseFact.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "UtiliserDateMiseFacturation", True))
        Me.ckUseDtMiseFact.Location = New System.Drawing.Point(3, 69)
        Me.ckUseDtMiseFact.Name = "ckUseDtMiseFact"
        Me.ckUseDtMiseFact.Size = New System.Drawing.Size(387, 20)
        Me.ckUseDtMiseFact.TabIndex = 4
        Me.ckUseDtMiseFact.Values.Text = "Utiliser la date de mise en facturation pour la date d'�dition initiale "
        '
        'txtDtCreationForcee
        '
        Me.txtDtCreationForcee.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtDtCreationForcee.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindTypeCotisation, "DateValeurForcee", True))
        Me.txtDtCreationForcee.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtCreationForcee.LabelText = "Date cr�ation initiale"
        Me.txtDtCreationForcee.Location = New System.Drawing.Point(245, 47)
        Me.txtDtCreationForcee.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.txtDtCreationForcee.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.txtDtCreationForcee.Name = "txtDtCreationForcee"
        Me.txtDtCreationForcee.ShowLabel = False
        Me.txtDtCreationForcee.Size = New System.Drawing.Size(97, 21)
        Me.txtDtCreationForcee.TabIndex = 3
        '
        'ckForceDateCreation
        '
        Me.ckForceDateCreation.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "ForcerDateValeur", True))
        Me.ckForceDateCreation.Location = New System.Drawing.Point(3, 47)
        Me.ckForceDateCreation.Name = "ckForceDateCreation"
        Me.ckForceDateCreation.Size = New System.Drawing.Size(252, 20)
        Me.ckForceDateCreation.TabIndex = 2
        Me.ckForceDateCreation.Values.Text = "Forcer la date de valeur des cotisations au"
        '
        'ckDetailVolailles
        '
        Me.ckDetailVolailles.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecDetailVolaille", True))
        Me.ckDetailVolailles.Location = New System.Drawing.Point(3, 25)
        Me.ckDetailVolailles.Name = "ckDetailVolailles"
        Me.ckDetailVolailles.Size = New System.Drawing.Size(269, 20)
        Me.ckDetailVolailles.TabIndex = 1
        Me.ckDetailVolailles.Values.Text = "Avec d�tail des mises en places pour la C.V.O"
        '
        'ckForfElevVolailles
        '
        Me.ckForfElevVolailles.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindTypeCotisation, "AvecForfaitElevageVolaille", True))
        Me.ckForfElevVolailles.Location = New System.Drawing.Point(3, 3)
        Me.ckForfElevVolailles.Name = "ckForfElevVolailles"
        Me.ckForfElevVolailles.Size = New System.Drawing.Size(176, 20)
        Me.ckForfElevVolailles.TabIndex = 0
        Me.ckForfElevVolailles.Values.Text = "Appliquer un forfait �levage"
        '
        'MajTypeCotisation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BanniereImage = CType(resources.GetObject("$this.BanniereImage"), System.Drawing.Image)
        Me.BanniereTexte = "Cette fen�tre vous permet de modifier les �l�ments d'un type de cotisation"
        Me.BanniereTitre = "Mise � jour du type de cotisation n�{0}"
        Me.ClientSize = New System.Drawing.Size(779, 850)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.KryptonLabel3)
        Me.Controls.Add(Me.Pan_AvertModifInterdite)
        Me.Controls.Add(Me.btnFermer)
        Me.Controls.Add(Me.hgrArticles)
        Me.Controls.Add(Me.hgrGeneral)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(761, 585)
        Me.Name = "MajTypeCotisation"
        Me.ShowBanniere = True
        Me.ShowSizeGrip = False
        Me.ShowStatusStrip = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Visualisation et mise � jour d'un type de cotisation"
        Me.Controls.SetChildIndex(Me.hgrGeneral, 0)
        Me.Controls.SetChildIndex(Me.hgrArticles, 0)
        Me.Controls.SetChildIndex(Me.btnFermer, 0)
        Me.Controls.SetChildIndex(Me.Pan_AvertModifInterdite, 0)
        Me.Controls.SetChildIndex(Me.KryptonLabel3, 0)
        Me.Controls.SetChildIndex(Me.TabControl1, 0)
        CType(Me.hgrArticles.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hgrArticles.Panel.ResumeLayout(False)
        CType(Me.hgrArticles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgwArticles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindModeDecompte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindTarifs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindTypeCotisArticle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindTypeCotisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.hgrGeneral.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hgrGeneral.Panel.ResumeLayout(False)
        Me.hgrGeneral.Panel.PerformLayout()
        CType(Me.hgrGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabeledTextBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTitreArticleFacultatif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSousType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbModeSelection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbDepartement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbPrestation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCampagne, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtOrganisme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLibelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEspece, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Pan_AvertModifInterdite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Pan_AvertModifInterdite.ResumeLayout(False)
        Me.Pan_AvertModifInterdite.PerformLayout()
        CType(Me.PicBox_Avertissement, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.panBovins.ResumeLayout(False)
        Me.panBovins.PerformLayout()
        CType(Me.txtFranchiseN98, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtRemiseElect, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNbBovinMax, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNbBovinMin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.panOvinsCaprins.ResumeLayout(False)
        Me.panOvinsCaprins.PerformLayout()
        CType(Me.dtRechActifsOC, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage3.ResumeLayout(False)
        Me.panVolailles.ResumeLayout(False)
        Me.panVolailles.PerformLayout()
        CType(Me.dGridDetailsCoupDurVolailles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindTypeVolaille, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindDetailsCoupDurVolailles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDtCreationForcee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents dBindTypeCotisation As BindingSource
    Friend WithEvents btnFermer As Krypton.Toolkit.KryptonButton
    Friend WithEvents hgrArticles As Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents hgrGeneral As Krypton.Toolkit.KryptonHeaderGroup
    Friend WithEvents Btn_Annuler As Krypton.Toolkit.KryptonButton
    Friend WithEvents Btn_Enregistrer As Krypton.Toolkit.KryptonButton
    Friend WithEvents dBindTypeCotisArticle As BindingSource
    Friend WithEvents Pan_AvertModifInterdite As Krypton.Toolkit.KryptonPanel
    Friend WithEvents PicBox_Avertissement As PictureBox
    Friend WithEvents Lbl_Avertissement As Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtEspece As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Friend WithEvents cmbPrestation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Friend WithEvents txtCampagne As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Friend WithEvents txtOrganisme As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Friend WithEvents txtLibelle As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Friend WithEvents dgwArticles As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Friend WithEvents dBindModeDecompte As BindingSource
    Friend WithEvents dBindTarifs As BindingSource
    Friend WithEvents cmbDepartement As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Friend WithEvents cmbModeSelection As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Friend WithEvents cmbSousType As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Friend WithEvents KryptonLabel3 As Krypton.Toolkit.KryptonLabel
    Friend WithEvents TabControl1 As TabControl
    Friend WithEvents TabPage1 As TabPage
    Friend WithEvents panBovins As Panel
    Friend WithEvents ckAvecCotisationCPB As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ckAvecForfaitNotifElec As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents KryptonLabel2 As Krypton.Toolkit.KryptonLabel
    Friend WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtFranchiseN98 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Friend WithEvents chkRemiseN98 As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtRemiseElect As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Friend WithEvents txtNbBovinMax As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Friend WithEvents txtNbBovinMin As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Friend WithEvents chkAvecRemiseElect As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents TabPage2 As TabPage
    Friend WithEvents panOvinsCaprins As Panel
    Friend WithEvents ckAvecDocCircOC As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ckForfaitNotifElecOC As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents chkOnlyActifsDateJour As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents dtRechActifsOC As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Friend WithEvents TabPage3 As TabPage
    Friend WithEvents panVolailles As Panel
    Friend WithEvents ckDetailVolailles As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ckForfElevVolailles As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ckAvecFacturationN10 As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ckAvecFacturationR2Elec As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ck_NbBovinsArrondi As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ck_AvecArticleFacultatif As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtTitreArticleFacultatif As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Friend WithEvents LabeledTextBox1 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Friend WithEvents ckForceDateCreation As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ckUseDtMiseFact As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents txtDtCreationForcee As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Friend WithEvents ckCaisseCoupDurVolailles As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents dBindTypeVolaille As BindingSource
    Friend WithEvents dGridDetailsCoupDurVolailles As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Friend WithEvents dBindDetailsCoupDurVolailles As BindingSource
    Friend WithEvents DataGridViewComboBoxColumn1 As DataGridViewComboBoxColumn
    Friend WithEvents ckAvecFactMouvements As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents CodeModeDecompte As DataGridViewComboBoxColumn
    Friend WithEvents CodeTarifArticle As DataGridViewComboBoxColumn
    Friend WithEvents TarifMontantHT As DataGridViewTextBoxColumn
    Friend WithEvents QuantiteFixe As GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewDecimalTextBoxColumn
    Friend WithEvents Facultatif As DataGridViewCheckBoxColumn
    Friend WithEvents col_Facultatif_ActiveDefaut As DataGridViewCheckBoxColumn
    Friend WithEvents ckAvecFacturationR2Conv As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ckAvecFacturationR2 As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ckAvecFacturationN98 As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ckAvecFacturationBouclesNaisBovin As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents ckAvecVeauxCPB As Krypton.Toolkit.KryptonCheckBox
End Class
End Namespace
