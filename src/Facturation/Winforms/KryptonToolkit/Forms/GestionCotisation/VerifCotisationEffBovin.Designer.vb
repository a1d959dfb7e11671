Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial NotInheritable Class VerifCotisationEffBovin
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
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
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(VerifCotisationEffBovin))
        Dim dataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim dataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim dataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim dataGridViewCellStyle4 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim dataGridViewCellStyle5 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim dataGridViewCellStyle6 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.Label1 = New Krypton.Toolkit.KryptonLabel()
        Me.rd_FactDiffCalc = New Krypton.Toolkit.KryptonRadioButton()
        Me.rd_CheptVide = New Krypton.Toolkit.KryptonRadioButton()
        Me.rd_CotOK = New Krypton.Toolkit.KryptonRadioButton()
        Me.Btn_Rechercher = New Krypton.Toolkit.KryptonButton()
        Me.Btn_Fermer = New Krypton.Toolkit.KryptonButton()
        Me.hgrCotisations = New Krypton.Toolkit.KryptonHeaderGroup()
        Me.dGridCotisations = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.FactureAnnule = New DataGridViewCheckBoxColumn()
        Me.Col_NombreBovins = New DataGridViewTextBoxColumn()
        Me.Col_NbBovinsCalcule = New DataGridViewTextBoxColumn()
        Me.DifferenceBovins = New DataGridViewTextBoxColumn()
        Me.Col_NbBovinsDtJour = New DataGridViewTextBoxColumn()
        Me.col_AvecAbonnementNotifElectronique = New DataGridViewCheckBoxColumn()
        Me.col_TauxNotifElectronique = New DataGridViewTextBoxColumn()
        Me.col_AvecRemiseNotifElectronique = New DataGridViewCheckBoxColumn()
        Me.LibelleTypeFacture = New DataGridViewTextBoxColumn()
        Me.TotalTtc = New DataGridViewTextBoxColumn()
        Me.NumTiers = New DataGridViewTextBoxColumn()
        Me.NomDataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
        Me.CommuneDataGridViewTextBoxColumn = New DataGridViewTextBoxColumn()
        Me.dBindCotisations = New BindingSource(components)
        Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        Me.rd_AbonneElecSansMvtElec = New Krypton.Toolkit.KryptonRadioButton()
        Me.rd_TxNotifElecNotEnough = New Krypton.Toolkit.KryptonRadioButton()
        Me.txtModeSelection = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.cmbEspece = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.cmbTypeCotisation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.ctlOrganisme = New Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector()
        Me.ctlAnnee = New GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector()
        Me.KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
        Me.cdAnnuleCotis = New Krypton.Toolkit.KryptonCommand()
        Me.cdOteAnnulationCotis = New Krypton.Toolkit.KryptonCommand()
        Me.cdRemise = New Krypton.Toolkit.KryptonCommand()
        Me.cdNoRemise = New Krypton.Toolkit.KryptonCommand()
        CType(Me.hgrCotisations, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hgrCotisations.Panel, ComponentModel.ISupportInitialize).BeginInit()
        Me.hgrCotisations.Panel.SuspendLayout()
        CType(Me.dGridCotisations, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindCotisations, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1.Panel, ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup1.Panel.SuspendLayout()
        CType(Me.txtModeSelection, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbEspece, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTypeCotisation, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlOrganisme, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlAnnee, ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.Location = New System.Drawing.Point(87, 175)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(656, 20)
        Me.Label1.StateCommon.ShortText.Color1 = System.Drawing.Color.Red
        Me.Label1.TabIndex = 10
        Me.Label1.Values.Text = "Sont affichées uniquement les cotisations non mises en facturation. Double-clique" &
    "z sur une cotisation pour la modifier."
        '
        'rd_FactDiffCalc
        '
        Me.rd_FactDiffCalc.Location = New System.Drawing.Point(9, 85)
        Me.rd_FactDiffCalc.Name = "rd_FactDiffCalc"
        Me.rd_FactDiffCalc.Size = New System.Drawing.Size(465, 20)
        Me.rd_FactDiffCalc.TabIndex = 6
        Me.rd_FactDiffCalc.Values.Text = "Voir les cotisations dont le nombre de bovins calculé est différent de celui fact" &
    "uré"
        '
        'rd_CheptVide
        '
        Me.rd_CheptVide.Checked = True
        Me.rd_CheptVide.Location = New System.Drawing.Point(9, 63)
        Me.rd_CheptVide.Name = "rd_CheptVide"
        Me.rd_CheptVide.Size = New System.Drawing.Size(301, 20)
        Me.rd_CheptVide.TabIndex = 5
        Me.rd_CheptVide.Values.Text = "Voir les cotisations des cheptels actuellement vides"
        '
        'rd_CotOK
        '
        Me.rd_CotOK.Location = New System.Drawing.Point(9, 153)
        Me.rd_CotOK.Name = "rd_CotOK"
        Me.rd_CotOK.Size = New System.Drawing.Size(144, 20)
        Me.rd_CotOK.TabIndex = 9
        Me.rd_CotOK.Values.Text = "Voir les cotisations OK"
        '
        'Btn_Rechercher
        '
        Me.Btn_Rechercher.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Rechercher.Enabled = False
        Me.Btn_Rechercher.Location = New System.Drawing.Point(533, 95)
        Me.Btn_Rechercher.Name = "Btn_Rechercher"
        Me.Btn_Rechercher.Size = New System.Drawing.Size(102, 26)
        Me.Btn_Rechercher.TabIndex = 13
        Me.Btn_Rechercher.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Rechercher.Values.Image = CType(resources.GetObject("Btn_Rechercher.Values.Image"), Image)
        Me.Btn_Rechercher.Values.Text = "Rechercher"
        '
        'Btn_Fermer
        '
        Me.Btn_Fermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Fermer.Location = New System.Drawing.Point(641, 95)
        Me.Btn_Fermer.Name = "Btn_Fermer"
        Me.Btn_Fermer.Size = New System.Drawing.Size(102, 26)
        Me.Btn_Fermer.TabIndex = 11
        Me.Btn_Fermer.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"), Image)
        Me.Btn_Fermer.Values.Text = "Fermer"
        '
        'hgrCotisations
        '
        Me.hgrCotisations.Anchor = CType((((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Top) _
            Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.hgrCotisations.HeaderVisibleSecondary = False
        Me.hgrCotisations.Location = New System.Drawing.Point(0, 216)
        Me.hgrCotisations.Name = "hgrCotisations"
        '
        'hgrCotisations.Panel
        '
        Me.hgrCotisations.Panel.Controls.Add(Me.dGridCotisations)
        Me.hgrCotisations.Size = New System.Drawing.Size(758, 294)
        Me.hgrCotisations.TabIndex = 0
        Me.hgrCotisations.ValuesPrimary.Description = "Nb : {0}"
        Me.hgrCotisations.ValuesPrimary.Heading = "Liste des cotisations"
        Me.hgrCotisations.ValuesPrimary.Image = CType(resources.GetObject("hgrCotisations.ValuesPrimary.Image"), Image)
        '
        'dGridCotisations
        '
        Me.dGridCotisations.AllowUserToAddRows = False
        Me.dGridCotisations.AllowUserToDeleteRows = False
        Me.dGridCotisations.AllowUserToResizeRows = False
        dataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        dataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
        dataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dGridCotisations.AlternatingRowsDefaultCellStyle = dataGridViewCellStyle1
        Me.dGridCotisations.AutoGenerateColumns = False
        Me.dGridCotisations.BorderStyle = BorderStyle.None
        Me.dGridCotisations.Columns.AddRange(New DataGridViewColumn() {Me.FactureAnnule, Me.Col_NombreBovins, Me.Col_NbBovinsCalcule, Me.DifferenceBovins, Me.Col_NbBovinsDtJour, Me.col_AvecAbonnementNotifElectronique, Me.col_TauxNotifElectronique, Me.col_AvecRemiseNotifElectronique, Me.LibelleTypeFacture, Me.TotalTtc, Me.NumTiers, Me.NomDataGridViewTextBoxColumn, Me.CommuneDataGridViewTextBoxColumn})
        Me.dGridCotisations.DataSource = Me.dBindCotisations
        Me.dGridCotisations.DisableContextMenu = False
        Me.dGridCotisations.DisableTopLeftMenu = False
        Me.dGridCotisations.Dock = DockStyle.Fill
        Me.dGridCotisations.HideOuterBorders = True
        Me.dGridCotisations.Location = New System.Drawing.Point(0, 0)
        Me.dGridCotisations.Name = "dGridCotisations"
        Me.dGridCotisations.ReadOnly = True
        Me.dGridCotisations.RowHeadersWidth = 20
        Me.dGridCotisations.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dGridCotisations.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.dGridCotisations.Size = New System.Drawing.Size(756, 262)
        Me.dGridCotisations.TabIndex = 0
        '
        'FactureAnnule
        '
        Me.FactureAnnule.DataPropertyName = "FactureAnnule"
        Me.FactureAnnule.HeaderText = "Annulé"
        Me.FactureAnnule.Name = "FactureAnnule"
        Me.FactureAnnule.ReadOnly = True
        Me.FactureAnnule.Resizable = DataGridViewTriState.[False]
        Me.FactureAnnule.SortMode = DataGridViewColumnSortMode.Automatic
        Me.FactureAnnule.Width = 60
        '
        'Col_NombreBovins
        '
        Me.Col_NombreBovins.DataPropertyName = "NombreBovins"
        dataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.Col_NombreBovins.DefaultCellStyle = dataGridViewCellStyle2
        Me.Col_NombreBovins.HeaderText = "Nb. Fact."
        Me.Col_NombreBovins.Name = "Col_NombreBovins"
        Me.Col_NombreBovins.ReadOnly = True
        Me.Col_NombreBovins.Width = 80
        '
        'Col_NbBovinsCalcule
        '
        Me.Col_NbBovinsCalcule.DataPropertyName = "NombreBovinsCalcule"
        dataGridViewCellStyle3.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.Col_NbBovinsCalcule.DefaultCellStyle = dataGridViewCellStyle3
        Me.Col_NbBovinsCalcule.HeaderText = "Nb. Calc."
        Me.Col_NbBovinsCalcule.Name = "Col_NbBovinsCalcule"
        Me.Col_NbBovinsCalcule.ReadOnly = True
        Me.Col_NbBovinsCalcule.Resizable = DataGridViewTriState.[False]
        Me.Col_NbBovinsCalcule.Width = 80
        '
        'DifferenceBovins
        '
        Me.DifferenceBovins.DataPropertyName = "DifferenceBovins"
        Me.DifferenceBovins.HeaderText = "Diff."
        Me.DifferenceBovins.Name = "DifferenceBovins"
        Me.DifferenceBovins.ReadOnly = True
        Me.DifferenceBovins.Width = 50
        '
        'Col_NbBovinsDtJour
        '
        Me.Col_NbBovinsDtJour.DataPropertyName = "NombreBovinsDateJour"
        dataGridViewCellStyle4.Alignment = DataGridViewContentAlignment.MiddleCenter
        Me.Col_NbBovinsDtJour.DefaultCellStyle = dataGridViewCellStyle4
        Me.Col_NbBovinsDtJour.HeaderText = "Nb. DtJour"
        Me.Col_NbBovinsDtJour.Name = "Col_NbBovinsDtJour"
        Me.Col_NbBovinsDtJour.ReadOnly = True
        Me.Col_NbBovinsDtJour.Resizable = DataGridViewTriState.[False]
        Me.Col_NbBovinsDtJour.Width = 80
        '
        'col_AvecAbonnementNotifElectronique
        '
        Me.col_AvecAbonnementNotifElectronique.DataPropertyName = "AvecAbonnementNotifElectronique"
        Me.col_AvecAbonnementNotifElectronique.HeaderText = "Abo. Elec."
        Me.col_AvecAbonnementNotifElectronique.Name = "col_AvecAbonnementNotifElectronique"
        Me.col_AvecAbonnementNotifElectronique.ReadOnly = True
        Me.col_AvecAbonnementNotifElectronique.Width = 70
        '
        'col_TauxNotifElectronique
        '
        Me.col_TauxNotifElectronique.DataPropertyName = "TauxNotifElectronique"
        dataGridViewCellStyle5.Alignment = DataGridViewContentAlignment.MiddleRight
        dataGridViewCellStyle5.Format = "P2"
        Me.col_TauxNotifElectronique.DefaultCellStyle = dataGridViewCellStyle5
        Me.col_TauxNotifElectronique.HeaderText = "Tx Elec."
        Me.col_TauxNotifElectronique.Name = "col_TauxNotifElectronique"
        Me.col_TauxNotifElectronique.ReadOnly = True
        Me.col_TauxNotifElectronique.Width = 70
        '
        'col_AvecRemiseNotifElectronique
        '
        Me.col_AvecRemiseNotifElectronique.DataPropertyName = "AvecRemiseNotifElectronique"
        Me.col_AvecRemiseNotifElectronique.HeaderText = "Rem. Elec."
        Me.col_AvecRemiseNotifElectronique.Name = "col_AvecRemiseNotifElectronique"
        Me.col_AvecRemiseNotifElectronique.ReadOnly = True
        Me.col_AvecRemiseNotifElectronique.Width = 70
        '
        'LibelleTypeFacture
        '
        Me.LibelleTypeFacture.DataPropertyName = "LibelleTypeFacture"
        Me.LibelleTypeFacture.HeaderText = "Type"
        Me.LibelleTypeFacture.Name = "LibelleTypeFacture"
        Me.LibelleTypeFacture.ReadOnly = True
        '
        'TotalTtc
        '
        Me.TotalTtc.DataPropertyName = "TotalTtc"
        dataGridViewCellStyle6.Alignment = DataGridViewContentAlignment.MiddleRight
        dataGridViewCellStyle6.Format = "C2"
        Me.TotalTtc.DefaultCellStyle = dataGridViewCellStyle6
        Me.TotalTtc.HeaderText = "TTC"
        Me.TotalTtc.Name = "TotalTtc"
        Me.TotalTtc.ReadOnly = True
        Me.TotalTtc.Width = 70
        '
        'NumTiers
        '
        Me.NumTiers.DataPropertyName = "IdentifiantTiers"
        Me.NumTiers.FillWeight = 80.0!
        Me.NumTiers.HeaderText = "N° Tiers"
        Me.NumTiers.Name = "NumTiers"
        Me.NumTiers.ReadOnly = True
        Me.NumTiers.Resizable = DataGridViewTriState.[False]
        Me.NumTiers.Width = 80
        '
        'NomDataGridViewTextBoxColumn
        '
        Me.NomDataGridViewTextBoxColumn.DataPropertyName = "FactureDestinataire1"
        Me.NomDataGridViewTextBoxColumn.FillWeight = 200.0!
        Me.NomDataGridViewTextBoxColumn.HeaderText = "Nom"
        Me.NomDataGridViewTextBoxColumn.Name = "NomDataGridViewTextBoxColumn"
        Me.NomDataGridViewTextBoxColumn.ReadOnly = True
        Me.NomDataGridViewTextBoxColumn.Width = 200
        '
        'CommuneDataGridViewTextBoxColumn
        '
        Me.CommuneDataGridViewTextBoxColumn.DataPropertyName = "FactureCommune"
        Me.CommuneDataGridViewTextBoxColumn.FillWeight = 150.0!
        Me.CommuneDataGridViewTextBoxColumn.HeaderText = "Commune"
        Me.CommuneDataGridViewTextBoxColumn.Name = "CommuneDataGridViewTextBoxColumn"
        Me.CommuneDataGridViewTextBoxColumn.ReadOnly = True
        Me.CommuneDataGridViewTextBoxColumn.Width = 150
        '
        'dBindCotisations
        '
        Me.dBindCotisations.DataSource = GetType(Objets.CotisationBovineForVerif)
        '
        'KryptonGroup1
        '
        Me.KryptonGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup1.Location = New System.Drawing.Point(0, 6)
        Me.KryptonGroup1.Name = "KryptonGroup1"
        '
        'KryptonGroup1.Panel
        '
        Me.KryptonGroup1.Panel.Controls.Add(Me.rd_AbonneElecSansMvtElec)
        Me.KryptonGroup1.Panel.Controls.Add(Me.rd_TxNotifElecNotEnough)
        Me.KryptonGroup1.Panel.Controls.Add(Me.txtModeSelection)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbEspece)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbTypeCotisation)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlOrganisme)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlAnnee)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Btn_Fermer)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Btn_Rechercher)
        Me.KryptonGroup1.Panel.Controls.Add(Me.rd_CotOK)
        Me.KryptonGroup1.Panel.Controls.Add(Me.rd_FactDiffCalc)
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Label1)
        Me.KryptonGroup1.Panel.Controls.Add(Me.rd_CheptVide)
        Me.KryptonGroup1.Size = New System.Drawing.Size(758, 204)
        Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup1.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup1.TabIndex = 0
        '
        'rd_AbonneElecSansMvtElec
        '
        Me.rd_AbonneElecSansMvtElec.Location = New System.Drawing.Point(9, 129)
        Me.rd_AbonneElecSansMvtElec.Name = "rd_AbonneElecSansMvtElec"
        Me.rd_AbonneElecSansMvtElec.Size = New System.Drawing.Size(502, 20)
        Me.rd_AbonneElecSansMvtElec.TabIndex = 8
        Me.rd_AbonneElecSansMvtElec.Values.Text = "Voir les cotisations avec abonnement électronique sans mouvement électronique noti" &
    "fié"
        '
        'rd_TxNotifElecNotEnough
        '
        Me.rd_TxNotifElecNotEnough.Location = New System.Drawing.Point(9, 107)
        Me.rd_TxNotifElecNotEnough.Name = "rd_TxNotifElecNotEnough"
        Me.rd_TxNotifElecNotEnough.Size = New System.Drawing.Size(447, 20)
        Me.rd_TxNotifElecNotEnough.TabIndex = 7
        Me.rd_TxNotifElecNotEnough.Values.Text = "Voir les cotisations dont le taux de notification électronique n'est pas suffisant"
        '
        'txtModeSelection
        '
        Me.txtModeSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtModeSelection.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.UseParent
        Me.txtModeSelection.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtModeSelection.LabelText = "Mode de sélection Nb. Bovins"
        Me.txtModeSelection.Location = New System.Drawing.Point(392, 62)
        Me.txtModeSelection.MaxLength = 32767
        Me.txtModeSelection.Name = "txtModeSelection"
        Me.txtModeSelection.ReadOnly = True
        Me.txtModeSelection.Size = New System.Drawing.Size(351, 22)
        Me.txtModeSelection.TabIndex = 12
        Me.txtModeSelection.TextBackColor = System.Drawing.Color.Empty
        '
        'cmbEspece
        '
        Me.cmbEspece.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.UseParent
        Me.cmbEspece.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEspece.Location = New System.Drawing.Point(268, 33)
        Me.cmbEspece.Name = "cmbEspece"
        Me.cmbEspece.Size = New System.Drawing.Size(118, 22)
        Me.cmbEspece.TabIndex = 3
        Me.cmbEspece.Titre = "Espèce"
        '
        'cmbTypeCotisation
        '
        Me.cmbTypeCotisation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTypeCotisation.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.UseParent
        Me.cmbTypeCotisation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTypeCotisation.Location = New System.Drawing.Point(392, 33)
        Me.cmbTypeCotisation.Name = "cmbTypeCotisation"
        Me.cmbTypeCotisation.Size = New System.Drawing.Size(351, 22)
        Me.cmbTypeCotisation.TabIndex = 4
        Me.cmbTypeCotisation.Titre = "Type"
        '
        'ctlOrganisme
        '
        Me.ctlOrganisme.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.UseParent
        Me.ctlOrganisme.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlOrganisme.LoadMode = Lordaren.Winforms.KryptonToolkit.Controls.CtlOrganismeLoadMode.OrganismeAvecSousEnsemble
        Me.ctlOrganisme.Location = New System.Drawing.Point(9, 33)
        Me.ctlOrganisme.Name = "ctlOrganisme"
        Me.ctlOrganisme.Size = New System.Drawing.Size(147, 22)
        Me.ctlOrganisme.TabIndex = 1
        '
        'ctlAnnee
        '
        Me.ctlAnnee.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.UseParent
        Me.ctlAnnee.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlAnnee.Location = New System.Drawing.Point(162, 33)
        Me.ctlAnnee.Name = "ctlAnnee"
        Me.ctlAnnee.Size = New System.Drawing.Size(98, 22)
        Me.ctlAnnee.TabIndex = 2
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.LabelStyle = Krypton.Toolkit.LabelStyle.NormalPanel
        Me.KryptonLabel1.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(198, 29)
        Me.KryptonLabel1.TabIndex = 0
        Me.KryptonLabel1.Values.Text = "Paramètres généraux"
        '
        'cdAnnuleCotis
        '
        Me.cdAnnuleCotis.ImageSmall = CType(resources.GetObject("cdAnnuleCotis.ImageSmall"), Image)
        Me.cdAnnuleCotis.Text = "Annuler cette cotisation"
        '
        'cdOteAnnulationCotis
        '
        Me.cdOteAnnulationCotis.ImageSmall = CType(resources.GetObject("cdOteAnnulationCotis.ImageSmall"), Image)
        Me.cdOteAnnulationCotis.Text = "Oter l'annulation de cette cotisation"
        '
        'cdRemise
        '
        Me.cdRemise.ImageSmall = CType(resources.GetObject("cdRemise.ImageSmall"), Image)
        Me.cdRemise.Text = "Octroyer la remise électronique"
        '
        'cdNoRemise
        '
        Me.cdNoRemise.ImageSmall = CType(resources.GetObject("cdNoRemise.ImageSmall"), Image)
        Me.cdNoRemise.Text = "Retirer la remise électronique"
        '
        'VerifCotisationEffBovin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(758, 535)
        Me.Controls.Add(Me.KryptonGroup1)
        Me.Controls.Add(Me.hgrCotisations)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(766, 569)
        Me.Name = "VerifCotisationEffBovin"
        Me.ShowStatusStrip = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Facturation - Cotisation - Vérification des cotisations extraites sur effectif bo" &
    "vin"
        Me.Controls.SetChildIndex(Me.hgrCotisations, 0)
        Me.Controls.SetChildIndex(Me.KryptonGroup1, 0)
        CType(Me.hgrCotisations.Panel, ComponentModel.ISupportInitialize).EndInit()
        Me.hgrCotisations.Panel.ResumeLayout(False)
        CType(Me.hgrCotisations, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGridCotisations, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindCotisations, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup1.Panel, ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup1.Panel.ResumeLayout(False)
        Me.KryptonGroup1.Panel.PerformLayout()
        CType(Me.KryptonGroup1, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtModeSelection, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEspece, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTypeCotisation, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlOrganisme, ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlAnnee, ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Btn_Fermer As Krypton.Toolkit.KryptonButton
    Private WithEvents dBindCotisations As BindingSource
    Private WithEvents NbBovinsDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents DtEditLivreBovinDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents Btn_Rechercher As Krypton.Toolkit.KryptonButton
    Private WithEvents rd_FactDiffCalc As Krypton.Toolkit.KryptonRadioButton
    Private WithEvents rd_CheptVide As Krypton.Toolkit.KryptonRadioButton
    Private WithEvents rd_CotOK As Krypton.Toolkit.KryptonRadioButton
    Private WithEvents Label1 As Krypton.Toolkit.KryptonLabel
    Private WithEvents hgrCotisations As Krypton.Toolkit.KryptonHeaderGroup
    Private WithEvents dGridCotisations As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
    Private WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel
    Private WithEvents ctlOrganisme As Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector
    Private WithEvents ctlAnnee As GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector
    Private WithEvents cmbEspece As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents cmbTypeCotisation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents txtModeSelection As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents rd_TxNotifElecNotEnough As Krypton.Toolkit.KryptonRadioButton
    Private WithEvents cdAnnuleCotis As Krypton.Toolkit.KryptonCommand
    Private WithEvents cdOteAnnulationCotis As Krypton.Toolkit.KryptonCommand
    Private WithEvents cdRemise As Krypton.Toolkit.KryptonCommand
    Private WithEvents cdNoRemise As Krypton.Toolkit.KryptonCommand
    Private WithEvents rd_AbonneElecSansMvtElec As Krypton.Toolkit.KryptonRadioButton
    Private WithEvents FactureAnnule As DataGridViewCheckBoxColumn
    Private WithEvents Col_NombreBovins As DataGridViewTextBoxColumn
    Private WithEvents Col_NbBovinsCalcule As DataGridViewTextBoxColumn
    Private WithEvents DifferenceBovins As DataGridViewTextBoxColumn
    Private WithEvents Col_NbBovinsDtJour As DataGridViewTextBoxColumn
    Private WithEvents col_AvecAbonnementNotifElectronique As DataGridViewCheckBoxColumn
    Private WithEvents col_TauxNotifElectronique As DataGridViewTextBoxColumn
    Private WithEvents col_AvecRemiseNotifElectronique As DataGridViewCheckBoxColumn
    Private WithEvents LibelleTypeFacture As DataGridViewTextBoxColumn
    Private WithEvents TotalTtc As DataGridViewTextBoxColumn
    Private WithEvents NumTiers As DataGridViewTextBoxColumn
    Private WithEvents NomDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Private WithEvents CommuneDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
End Class
End Namespace
