Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class VerifCotisationMvtBovin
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VerifCotisationMvtBovin))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Label1 = New Krypton.Toolkit.KryptonLabel()
        Me.rdFactMvt_No = New Krypton.Toolkit.KryptonRadioButton()
        Me.rdFactMvt_Yes = New Krypton.Toolkit.KryptonRadioButton()
        Me.Btn_Rechercher = New Krypton.Toolkit.KryptonButton()
        Me.Btn_Fermer = New Krypton.Toolkit.KryptonButton()
        Me.hgrCotisations = New Krypton.Toolkit.KryptonHeaderGroup()
        Me.dGridCotisations = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.col_AvecRemiseNotifElectronique = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Col_NombreMouvementPapier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_NbBovinsCalcule = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DifferenceBovins = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_TauxNotifElectronique = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Col_DateMinimumAboNotifBovin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LibelleTypeFacture = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalTtc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumTiers = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NomDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CommuneDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dBindCotisations = New System.Windows.Forms.BindingSource(Me.components)
        Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        Me.grpMvtElec = New Krypton.Toolkit.KryptonGroupBox()
        Me.ckMvtElec = New Krypton.Toolkit.KryptonCheckBox()
        Me.rdMvtElec_Yes = New Krypton.Toolkit.KryptonRadioButton()
        Me.rdMvtElec_No = New Krypton.Toolkit.KryptonRadioButton()
        Me.grpMvtPapier = New Krypton.Toolkit.KryptonGroupBox()
        Me.ckMvtPapier = New Krypton.Toolkit.KryptonCheckBox()
        Me.rdMvtPapier_Yes = New Krypton.Toolkit.KryptonRadioButton()
        Me.rdMvtPapier_No = New Krypton.Toolkit.KryptonRadioButton()
        Me.grpFactMvt = New Krypton.Toolkit.KryptonGroupBox()
        Me.ckFactMvt = New Krypton.Toolkit.KryptonCheckBox()
        Me.cmbEspece = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.cmbTypeCotisation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.ctlOrganisme = New Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector()
        Me.ctlAnnee = New GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector()
        Me.KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
        Me.cdFactMvt = New Krypton.Toolkit.KryptonCommand()
        Me.cdNoFactMvt = New Krypton.Toolkit.KryptonCommand()
        CType(Me.hgrCotisations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.hgrCotisations.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.hgrCotisations.Panel.SuspendLayout()
        CType(Me.dGridCotisations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindCotisations, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup1.Panel.SuspendLayout()
        CType(Me.grpMvtElec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMvtElec.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMvtElec.Panel.SuspendLayout()
        CType(Me.grpMvtPapier, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpMvtPapier.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpMvtPapier.Panel.SuspendLayout()
        CType(Me.grpFactMvt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grpFactMvt.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpFactMvt.Panel.SuspendLayout()
        CType(Me.cmbEspece, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTypeCotisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlOrganisme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.Label1.Location = New System.Drawing.Point(64, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(697, 20)
        Me.Label1.StateCommon.ShortText.Color1 = System.Drawing.Color.Red
        Me.Label1.TabIndex = 10
        Me.Label1.Values.Text = "Sont affichées uniquement les cotisations actives non mises en facturation. Doubl" &
    "e-cliquez sur une cotisation pour la modifier."
        '
        'rdFactMvt_No
        '
        Me.rdFactMvt_No.Location = New System.Drawing.Point(85, 25)
        Me.rdFactMvt_No.Name = "rdFactMvt_No"
        Me.rdFactMvt_No.Size = New System.Drawing.Size(46, 20)
        Me.rdFactMvt_No.TabIndex = 6
        Me.rdFactMvt_No.Values.Text = "Non"
        '
        'rdFactMvt_Yes
        '
        Me.rdFactMvt_Yes.Checked = True
        Me.rdFactMvt_Yes.Location = New System.Drawing.Point(39, 25)
        Me.rdFactMvt_Yes.Name = "rdFactMvt_Yes"
        Me.rdFactMvt_Yes.Size = New System.Drawing.Size(42, 20)
        Me.rdFactMvt_Yes.TabIndex = 9
        Me.rdFactMvt_Yes.Values.Text = "Oui"
        '
        'Btn_Rechercher
        '
        Me.Btn_Rechercher.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Rechercher.Enabled = False
        Me.Btn_Rechercher.Location = New System.Drawing.Point(652, 64)
        Me.Btn_Rechercher.Name = "Btn_Rechercher"
        Me.Btn_Rechercher.Size = New System.Drawing.Size(91, 26)
        Me.Btn_Rechercher.TabIndex = 13
        Me.Btn_Rechercher.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Rechercher.Values.Image = CType(resources.GetObject("Btn_Rechercher.Values.Image"), System.Drawing.Image)
        Me.Btn_Rechercher.Values.Text = "Rechercher"
        '
        'Btn_Fermer
        '
        Me.Btn_Fermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Fermer.Location = New System.Drawing.Point(652, 96)
        Me.Btn_Fermer.Name = "Btn_Fermer"
        Me.Btn_Fermer.Size = New System.Drawing.Size(91, 26)
        Me.Btn_Fermer.TabIndex = 11
        Me.Btn_Fermer.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"), System.Drawing.Image)
        Me.Btn_Fermer.Values.Text = "Fermer"
        '
        'hgrCotisations
        '
        Me.hgrCotisations.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.hgrCotisations.HeaderVisibleSecondary = False
        Me.hgrCotisations.Location = New System.Drawing.Point(0, 171)
        Me.hgrCotisations.Name = "hgrCotisations"
        '
        'hgrCotisations.Panel
        '
        Me.hgrCotisations.Panel.Controls.Add(Me.dGridCotisations)
        Me.hgrCotisations.Size = New System.Drawing.Size(758, 339)
        Me.hgrCotisations.TabIndex = 0
        Me.hgrCotisations.ValuesPrimary.Description = "Nb : {0}"
        Me.hgrCotisations.ValuesPrimary.Heading = "Liste des cotisations"
        Me.hgrCotisations.ValuesPrimary.Image = CType(resources.GetObject("hgrCotisations.ValuesPrimary.Image"), System.Drawing.Image)
        '
        'dGridCotisations
        '
        Me.dGridCotisations.AllowUserToAddRows = False
        Me.dGridCotisations.AllowUserToDeleteRows = False
        Me.dGridCotisations.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dGridCotisations.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dGridCotisations.AutoGenerateColumns = False
        Me.dGridCotisations.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGridCotisations.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_AvecRemiseNotifElectronique, Me.Col_NombreMouvementPapier, Me.Col_NbBovinsCalcule, Me.DifferenceBovins, Me.col_TauxNotifElectronique, Me.Col_DateMinimumAboNotifBovin, Me.LibelleTypeFacture, Me.TotalTtc, Me.NumTiers, Me.NomDataGridViewTextBoxColumn, Me.CommuneDataGridViewTextBoxColumn})
        Me.dGridCotisations.DataSource = Me.dBindCotisations
        Me.dGridCotisations.DisableContextMenu = False
        Me.dGridCotisations.DisableTopLeftMenu = False
        Me.dGridCotisations.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dGridCotisations.HideOuterBorders = True
        Me.dGridCotisations.Location = New System.Drawing.Point(0, 0)
        Me.dGridCotisations.Name = "dGridCotisations"
        Me.dGridCotisations.ReadOnly = True
        Me.dGridCotisations.RowHeadersWidth = 20
        Me.dGridCotisations.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dGridCotisations.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridCotisations.Size = New System.Drawing.Size(756, 307)
        Me.dGridCotisations.TabIndex = 0
        '
        'col_AvecRemiseNotifElectronique
        '
        Me.col_AvecRemiseNotifElectronique.DataPropertyName = "AvecFactMouvements"
        Me.col_AvecRemiseNotifElectronique.Frozen = True
        Me.col_AvecRemiseNotifElectronique.HeaderText = "Fact. Mvt"
        Me.col_AvecRemiseNotifElectronique.Name = "col_AvecRemiseNotifElectronique"
        Me.col_AvecRemiseNotifElectronique.ReadOnly = True
        Me.col_AvecRemiseNotifElectronique.Width = 70
        '
        'Col_NombreMouvementPapier
        '
        Me.Col_NombreMouvementPapier.DataPropertyName = "NombreMouvementPapier"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Col_NombreMouvementPapier.DefaultCellStyle = DataGridViewCellStyle2
        Me.Col_NombreMouvementPapier.Frozen = True
        Me.Col_NombreMouvementPapier.HeaderText = "Mvt Papier"
        Me.Col_NombreMouvementPapier.Name = "Col_NombreMouvementPapier"
        Me.Col_NombreMouvementPapier.ReadOnly = True
        Me.Col_NombreMouvementPapier.Width = 80
        '
        'Col_NbBovinsCalcule
        '
        Me.Col_NbBovinsCalcule.DataPropertyName = "NombreMouvementElectronique"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Col_NbBovinsCalcule.DefaultCellStyle = DataGridViewCellStyle3
        Me.Col_NbBovinsCalcule.Frozen = True
        Me.Col_NbBovinsCalcule.HeaderText = "Mvt Elec."
        Me.Col_NbBovinsCalcule.Name = "Col_NbBovinsCalcule"
        Me.Col_NbBovinsCalcule.ReadOnly = True
        Me.Col_NbBovinsCalcule.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Col_NbBovinsCalcule.Width = 80
        '
        'DifferenceBovins
        '
        Me.DifferenceBovins.DataPropertyName = "NombreMouvementIgnore"
        Me.DifferenceBovins.Frozen = True
        Me.DifferenceBovins.HeaderText = "Mvt Ign."
        Me.DifferenceBovins.Name = "DifferenceBovins"
        Me.DifferenceBovins.ReadOnly = True
        Me.DifferenceBovins.Width = 50
        '
        'col_TauxNotifElectronique
        '
        Me.col_TauxNotifElectronique.DataPropertyName = "LibelleTauxMouvementElectronique"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "P2"
        Me.col_TauxNotifElectronique.DefaultCellStyle = DataGridViewCellStyle4
        Me.col_TauxNotifElectronique.Frozen = True
        Me.col_TauxNotifElectronique.HeaderText = "Tx Elec."
        Me.col_TauxNotifElectronique.Name = "col_TauxNotifElectronique"
        Me.col_TauxNotifElectronique.ReadOnly = True
        Me.col_TauxNotifElectronique.Width = 70
        '
        'Col_DateMinimumAboNotifBovin
        '
        Me.Col_DateMinimumAboNotifBovin.DataPropertyName = "DateMinimumAboNotifBovin"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Col_DateMinimumAboNotifBovin.DefaultCellStyle = DataGridViewCellStyle5
        Me.Col_DateMinimumAboNotifBovin.Frozen = True
        Me.Col_DateMinimumAboNotifBovin.HeaderText = "Dt. Min. Abo."
        Me.Col_DateMinimumAboNotifBovin.Name = "Col_DateMinimumAboNotifBovin"
        Me.Col_DateMinimumAboNotifBovin.ReadOnly = True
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
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "C2"
        Me.TotalTtc.DefaultCellStyle = DataGridViewCellStyle6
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
        Me.NumTiers.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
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
        Me.dBindCotisations.DataSource = GetType(Lordaren.Facturation.Objets.Cotisation)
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
        Me.KryptonGroup1.Panel.Controls.Add(Me.grpMvtElec)
        Me.KryptonGroup1.Panel.Controls.Add(Me.grpMvtPapier)
        Me.KryptonGroup1.Panel.Controls.Add(Me.grpFactMvt)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbEspece)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbTypeCotisation)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlOrganisme)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlAnnee)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Btn_Fermer)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Btn_Rechercher)
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Label1)
        Me.KryptonGroup1.Size = New System.Drawing.Size(758, 159)
        Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup1.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup1.TabIndex = 0
        '
        'grpMvtElec
        '
        Me.grpMvtElec.GroupBackStyle = Krypton.Toolkit.PaletteBackStyle.GroupPanelAlternate
        Me.grpMvtElec.Location = New System.Drawing.Point(407, 64)
        Me.grpMvtElec.Name = "grpMvtElec"
        '
        'grpMvtElec.Panel
        '
        Me.grpMvtElec.Panel.Controls.Add(Me.ckMvtElec)
        Me.grpMvtElec.Panel.Controls.Add(Me.rdMvtElec_Yes)
        Me.grpMvtElec.Panel.Controls.Add(Me.rdMvtElec_No)
        Me.grpMvtElec.Size = New System.Drawing.Size(239, 59)
        Me.grpMvtElec.TabIndex = 16
        Me.grpMvtElec.Values.Heading = ""
        '
        'ckMvtElec
        '
        Me.ckMvtElec.Location = New System.Drawing.Point(3, 3)
        Me.ckMvtElec.Name = "ckMvtElec"
        Me.ckMvtElec.Size = New System.Drawing.Size(245, 20)
        Me.ckMvtElec.TabIndex = 15
        Me.ckMvtElec.Values.Text = "Présence de mouvements ""électronique"""
        '
        'rdMvtElec_Yes
        '
        Me.rdMvtElec_Yes.Checked = True
        Me.rdMvtElec_Yes.Location = New System.Drawing.Point(63, 25)
        Me.rdMvtElec_Yes.Name = "rdMvtElec_Yes"
        Me.rdMvtElec_Yes.Size = New System.Drawing.Size(42, 20)
        Me.rdMvtElec_Yes.TabIndex = 9
        Me.rdMvtElec_Yes.Values.Text = "Oui"
        '
        'rdMvtElec_No
        '
        Me.rdMvtElec_No.Location = New System.Drawing.Point(109, 25)
        Me.rdMvtElec_No.Name = "rdMvtElec_No"
        Me.rdMvtElec_No.Size = New System.Drawing.Size(46, 20)
        Me.rdMvtElec_No.TabIndex = 6
        Me.rdMvtElec_No.Values.Text = "Non"
        '
        'grpMvtPapier
        '
        Me.grpMvtPapier.GroupBackStyle = Krypton.Toolkit.PaletteBackStyle.GroupPanelAlternate
        Me.grpMvtPapier.Location = New System.Drawing.Point(196, 63)
        Me.grpMvtPapier.Name = "grpMvtPapier"
        '
        'grpMvtPapier.Panel
        '
        Me.grpMvtPapier.Panel.Controls.Add(Me.ckMvtPapier)
        Me.grpMvtPapier.Panel.Controls.Add(Me.rdMvtPapier_Yes)
        Me.grpMvtPapier.Panel.Controls.Add(Me.rdMvtPapier_No)
        Me.grpMvtPapier.Size = New System.Drawing.Size(205, 59)
        Me.grpMvtPapier.TabIndex = 15
        Me.grpMvtPapier.Values.Heading = ""
        '
        'ckMvtPapier
        '
        Me.ckMvtPapier.Location = New System.Drawing.Point(3, 3)
        Me.ckMvtPapier.Name = "ckMvtPapier"
        Me.ckMvtPapier.Size = New System.Drawing.Size(211, 20)
        Me.ckMvtPapier.TabIndex = 15
        Me.ckMvtPapier.Values.Text = "Présence de mouvements ""papier"""
        '
        'rdMvtPapier_Yes
        '
        Me.rdMvtPapier_Yes.Checked = True
        Me.rdMvtPapier_Yes.Location = New System.Drawing.Point(63, 25)
        Me.rdMvtPapier_Yes.Name = "rdMvtPapier_Yes"
        Me.rdMvtPapier_Yes.Size = New System.Drawing.Size(42, 20)
        Me.rdMvtPapier_Yes.TabIndex = 9
        Me.rdMvtPapier_Yes.Values.Text = "Oui"
        '
        'rdMvtPapier_No
        '
        Me.rdMvtPapier_No.Location = New System.Drawing.Point(109, 25)
        Me.rdMvtPapier_No.Name = "rdMvtPapier_No"
        Me.rdMvtPapier_No.Size = New System.Drawing.Size(46, 20)
        Me.rdMvtPapier_No.TabIndex = 6
        Me.rdMvtPapier_No.Values.Text = "Non"
        '
        'grpFactMvt
        '
        Me.grpFactMvt.GroupBackStyle = Krypton.Toolkit.PaletteBackStyle.GroupPanelAlternate
        Me.grpFactMvt.Location = New System.Drawing.Point(9, 63)
        Me.grpFactMvt.Name = "grpFactMvt"
        '
        'grpFactMvt.Panel
        '
        Me.grpFactMvt.Panel.Controls.Add(Me.ckFactMvt)
        Me.grpFactMvt.Panel.Controls.Add(Me.rdFactMvt_Yes)
        Me.grpFactMvt.Panel.Controls.Add(Me.rdFactMvt_No)
        Me.grpFactMvt.Size = New System.Drawing.Size(181, 59)
        Me.grpFactMvt.TabIndex = 14
        Me.grpFactMvt.Values.Heading = ""
        '
        'ckFactMvt
        '
        Me.ckFactMvt.Location = New System.Drawing.Point(3, 3)
        Me.ckFactMvt.Name = "ckFactMvt"
        Me.ckFactMvt.Size = New System.Drawing.Size(181, 20)
        Me.ckFactMvt.TabIndex = 15
        Me.ckFactMvt.Values.Text = "Facturation des mouvements"
        '
        'cmbEspece
        '
        Me.cmbEspece.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Arrondi
        Me.cmbEspece.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEspece.Location = New System.Drawing.Point(268, 33)
        Me.cmbEspece.Name = "cmbEspece"
        Me.cmbEspece.Size = New System.Drawing.Size(118, 22)
        Me.cmbEspece.TabIndex = 3
        Me.cmbEspece.Titre = "Espèce"
        '
        'cmbTypeCotisation
        '
        Me.cmbTypeCotisation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTypeCotisation.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Arrondi
        Me.cmbTypeCotisation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTypeCotisation.Location = New System.Drawing.Point(392, 33)
        Me.cmbTypeCotisation.Name = "cmbTypeCotisation"
        Me.cmbTypeCotisation.Size = New System.Drawing.Size(351, 22)
        Me.cmbTypeCotisation.TabIndex = 4
        Me.cmbTypeCotisation.Titre = "Type"
        '
        'ctlOrganisme
        '
        Me.ctlOrganisme.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Arrondi
        Me.ctlOrganisme.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlOrganisme.LoadMode = Lordaren.Winforms.KryptonToolkit.Controls.CtlOrganismeLoadMode.Vendeurs
        Me.ctlOrganisme.Location = New System.Drawing.Point(9, 33)
        Me.ctlOrganisme.Name = "ctlOrganisme"
        Me.ctlOrganisme.Size = New System.Drawing.Size(147, 22)
        Me.ctlOrganisme.TabIndex = 1
        '
        'ctlAnnee
        '
        Me.ctlAnnee.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Arrondi
        Me.ctlAnnee.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlAnnee.Location = New System.Drawing.Point(162, 33)
        Me.ctlAnnee.Name = "ctlAnnee"
        Me.ctlAnnee.Size = New System.Drawing.Size(98, 22)
        Me.ctlAnnee.TabIndex = 2
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.LabelStyle = Krypton.Toolkit.LabelStyle.GroupBoxCaptionPanel
        Me.KryptonLabel1.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(198, 29)
        Me.KryptonLabel1.TabIndex = 0
        Me.KryptonLabel1.Values.Text = "Paramètres généraux"
        '
        'cdFactMvt
        '
        Me.cdFactMvt.ImageSmall = CType(resources.GetObject("cdFactMvt.ImageSmall"), System.Drawing.Image)
        Me.cdFactMvt.Text = "Facturer les mouvements"
        '
        'cdNoFactMvt
        '
        Me.cdNoFactMvt.ImageSmall = CType(resources.GetObject("cdNoFactMvt.ImageSmall"), System.Drawing.Image)
        Me.cdNoFactMvt.Text = "Ne pas facturer les mouvements"
        '
        'VerifCotisationMvtBovin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(758, 535)
        Me.Controls.Add(Me.KryptonGroup1)
        Me.Controls.Add(Me.hgrCotisations)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(766, 569)
        Me.Name = "VerifCotisationMvtBovin"
        Me.ShowStatusStrip = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Facturation - Cotisation - Vérification des cotisations extraites sur mouvement" &
    "s bovins"
        Me.Controls.SetChildIndex(Me.hgrCotisations, 0)
        Me.Controls.SetChildIndex(Me.KryptonGroup1, 0)
        CType(Me.hgrCotisations.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.hgrCotisations.Panel.ResumeLayout(False)
        CType(Me.hgrCotisations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGridCotisations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindCotisations, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup1.Panel.ResumeLayout(False)
        Me.KryptonGroup1.Panel.PerformLayout()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMvtElec.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMvtElec.Panel.ResumeLayout(False)
        Me.grpMvtElec.Panel.PerformLayout()
        CType(Me.grpMvtElec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpMvtPapier.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpMvtPapier.Panel.ResumeLayout(False)
        Me.grpMvtPapier.Panel.PerformLayout()
        CType(Me.grpMvtPapier, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grpFactMvt.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpFactMvt.Panel.ResumeLayout(False)
        Me.grpFactMvt.Panel.PerformLayout()
        CType(Me.grpFactMvt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEspece, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTypeCotisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlOrganisme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Btn_Fermer As Krypton.Toolkit.KryptonButton
    Friend WithEvents dBindCotisations As BindingSource
    Friend WithEvents NbBovinsDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents DtEditLivreBovinDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents Btn_Rechercher As Krypton.Toolkit.KryptonButton
    Friend WithEvents rdFactMvt_No As Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents rdFactMvt_Yes As Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents Label1 As Krypton.Toolkit.KryptonLabel
    Friend WithEvents hgrCotisations As Krypton.Toolkit.KryptonHeaderGroup

    Friend WithEvents dGridCotisations As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Friend WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
    Friend WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel
    Friend WithEvents ctlOrganisme As Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector
    Friend WithEvents ctlAnnee As GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector
    Friend WithEvents cmbEspece As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Friend WithEvents cmbTypeCotisation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Friend WithEvents cdFactMvt As Krypton.Toolkit.KryptonCommand
    Friend WithEvents cdNoFactMvt As Krypton.Toolkit.KryptonCommand
    Friend WithEvents ckFactMvt As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents grpFactMvt As Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents grpMvtElec As Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents ckMvtElec As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents rdMvtElec_Yes As Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents rdMvtElec_No As Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents grpMvtPapier As Krypton.Toolkit.KryptonGroupBox
    Friend WithEvents ckMvtPapier As Krypton.Toolkit.KryptonCheckBox
    Friend WithEvents rdMvtPapier_Yes As Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents rdMvtPapier_No As Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents col_AvecRemiseNotifElectronique As DataGridViewCheckBoxColumn
    Friend WithEvents Col_NombreMouvementPapier As DataGridViewTextBoxColumn
    Friend WithEvents Col_NbBovinsCalcule As DataGridViewTextBoxColumn
    Friend WithEvents DifferenceBovins As DataGridViewTextBoxColumn
    Friend WithEvents col_TauxNotifElectronique As DataGridViewTextBoxColumn
    Friend WithEvents Col_DateMinimumAboNotifBovin As DataGridViewTextBoxColumn
    Friend WithEvents LibelleTypeFacture As DataGridViewTextBoxColumn
    Friend WithEvents TotalTtc As DataGridViewTextBoxColumn
    Friend WithEvents NumTiers As DataGridViewTextBoxColumn
    Friend WithEvents NomDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
    Friend WithEvents CommuneDataGridViewTextBoxColumn As DataGridViewTextBoxColumn
End Class
End Namespace
