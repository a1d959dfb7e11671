Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class MiseFacturationCotisation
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MiseFacturationCotisation))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Btn_Rechercher = New Krypton.Toolkit.KryptonButton()
        Me.Btn_Fermer = New Krypton.Toolkit.KryptonButton()
        Me.Btn_OterMiseEnFact = New Krypton.Toolkit.KryptonButton()
        Me.Btn_MettreEnFact = New Krypton.Toolkit.KryptonButton()
        Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        Me.cmbEspece = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.cmbTypeCotisation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.ctlDepartement = New Lordaren.Winforms.KryptonToolkit.Controls.DepartementSelector()
        Me.panCategorieBovin = New Krypton.Toolkit.KryptonPanel()
        Me.ckElevCPLV = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckElevCPV = New Krypton.Toolkit.KryptonCheckBox()
        Me.ckElevCPL = New Krypton.Toolkit.KryptonCheckBox()
        Me.KryptonLabel4 = New Krypton.Toolkit.KryptonLabel()
        Me.ckElevHCP = New Krypton.Toolkit.KryptonCheckBox()
        Me.ctlOrganisme = New Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector()
        Me.ctlAnnee = New GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector()
        Me.KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonGroup2 = New Krypton.Toolkit.KryptonGroup()
        Me.dGridFactures = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.Selected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.LibStatutCourt = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NumTiers = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtMiseEnFact = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LibNumOrdre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DtLimitePaiement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TotalTTC = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.NomDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CommuneDataGridViewTextBoxColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dBindFactures = New System.Windows.Forms.BindingSource(Me.components)
        Me.KryptonLabel2 = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonGroup3 = New Krypton.Toolkit.KryptonGroup()
        Me.txtDtLimite = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.txtDtMiseEnFact = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.MultiSelectCotisations = New GallaTor.Winforms.KryptonToolkit.Controls.MultiSelect()
        Me.KryptonLabel3 = New Krypton.Toolkit.KryptonLabel()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup1.Panel.SuspendLayout()
        CType(Me.cmbEspece, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTypeCotisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlDepartement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panCategorieBovin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panCategorieBovin.SuspendLayout()
        CType(Me.ctlOrganisme, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup2.Panel.SuspendLayout()
        CType(Me.dGridFactures, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindFactures, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup3.Panel.SuspendLayout()
        CType(Me.txtDtLimite, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDtMiseEnFact, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MultiSelectCotisations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Rechercher
        '
        Me.Btn_Rechercher.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Rechercher.Location = New System.Drawing.Point(646, 55)
        Me.Btn_Rechercher.Name = "Btn_Rechercher"
        Me.Btn_Rechercher.Size = New System.Drawing.Size(102, 26)
        Me.Btn_Rechercher.TabIndex = 8
        Me.Btn_Rechercher.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Rechercher.Values.Image = CType(resources.GetObject("Btn_Rechercher.Values.Image"), System.Drawing.Image)
        Me.Btn_Rechercher.Values.Text = "Rechercher"
        '
        'Btn_Fermer
        '
        Me.Btn_Fermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Fermer.Location = New System.Drawing.Point(646, 26)
        Me.Btn_Fermer.Name = "Btn_Fermer"
        Me.Btn_Fermer.Size = New System.Drawing.Size(102, 26)
        Me.Btn_Fermer.TabIndex = 7
        Me.Btn_Fermer.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"), System.Drawing.Image)
        Me.Btn_Fermer.Values.Text = "Fermer"
        '
        'Btn_OterMiseEnFact
        '
        Me.Btn_OterMiseEnFact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_OterMiseEnFact.Location = New System.Drawing.Point(561, 8)
        Me.Btn_OterMiseEnFact.Name = "Btn_OterMiseEnFact"
        Me.Btn_OterMiseEnFact.Size = New System.Drawing.Size(187, 24)
        Me.Btn_OterMiseEnFact.TabIndex = 5
        Me.Btn_OterMiseEnFact.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_OterMiseEnFact.Values.Image = CType(resources.GetObject("Btn_OterMiseEnFact.Values.Image"), System.Drawing.Image)
        Me.Btn_OterMiseEnFact.Values.Text = "Oter mise en facturation"
        '
        'Btn_MettreEnFact
        '
        Me.Btn_MettreEnFact.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_MettreEnFact.Location = New System.Drawing.Point(561, 35)
        Me.Btn_MettreEnFact.Name = "Btn_MettreEnFact"
        Me.Btn_MettreEnFact.Size = New System.Drawing.Size(187, 24)
        Me.Btn_MettreEnFact.TabIndex = 4
        Me.Btn_MettreEnFact.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_MettreEnFact.Values.Image = CType(resources.GetObject("Btn_MettreEnFact.Values.Image"), System.Drawing.Image)
        Me.Btn_MettreEnFact.Values.Text = "Mettre en facturation"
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
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbEspece)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbTypeCotisation)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlDepartement)
        Me.KryptonGroup1.Panel.Controls.Add(Me.panCategorieBovin)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlOrganisme)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlAnnee)
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Btn_Fermer)
        Me.KryptonGroup1.Panel.Controls.Add(Me.Btn_Rechercher)
        Me.KryptonGroup1.Size = New System.Drawing.Size(758, 94)
        Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup1.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup1.TabIndex = 0
        '
        'cmbEspece
        '
        Me.cmbEspece.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.ControlParentBackcolor
        Me.cmbEspece.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbEspece.Location = New System.Drawing.Point(262, 29)
        Me.cmbEspece.Name = "cmbEspece"
        Me.cmbEspece.Size = New System.Drawing.Size(118, 22)
        Me.cmbEspece.TabIndex = 3
        Me.cmbEspece.Titre = "Espèce"
        '
        'cmbTypeCotisation
        '
        Me.cmbTypeCotisation.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.ControlParentBackcolor
        Me.cmbTypeCotisation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTypeCotisation.Location = New System.Drawing.Point(386, 29)
        Me.cmbTypeCotisation.Name = "cmbTypeCotisation"
        Me.cmbTypeCotisation.Size = New System.Drawing.Size(243, 22)
        Me.cmbTypeCotisation.TabIndex = 4
        Me.cmbTypeCotisation.Titre = "Type"
        '
        'ctlDepartement
        '
        Me.ctlDepartement.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.ControlParentBackcolor
        Me.ctlDepartement.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlDepartement.Location = New System.Drawing.Point(386, 58)
        Me.ctlDepartement.Name = "ctlDepartement"
        Me.ctlDepartement.Size = New System.Drawing.Size(147, 22)
        Me.ctlDepartement.TabIndex = 6
        Me.ctlDepartement.Titre = "Dept."
        '
        'panCategorieBovin
        '
        Me.panCategorieBovin.Controls.Add(Me.ckElevCPLV)
        Me.panCategorieBovin.Controls.Add(Me.ckElevCPV)
        Me.panCategorieBovin.Controls.Add(Me.ckElevCPL)
        Me.panCategorieBovin.Controls.Add(Me.KryptonLabel4)
        Me.panCategorieBovin.Controls.Add(Me.ckElevHCP)
        Me.panCategorieBovin.Location = New System.Drawing.Point(5, 58)
        Me.panCategorieBovin.Name = "panCategorieBovin"
        Me.panCategorieBovin.PanelBackStyle = Krypton.Toolkit.PaletteBackStyle.PanelAlternate
        Me.panCategorieBovin.Size = New System.Drawing.Size(375, 21)
        Me.panCategorieBovin.TabIndex = 5
        '
        'ckElevCPLV
        '
        Me.ckElevCPLV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckElevCPLV.Checked = True
        Me.ckElevCPLV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckElevCPLV.Location = New System.Drawing.Point(318, 3)
        Me.ckElevCPLV.Name = "ckElevCPLV"
        Me.ckElevCPLV.Size = New System.Drawing.Size(52, 20)
        Me.ckElevCPLV.TabIndex = 4
        Me.ckElevCPLV.Values.Text = "CPLV"
        '
        'ckElevCPV
        '
        Me.ckElevCPV.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckElevCPV.Checked = True
        Me.ckElevCPV.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckElevCPV.Location = New System.Drawing.Point(264, 3)
        Me.ckElevCPV.Name = "ckElevCPV"
        Me.ckElevCPV.Size = New System.Drawing.Size(46, 20)
        Me.ckElevCPV.TabIndex = 3
        Me.ckElevCPV.Values.Text = "CPV"
        '
        'ckElevCPL
        '
        Me.ckElevCPL.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckElevCPL.Checked = True
        Me.ckElevCPL.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckElevCPL.Location = New System.Drawing.Point(214, 3)
        Me.ckElevCPL.Name = "ckElevCPL"
        Me.ckElevCPL.Size = New System.Drawing.Size(44, 20)
        Me.ckElevCPL.TabIndex = 2
        Me.ckElevCPL.Values.Text = "CPL"
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Location = New System.Drawing.Point(4, 3)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(140, 20)
        Me.KryptonLabel4.TabIndex = 0
        Me.KryptonLabel4.Values.Text = "Catégorie à rechercher :"
        '
        'ckElevHCP
        '
        Me.ckElevHCP.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ckElevHCP.Checked = True
        Me.ckElevHCP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckElevHCP.Location = New System.Drawing.Point(160, 3)
        Me.ckElevHCP.Name = "ckElevHCP"
        Me.ckElevHCP.Size = New System.Drawing.Size(47, 20)
        Me.ckElevHCP.TabIndex = 1
        Me.ckElevHCP.Values.Text = "HCP"
        '
        'ctlOrganisme
        '
        Me.ctlOrganisme.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.ControlParentBackcolor
        Me.ctlOrganisme.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlOrganisme.LoadMode = Lordaren.Winforms.KryptonToolkit.Controls.CtlOrganismeLoadMode.CouvrantCampagne
        Me.ctlOrganisme.Location = New System.Drawing.Point(5, 29)
        Me.ctlOrganisme.Name = "ctlOrganisme"
        Me.ctlOrganisme.Size = New System.Drawing.Size(147, 22)
        Me.ctlOrganisme.TabIndex = 1
        '
        'ctlAnnee
        '
        Me.ctlAnnee.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.ControlParentBackcolor
        Me.ctlAnnee.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlAnnee.Location = New System.Drawing.Point(158, 29)
        Me.ctlAnnee.Name = "ctlAnnee"
        Me.ctlAnnee.Size = New System.Drawing.Size(98, 22)
        Me.ctlAnnee.TabIndex = 2
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.LabelStyle = Krypton.Toolkit.LabelStyle.TitleControl
        Me.KryptonLabel1.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(198, 29)
        Me.KryptonLabel1.TabIndex = 0
        Me.KryptonLabel1.Values.Text = "Paramètres généraux"
        '
        'KryptonGroup2
        '
        Me.KryptonGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup2.Location = New System.Drawing.Point(0, 106)
        Me.KryptonGroup2.Name = "KryptonGroup2"
        '
        'KryptonGroup2.Panel
        '
        Me.KryptonGroup2.Panel.Controls.Add(Me.dGridFactures)
        Me.KryptonGroup2.Panel.Controls.Add(Me.KryptonLabel2)
        Me.KryptonGroup2.Size = New System.Drawing.Size(758, 324)
        Me.KryptonGroup2.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup2.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup2.TabIndex = 1
        '
        'dGridFactures
        '
        Me.dGridFactures.AllowUserToAddRows = False
        Me.dGridFactures.AllowUserToDeleteRows = False
        Me.dGridFactures.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dGridFactures.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dGridFactures.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dGridFactures.AutoGenerateColumns = False
        Me.dGridFactures.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGridFactures.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Selected, Me.LibStatutCourt, Me.NumTiers, Me.DtMiseEnFact, Me.LibNumOrdre, Me.DtLimitePaiement, Me.TotalTTC, Me.NomDataGridViewTextBoxColumn, Me.CommuneDataGridViewTextBoxColumn})
        Me.dGridFactures.DataSource = Me.dBindFactures
        Me.dGridFactures.DisableContextMenu = False
        Me.dGridFactures.DisableTopLeftMenu = False
        Me.dGridFactures.Location = New System.Drawing.Point(3, 33)
        Me.dGridFactures.Name = "dGridFactures"
        Me.dGridFactures.RowHeadersWidth = 20
        Me.dGridFactures.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dGridFactures.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridFactures.Size = New System.Drawing.Size(746, 282)
        Me.dGridFactures.TabIndex = 1
        '
        'Selected
        '
        Me.Selected.DataPropertyName = "Selected"
        Me.Selected.FillWeight = 20.0!
        Me.Selected.Frozen = True
        Me.Selected.HeaderText = "*"
        Me.Selected.Name = "Selected"
        Me.Selected.Width = 20
        '
        'LibStatutCourt
        '
        Me.LibStatutCourt.DataPropertyName = "LibelleStatutCourt"
        Me.LibStatutCourt.FillWeight = 80.0!
        Me.LibStatutCourt.Frozen = True
        Me.LibStatutCourt.HeaderText = "Statut"
        Me.LibStatutCourt.Name = "LibStatutCourt"
        Me.LibStatutCourt.ReadOnly = True
        Me.LibStatutCourt.Width = 80
        '
        'NumTiers
        '
        Me.NumTiers.DataPropertyName = "IdentifiantTiers"
        Me.NumTiers.FillWeight = 80.0!
        Me.NumTiers.Frozen = True
        Me.NumTiers.HeaderText = "N° Tiers"
        Me.NumTiers.Name = "NumTiers"
        Me.NumTiers.ReadOnly = True
        Me.NumTiers.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.NumTiers.Width = 80
        '
        'DtMiseEnFact
        '
        Me.DtMiseEnFact.DataPropertyName = "DateMiseFacturation"
        Me.DtMiseEnFact.FillWeight = 70.0!
        Me.DtMiseEnFact.Frozen = True
        Me.DtMiseEnFact.HeaderText = "Dt. fact."
        Me.DtMiseEnFact.Name = "DtMiseEnFact"
        Me.DtMiseEnFact.ReadOnly = True
        Me.DtMiseEnFact.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtMiseEnFact.ToolTipText = "Date de mise en facturation"
        Me.DtMiseEnFact.Width = 70
        '
        'LibNumOrdre
        '
        Me.LibNumOrdre.DataPropertyName = "LibelleNumeroOrdre"
        Me.LibNumOrdre.FillWeight = 70.0!
        Me.LibNumOrdre.Frozen = True
        Me.LibNumOrdre.HeaderText = "N° ordre"
        Me.LibNumOrdre.Name = "LibNumOrdre"
        Me.LibNumOrdre.ReadOnly = True
        Me.LibNumOrdre.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.LibNumOrdre.ToolTipText = "N° d'ordre de la facture"
        Me.LibNumOrdre.Width = 70
        '
        'DtLimitePaiement
        '
        Me.DtLimitePaiement.DataPropertyName = "DateLimitePaiement"
        Me.DtLimitePaiement.FillWeight = 70.0!
        Me.DtLimitePaiement.Frozen = True
        Me.DtLimitePaiement.HeaderText = "Dt. limite"
        Me.DtLimitePaiement.Name = "DtLimitePaiement"
        Me.DtLimitePaiement.ReadOnly = True
        Me.DtLimitePaiement.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DtLimitePaiement.ToolTipText = "Date limite de paiement"
        Me.DtLimitePaiement.Width = 70
        '
        'TotalTTC
        '
        Me.TotalTTC.DataPropertyName = "LibelleTotalTtc"
        DataGridViewCellStyle2.Format = "C2"
        Me.TotalTTC.DefaultCellStyle = DataGridViewCellStyle2
        Me.TotalTTC.FillWeight = 80.0!
        Me.TotalTTC.Frozen = True
        Me.TotalTTC.HeaderText = "Total TTC"
        Me.TotalTTC.Name = "TotalTTC"
        Me.TotalTTC.ReadOnly = True
        Me.TotalTTC.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.TotalTTC.Width = 80
        '
        'NomDataGridViewTextBoxColumn
        '
        Me.NomDataGridViewTextBoxColumn.DataPropertyName = "Destinataire1"
        Me.NomDataGridViewTextBoxColumn.FillWeight = 200.0!
        Me.NomDataGridViewTextBoxColumn.HeaderText = "Nom"
        Me.NomDataGridViewTextBoxColumn.Name = "NomDataGridViewTextBoxColumn"
        Me.NomDataGridViewTextBoxColumn.ReadOnly = True
        Me.NomDataGridViewTextBoxColumn.Width = 200
        '
        'CommuneDataGridViewTextBoxColumn
        '
        Me.CommuneDataGridViewTextBoxColumn.DataPropertyName = "Commune"
        Me.CommuneDataGridViewTextBoxColumn.FillWeight = 150.0!
        Me.CommuneDataGridViewTextBoxColumn.HeaderText = "Commune"
        Me.CommuneDataGridViewTextBoxColumn.Name = "CommuneDataGridViewTextBoxColumn"
        Me.CommuneDataGridViewTextBoxColumn.ReadOnly = True
        Me.CommuneDataGridViewTextBoxColumn.Width = 150
        '
        'dBindFactures
        '
        Me.dBindFactures.AllowNew = False
        Me.dBindFactures.DataSource = GetType(Lordaren.Facturation.Objets.Facture)
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.LabelStyle = Krypton.Toolkit.LabelStyle.TitleControl
        Me.KryptonLabel2.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(187, 29)
        Me.KryptonLabel2.TabIndex = 0
        Me.KryptonLabel2.Values.Text = "Liste des cotisations"
        '
        'KryptonGroup3
        '
        Me.KryptonGroup3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup3.Location = New System.Drawing.Point(0, 436)
        Me.KryptonGroup3.Name = "KryptonGroup3"
        '
        'KryptonGroup3.Panel
        '
        Me.KryptonGroup3.Panel.Controls.Add(Me.txtDtLimite)
        Me.KryptonGroup3.Panel.Controls.Add(Me.txtDtMiseEnFact)
        Me.KryptonGroup3.Panel.Controls.Add(Me.MultiSelectCotisations)
        Me.KryptonGroup3.Panel.Controls.Add(Me.KryptonLabel3)
        Me.KryptonGroup3.Panel.Controls.Add(Me.Btn_OterMiseEnFact)
        Me.KryptonGroup3.Panel.Controls.Add(Me.Btn_MettreEnFact)
        Me.KryptonGroup3.Size = New System.Drawing.Size(758, 74)
        Me.KryptonGroup3.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
                    Or Krypton.Toolkit.PaletteDrawBorders.Left) _
                    Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup3.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup3.TabIndex = 2
        '
        'txtDtLimite
        '
        Me.txtDtLimite.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.ControlParentBackcolor
        Me.txtDtLimite.ClearOnDeletePressed = False
        Me.txtDtLimite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtLimite.LabelText = "Date limite de paiement"
        Me.txtDtLimite.Location = New System.Drawing.Point(298, 33)
        Me.txtDtLimite.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.txtDtLimite.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.txtDtLimite.Name = "txtDtLimite"
        Me.txtDtLimite.Size = New System.Drawing.Size(235, 21)
        Me.txtDtLimite.TabIndex = 3
        '
        'txtDtMiseEnFact
        '
        Me.txtDtMiseEnFact.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.ControlParentBackcolor
        Me.txtDtMiseEnFact.ClearOnDeletePressed = False
        Me.txtDtMiseEnFact.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDtMiseEnFact.LabelText = "Dt. mise en facturation"
        Me.txtDtMiseEnFact.Location = New System.Drawing.Point(59, 33)
        Me.txtDtMiseEnFact.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.txtDtMiseEnFact.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
        Me.txtDtMiseEnFact.Name = "txtDtMiseEnFact"
        Me.txtDtMiseEnFact.Size = New System.Drawing.Size(233, 21)
        Me.txtDtMiseEnFact.TabIndex = 2
        '
        'MultiSelectCotisations
        '
        Me.MultiSelectCotisations.Location = New System.Drawing.Point(3, 31)
        Me.MultiSelectCotisations.MaximumSize = New System.Drawing.Size(50, 25)
        Me.MultiSelectCotisations.MinimumSize = New System.Drawing.Size(50, 25)
        Me.MultiSelectCotisations.Name = "MultiSelectCotisations"
        Me.MultiSelectCotisations.Size = New System.Drawing.Size(50, 25)
        Me.MultiSelectCotisations.TabIndex = 1
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.LabelStyle = Krypton.Toolkit.LabelStyle.TitleControl
        Me.KryptonLabel3.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(311, 29)
        Me.KryptonLabel3.TabIndex = 0
        Me.KryptonLabel3.Values.Text = "Paramètres de mise en facturation"
        '
        'MiseFacturationCotisation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(758, 535)
        Me.Controls.Add(Me.KryptonGroup3)
        Me.Controls.Add(Me.KryptonGroup2)
        Me.Controls.Add(Me.KryptonGroup1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(766, 569)
        Me.Name = "MiseFacturationCotisation"
        Me.ShowInTaskbar = False
        Me.ShowStatusStrip = True
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Facturation - Mise en facturation des cotisations"
        Me.Controls.SetChildIndex(Me.KryptonGroup1, 0)
        Me.Controls.SetChildIndex(Me.KryptonGroup2, 0)
        Me.Controls.SetChildIndex(Me.KryptonGroup3, 0)
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup1.Panel.ResumeLayout(False)
        Me.KryptonGroup1.Panel.PerformLayout()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbEspece, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTypeCotisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlDepartement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panCategorieBovin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panCategorieBovin.ResumeLayout(False)
        Me.panCategorieBovin.PerformLayout()
        CType(Me.ctlOrganisme, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup2.Panel.ResumeLayout(False)
        Me.KryptonGroup2.Panel.PerformLayout()
        CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGridFactures, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindFactures, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup3.Panel.ResumeLayout(False)
        Me.KryptonGroup3.Panel.PerformLayout()
        CType(Me.KryptonGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDtLimite, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDtMiseEnFact, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MultiSelectCotisations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents Btn_Fermer As Krypton.Toolkit.KryptonButton
    Private WithEvents dBindFactures As Global.System.Windows.Forms.BindingSource
    Private WithEvents Btn_Rechercher As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_OterMiseEnFact As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_MettreEnFact As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
    Private WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonGroup2 As Krypton.Toolkit.KryptonGroup
    Private WithEvents dGridFactures As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents KryptonLabel2 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonGroup3 As Krypton.Toolkit.KryptonGroup
    Private WithEvents MultiSelectCotisations As GallaTor.Winforms.KryptonToolkit.Controls.MultiSelect
    Private WithEvents KryptonLabel3 As Krypton.Toolkit.KryptonLabel
    Private WithEvents ctlOrganisme As Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector
    Private WithEvents ctlAnnee As GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector
    Private WithEvents panCategorieBovin As Krypton.Toolkit.KryptonPanel
    Private WithEvents ckElevCPLV As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents ckElevCPV As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents ckElevCPL As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents KryptonLabel4 As Krypton.Toolkit.KryptonLabel
    Private WithEvents ckElevHCP As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents ctlDepartement As Lordaren.Winforms.KryptonToolkit.Controls.DepartementSelector
    Private WithEvents cmbEspece As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents cmbTypeCotisation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents txtDtMiseEnFact As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Private WithEvents txtDtLimite As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Private WithEvents Selected As System.Windows.Forms.DataGridViewCheckBoxColumn
    Private WithEvents LibStatutCourt As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NumTiers As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DtMiseEnFact As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents LibNumOrdre As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents DtLimitePaiement As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents TotalTTC As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents NomDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents CommuneDataGridViewTextBoxColumn As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
End Namespace
