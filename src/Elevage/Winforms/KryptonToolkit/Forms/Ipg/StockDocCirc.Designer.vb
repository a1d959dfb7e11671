Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("WinformsGenerator", "1.0.0.0")> _
Partial NotInheritable Class StockDocCirc
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(StockDocCirc))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim KryptonLabel1 As Krypton.Toolkit.KryptonLabel
        Me.Btn_Fermer = New Krypton.Toolkit.KryptonButton()
        Me.dial_Folder = New System.Windows.Forms.FolderBrowserDialog()
        Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        Me.panMajMvt = New Krypton.Toolkit.KryptonPanel()
        Me.panTiers = New Krypton.Toolkit.KryptonPanel()
        Me.txtNomCommuneTiers = New Krypton.Toolkit.KryptonTextBox()
        Me.dBindMajMvt = New System.Windows.Forms.BindingSource(Me.components)
        Me.ctlTiers = New Lordaren.Winforms.KryptonToolkit.Controls.TiersSelector()
        Me.lblTitreTiers = New Krypton.Toolkit.KryptonLabel()
        Me.lblUniqueId = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel8 = New Krypton.Toolkit.KryptonLabel()
        Me.txtCommentaire = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.Btn_Effacer = New Krypton.Toolkit.KryptonButton()
        Me.txtNbDocuments = New GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox()
        Me.radRetirer = New Krypton.Toolkit.KryptonRadioButton()
        Me.KryptonLabel7 = New Krypton.Toolkit.KryptonLabel()
        Me.btnModifier = New Krypton.Toolkit.KryptonButton()
        Me.btnSupprimer = New Krypton.Toolkit.KryptonButton()
        Me.radAjouter = New Krypton.Toolkit.KryptonRadioButton()
        Me.txtDtOperation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        Me.btnAjouter = New Krypton.Toolkit.KryptonButton()
        Me.cmbTypeOperation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.panEtatStock = New Krypton.Toolkit.KryptonPanel()
        Me.lblStockRamettes = New Krypton.Toolkit.KryptonLabel()
        Me.lblSuffixeRamettes = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel10 = New Krypton.Toolkit.KryptonLabel()
        Me.lblSuffixeCartons = New Krypton.Toolkit.KryptonLabel()
        Me.lblStockCartons = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel6 = New Krypton.Toolkit.KryptonLabel()
        Me.lblTitreStockRestantDocCirc = New Krypton.Toolkit.KryptonLabel()
        Me.lblNbStockDocRestant = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel2 = New Krypton.Toolkit.KryptonLabel()
        Me.btnNewMvt = New Krypton.Toolkit.KryptonButton()
        Me.KryptonLabel3 = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonGroup2 = New Krypton.Toolkit.KryptonGroup()
        Me.panFilter = New System.Windows.Forms.Panel()
        Me.btnFilterExploitation = New Krypton.Toolkit.KryptonButton()
        Me.btnFilterRaz = New Krypton.Toolkit.KryptonButton()
        Me.ctlTiersFilter = New Lordaren.Winforms.KryptonToolkit.Controls.TiersSelector()
        Me.KryptonLabel4 = New Krypton.Toolkit.KryptonLabel()
        Me.btnActualiser = New Krypton.Toolkit.KryptonButton()
        Me.dGridInventaire = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.colSourceMvtDocCirc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLibelleTypeOperation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLibelleDateOperation = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colLibelleNombreDocuments = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNumeroTiersFormatted = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDenominationTiers = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCommuneTiers = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCommentaire = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dBindInventaire = New System.Windows.Forms.BindingSource(Me.components)
        Me.KryptonLabel5 = New Krypton.Toolkit.KryptonLabel()
        KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup1.Panel.SuspendLayout()
        CType(Me.panMajMvt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMajMvt.SuspendLayout()
        CType(Me.panTiers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTiers.SuspendLayout()
        CType(Me.dBindMajMvt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlTiers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtCommentaire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNbDocuments, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDtOperation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTypeOperation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panEtatStock, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panEtatStock.SuspendLayout()
        CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup2.Panel.SuspendLayout()
        Me.panFilter.SuspendLayout()
        CType(Me.ctlTiersFilter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dGridInventaire, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindInventaire, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonLabel1
        '
        KryptonLabel1.Location = New System.Drawing.Point(9, 31)
        KryptonLabel1.Name = "KryptonLabel1"
        KryptonLabel1.Size = New System.Drawing.Size(96, 16)
        KryptonLabel1.TabIndex = 6
        KryptonLabel1.Values.Text = "Type d'extraction"
        '
        'Btn_Fermer
        '
        Me.Btn_Fermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Fermer.Location = New System.Drawing.Point(855, 569)
        Me.Btn_Fermer.Name = "Btn_Fermer"
        Me.Btn_Fermer.Size = New System.Drawing.Size(92, 25)
        Me.Btn_Fermer.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.Btn_Fermer.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.Btn_Fermer.TabIndex = 10
        Me.Btn_Fermer.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"), System.Drawing.Image)
        Me.Btn_Fermer.Values.Text = "Fermer"
        '
        'KryptonGroup1
        '
        Me.KryptonGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup1.Location = New System.Drawing.Point(3, 89)
        Me.KryptonGroup1.Name = "KryptonGroup1"
        '
        'KryptonGroup1.Panel
        '
        Me.KryptonGroup1.Panel.Controls.Add(Me.panMajMvt)
        Me.KryptonGroup1.Panel.Controls.Add(Me.panEtatStock)
        Me.KryptonGroup1.Panel.Controls.Add(Me.btnNewMvt)
        Me.KryptonGroup1.Size = New System.Drawing.Size(953, 148)
        Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup1.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup1.TabIndex = 0
        '
        'panMajMvt
        '
        Me.panMajMvt.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panMajMvt.Controls.Add(Me.panTiers)
        Me.panMajMvt.Controls.Add(Me.lblUniqueId)
        Me.panMajMvt.Controls.Add(Me.KryptonLabel8)
        Me.panMajMvt.Controls.Add(Me.txtCommentaire)
        Me.panMajMvt.Controls.Add(Me.Btn_Effacer)
        Me.panMajMvt.Controls.Add(Me.txtNbDocuments)
        Me.panMajMvt.Controls.Add(Me.radRetirer)
        Me.panMajMvt.Controls.Add(Me.KryptonLabel7)
        Me.panMajMvt.Controls.Add(Me.btnModifier)
        Me.panMajMvt.Controls.Add(Me.btnSupprimer)
        Me.panMajMvt.Controls.Add(Me.radAjouter)
        Me.panMajMvt.Controls.Add(Me.txtDtOperation)
        Me.panMajMvt.Controls.Add(Me.btnAjouter)
        Me.panMajMvt.Controls.Add(Me.cmbTypeOperation)
        Me.panMajMvt.Location = New System.Drawing.Point(6, 7)
        Me.panMajMvt.Name = "panMajMvt"
        Me.panMajMvt.PanelBackStyle = CType(19, Krypton.Toolkit.PaletteBackStyle)
        Me.panMajMvt.Size = New System.Drawing.Size(643, 127)
        Me.panMajMvt.TabIndex = 18
        Me.panMajMvt.Visible = False
        '
        'panTiers
        '
        Me.panTiers.Controls.Add(Me.txtNomCommuneTiers)
        Me.panTiers.Controls.Add(Me.ctlTiers)
        Me.panTiers.Controls.Add(Me.lblTitreTiers)
        Me.panTiers.Location = New System.Drawing.Point(6, 58)
        Me.panTiers.Name = "panTiers"
        Me.panTiers.PanelBackStyle = CType(19, Krypton.Toolkit.PaletteBackStyle)
        Me.panTiers.Size = New System.Drawing.Size(502, 30)
        Me.panTiers.TabIndex = 5
        '
        'txtNomCommuneTiers
        '
        Me.txtNomCommuneTiers.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtNomCommuneTiers.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindMajMvt, "NomCommuneTiers", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtNomCommuneTiers.Location = New System.Drawing.Point(220, 5)
        Me.txtNomCommuneTiers.Name = "txtNomCommuneTiers"
        Me.txtNomCommuneTiers.ReadOnly = True
        Me.txtNomCommuneTiers.Size = New System.Drawing.Size(279, 23)
        Me.txtNomCommuneTiers.TabIndex = 4
        Me.txtNomCommuneTiers.TabStop = False
        Me.txtNomCommuneTiers.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'dBindMajMvt
        '
        Me.dBindMajMvt.AllowNew = False
        Me.dBindMajMvt.DataSource = GetType(Lordaren.Facturation.Objets.MvtDocCirc)
        '
        'ctlTiers
        '
        Me.ctlTiers.AllowedTiers = CType(1, Lordaren.InterServices.Objets.TiersFilterMode)
        Me.ctlTiers.AutoLoadTiers = False
        Me.ctlTiers.BackStyleType = CType(1, GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType)
        Me.ctlTiers.DataBindings.Add(New System.Windows.Forms.Binding("NumeroTiers", Me.dBindMajMvt, "NumeroTiers", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.ctlTiers.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlTiers.Location = New System.Drawing.Point(94, 5)
        Me.ctlTiers.Name = "ctlTiers"
        Me.ctlTiers.Size = New System.Drawing.Size(120, 23)
        Me.ctlTiers.TabIndex = 3
        '
        'lblTitreTiers
        '
        Me.lblTitreTiers.Location = New System.Drawing.Point(3, 6)
        Me.lblTitreTiers.Name = "lblTitreTiers"
        Me.lblTitreTiers.Size = New System.Drawing.Size(89, 20)
        Me.lblTitreTiers.TabIndex = 2
        Me.lblTitreTiers.Values.Text = "Tiers concerné"
        '
        'lblUniqueId
        '
        Me.lblUniqueId.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblUniqueId.Location = New System.Drawing.Point(489, 31)
        Me.lblUniqueId.Name = "lblUniqueId"
        Me.lblUniqueId.Size = New System.Drawing.Size(59, 20)
        Me.lblUniqueId.TabIndex = 22
        Me.lblUniqueId.Values.Text = "ID : 1545"
        '
        'KryptonLabel8
        '
        Me.KryptonLabel8.LabelStyle = Krypton.Toolkit.LabelStyle.TitlePanel
        Me.KryptonLabel8.Location = New System.Drawing.Point(0, -3)
        Me.KryptonLabel8.Name = "KryptonLabel8"
        Me.KryptonLabel8.Size = New System.Drawing.Size(387, 29)
        Me.KryptonLabel8.TabIndex = 15
        Me.KryptonLabel8.Values.Text = "Saisie manuelle d'un mouvements de stock"
        '
        'txtCommentaire
        '
        Me.txtCommentaire.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtCommentaire.BackStyleType = CType(1, GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType)
        Me.txtCommentaire.DataBindings.Add(New System.Windows.Forms.Binding("Text", Me.dBindMajMvt, "Commentaire", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtCommentaire.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtCommentaire.LabelText = "Commentaire"
        Me.txtCommentaire.Location = New System.Drawing.Point(194, 90)
        Me.txtCommentaire.MaxLength = 250
        Me.txtCommentaire.Multiline = True
        Me.txtCommentaire.Name = "txtCommentaire"
        Me.txtCommentaire.Size = New System.Drawing.Size(351, 37)
        Me.txtCommentaire.TabIndex = 9
        Me.txtCommentaire.TextBackColor = System.Drawing.Color.Empty
        '
        'Btn_Effacer
        '
        Me.Btn_Effacer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Effacer.Location = New System.Drawing.Point(553, 4)
        Me.Btn_Effacer.Name = "Btn_Effacer"
        Me.Btn_Effacer.Size = New System.Drawing.Size(87, 25)
        Me.Btn_Effacer.TabIndex = 0
        Me.Btn_Effacer.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.Btn_Effacer.Values.Image = CType(resources.GetObject("Btn_Effacer.Values.Image"), System.Drawing.Image)
        Me.Btn_Effacer.Values.Text = "Effacer"
        '
        'txtNbDocuments
        '
        Me.txtNbDocuments.ContentBackColor = System.Drawing.Color.Empty
        Me.txtNbDocuments.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindMajMvt, "NombreDocuments", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtNbDocuments.ErrorContentBackColor = System.Drawing.Color.LightSalmon
        Me.txtNbDocuments.ErrorTextColor = System.Drawing.Color.Red
        Me.txtNbDocuments.Location = New System.Drawing.Point(85, 99)
        Me.txtNbDocuments.MaximumDecimales = 0
        Me.txtNbDocuments.MaximumValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtNbDocuments.MinimumValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtNbDocuments.Name = "txtNbDocuments"
        Me.txtNbDocuments.Size = New System.Drawing.Size(48, 23)
        Me.txtNbDocuments.TabIndex = 7
        Me.txtNbDocuments.TextColor = System.Drawing.Color.Empty
        Me.txtNbDocuments.Value = New Decimal(New Integer() {18, 0, 0, 0})
        '
        'radRetirer
        '
        Me.radRetirer.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindMajMvt, "ModeRetrait", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.radRetirer.Location = New System.Drawing.Point(14, 111)
        Me.radRetirer.Name = "radRetirer"
        Me.radRetirer.Size = New System.Drawing.Size(59, 20)
        Me.radRetirer.TabIndex = 6
        Me.radRetirer.Values.Text = "Donné"
        '
        'KryptonLabel7
        '
        Me.KryptonLabel7.Location = New System.Drawing.Point(139, 101)
        Me.KryptonLabel7.Name = "KryptonLabel7"
        Me.KryptonLabel7.Size = New System.Drawing.Size(53, 20)
        Me.KryptonLabel7.TabIndex = 8
        Me.KryptonLabel7.Values.Text = "feuillets"
        '
        'btnModifier
        '
        Me.btnModifier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnModifier.Location = New System.Drawing.Point(553, 66)
        Me.btnModifier.Name = "btnModifier"
        Me.btnModifier.Size = New System.Drawing.Size(87, 26)
        Me.btnModifier.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.btnModifier.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnModifier.TabIndex = 11
        Me.btnModifier.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnModifier.Values.Image = CType(resources.GetObject("btnModifier.Values.Image"), System.Drawing.Image)
        Me.btnModifier.Values.Text = "Modifier"
        '
        'btnSupprimer
        '
        Me.btnSupprimer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSupprimer.Location = New System.Drawing.Point(553, 99)
        Me.btnSupprimer.Name = "btnSupprimer"
        Me.btnSupprimer.Size = New System.Drawing.Size(87, 25)
        Me.btnSupprimer.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.btnSupprimer.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnSupprimer.TabIndex = 12
        Me.btnSupprimer.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnSupprimer.Values.Image = CType(resources.GetObject("btnSupprimer.Values.Image"), System.Drawing.Image)
        Me.btnSupprimer.Values.Text = "Supprimer"
        '
        'radAjouter
        '
        Me.radAjouter.Checked = True
        Me.radAjouter.DataBindings.Add(New System.Windows.Forms.Binding("Checked", Me.dBindMajMvt, "ModeAjout", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.radAjouter.Location = New System.Drawing.Point(14, 90)
        Me.radAjouter.Name = "radAjouter"
        Me.radAjouter.Size = New System.Drawing.Size(49, 20)
        Me.radAjouter.TabIndex = 5
        Me.radAjouter.Values.Text = "Reçu"
        '
        'txtDtOperation
        '
        Me.txtDtOperation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDtOperation.BackStyleType = CType(1, GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType)
        Me.txtDtOperation.CustomFormat = "dd/MM/yyyy HH:mm"
        Me.txtDtOperation.DataBindings.Add(New System.Windows.Forms.Binding("Value", Me.dBindMajMvt, "DateOperation", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.txtDtOperation.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtDtOperation.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtDtOperation.LabelText = "Date"
        Me.txtDtOperation.Location = New System.Drawing.Point(349, 30)
        Me.txtDtOperation.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.txtDtOperation.MinDate = New Date(2019, 1, 1, 0, 0, 0, 0)
        Me.txtDtOperation.Name = "txtDtOperation"
        Me.txtDtOperation.Size = New System.Drawing.Size(129, 21)
        Me.txtDtOperation.TabIndex = 1
        '
        'btnAjouter
        '
        Me.btnAjouter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAjouter.Location = New System.Drawing.Point(553, 35)
        Me.btnAjouter.Name = "btnAjouter"
        Me.btnAjouter.Size = New System.Drawing.Size(87, 25)
        Me.btnAjouter.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.btnAjouter.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnAjouter.TabIndex = 10
        Me.btnAjouter.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnAjouter.Values.Image = CType(resources.GetObject("btnAjouter.Values.Image"), System.Drawing.Image)
        Me.btnAjouter.Values.Text = "Ajouter"
        '
        'cmbTypeOperation
        '
        Me.cmbTypeOperation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTypeOperation.BackColor = System.Drawing.Color.White
        Me.cmbTypeOperation.BackStyleType = CType(1, GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType)
        Me.cmbTypeOperation.DataBindings.Add(New System.Windows.Forms.Binding("SelectedValue", Me.dBindMajMvt, "CodeTypeOperation", True, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged))
        Me.cmbTypeOperation.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTypeOperation.Location = New System.Drawing.Point(9, 30)
        Me.cmbTypeOperation.Name = "cmbTypeOperation"
        Me.cmbTypeOperation.Size = New System.Drawing.Size(337, 22)
        Me.cmbTypeOperation.TabIndex = 0
        Me.cmbTypeOperation.Titre = "Type d'opération"
        '
        'panEtatStock
        '
        Me.panEtatStock.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panEtatStock.Controls.Add(Me.lblStockRamettes)
        Me.panEtatStock.Controls.Add(Me.lblSuffixeRamettes)
        Me.panEtatStock.Controls.Add(Me.KryptonLabel10)
        Me.panEtatStock.Controls.Add(Me.lblSuffixeCartons)
        Me.panEtatStock.Controls.Add(Me.lblStockCartons)
        Me.panEtatStock.Controls.Add(Me.KryptonLabel6)
        Me.panEtatStock.Controls.Add(Me.lblTitreStockRestantDocCirc)
        Me.panEtatStock.Controls.Add(Me.lblNbStockDocRestant)
        Me.panEtatStock.Controls.Add(Me.KryptonLabel2)
        Me.panEtatStock.Location = New System.Drawing.Point(655, 4)
        Me.panEtatStock.Name = "panEtatStock"
        Me.panEtatStock.PanelBackStyle = CType(19, Krypton.Toolkit.PaletteBackStyle)
        Me.panEtatStock.Size = New System.Drawing.Size(283, 130)
        Me.panEtatStock.StateCommon.Color1 = System.Drawing.Color.AntiqueWhite
        Me.panEtatStock.StateCommon.Color2 = System.Drawing.Color.Black
        Me.panEtatStock.StateCommon.ColorStyle = CType(3, Krypton.Toolkit.PaletteColorStyle)
        Me.panEtatStock.TabIndex = 8
        '
        'lblStockRamettes
        '
        Me.lblStockRamettes.Location = New System.Drawing.Point(61, 91)
        Me.lblStockRamettes.Name = "lblStockRamettes"
        Me.lblStockRamettes.Size = New System.Drawing.Size(55, 23)
        Me.lblStockRamettes.StateCommon.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStockRamettes.TabIndex = 17
        Me.lblStockRamettes.Values.Text = "100,8"
        '
        'lblSuffixeRamettes
        '
        Me.lblSuffixeRamettes.Location = New System.Drawing.Point(115, 95)
        Me.lblSuffixeRamettes.Name = "lblSuffixeRamettes"
        Me.lblSuffixeRamettes.Size = New System.Drawing.Size(152, 20)
        Me.lblSuffixeRamettes.TabIndex = 16
        Me.lblSuffixeRamettes.Values.Text = "ramettes (de 125 feuillets)"
        '
        'KryptonLabel10
        '
        Me.KryptonLabel10.Location = New System.Drawing.Point(42, 95)
        Me.KryptonLabel10.Name = "KryptonLabel10"
        Me.KryptonLabel10.Size = New System.Drawing.Size(25, 20)
        Me.KryptonLabel10.TabIndex = 15
        Me.KryptonLabel10.Values.Text = "ou"
        '
        'lblSuffixeCartons
        '
        Me.lblSuffixeCartons.Location = New System.Drawing.Point(115, 69)
        Me.lblSuffixeCartons.Name = "lblSuffixeCartons"
        Me.lblSuffixeCartons.Size = New System.Drawing.Size(144, 20)
        Me.lblSuffixeCartons.TabIndex = 14
        Me.lblSuffixeCartons.Values.Text = "cartons (de 875 feuillets)"
        '
        'lblStockCartons
        '
        Me.lblStockCartons.Location = New System.Drawing.Point(61, 65)
        Me.lblStockCartons.Name = "lblStockCartons"
        Me.lblStockCartons.Size = New System.Drawing.Size(45, 23)
        Me.lblStockCartons.StateCommon.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStockCartons.TabIndex = 13
        Me.lblStockCartons.Values.Text = "15,4"
        '
        'KryptonLabel6
        '
        Me.KryptonLabel6.Location = New System.Drawing.Point(38, 69)
        Me.KryptonLabel6.Name = "KryptonLabel6"
        Me.KryptonLabel6.Size = New System.Drawing.Size(30, 20)
        Me.KryptonLabel6.TabIndex = 12
        Me.KryptonLabel6.Values.Text = "soit"
        '
        'lblTitreStockRestantDocCirc
        '
        Me.lblTitreStockRestantDocCirc.Location = New System.Drawing.Point(9, 45)
        Me.lblTitreStockRestantDocCirc.Name = "lblTitreStockRestantDocCirc"
        Me.lblTitreStockRestantDocCirc.Size = New System.Drawing.Size(173, 20)
        Me.lblTitreStockRestantDocCirc.TabIndex = 1
        Me.lblTitreStockRestantDocCirc.Values.Text = "Nombre de feuillets en stock :"
        '
        'lblNbStockDocRestant
        '
        Me.lblNbStockDocRestant.Location = New System.Drawing.Point(179, 34)
        Me.lblNbStockDocRestant.Name = "lblNbStockDocRestant"
        Me.lblNbStockDocRestant.Size = New System.Drawing.Size(92, 33)
        Me.lblNbStockDocRestant.StateCommon.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNbStockDocRestant.TabIndex = 11
        Me.lblNbStockDocRestant.Values.Text = "99 854"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.LabelStyle = Krypton.Toolkit.LabelStyle.TitlePanel
        Me.KryptonLabel2.Location = New System.Drawing.Point(49, 3)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(162, 33)
        Me.KryptonLabel2.StateCommon.ShortText.Color1 = System.Drawing.Color.Black
        Me.KryptonLabel2.StateCommon.ShortText.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.KryptonLabel2.TabIndex = 0
        Me.KryptonLabel2.Values.Text = "Etat du stock"
        '
        'btnNewMvt
        '
        Me.btnNewMvt.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnNewMvt.Location = New System.Drawing.Point(252, 66)
        Me.btnNewMvt.Name = "btnNewMvt"
        Me.btnNewMvt.Size = New System.Drawing.Size(156, 24)
        Me.btnNewMvt.TabIndex = 9
        Me.btnNewMvt.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnNewMvt.Values.Image = CType(resources.GetObject("btnNewMvt.Values.Image"), System.Drawing.Image)
        Me.btnNewMvt.Values.Text = "Nouveau mouvement"
        '
        'KryptonLabel3
        '
        Me.KryptonLabel3.LabelStyle = Krypton.Toolkit.LabelStyle.TitlePanel
        Me.KryptonLabel3.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel3.Name = "KryptonLabel3"
        Me.KryptonLabel3.Size = New System.Drawing.Size(316, 24)
        Me.KryptonLabel3.TabIndex = 0
        Me.KryptonLabel3.Values.Text = "Paramètres de sélection des cheptels"
        '
        'KryptonGroup2
        '
        Me.KryptonGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup2.Location = New System.Drawing.Point(3, 243)
        Me.KryptonGroup2.Name = "KryptonGroup2"
        '
        'KryptonGroup2.Panel
        '
        Me.KryptonGroup2.Panel.Controls.Add(Me.panFilter)
        Me.KryptonGroup2.Panel.Controls.Add(Me.btnActualiser)
        Me.KryptonGroup2.Panel.Controls.Add(Me.dGridInventaire)
        Me.KryptonGroup2.Panel.Controls.Add(Me.KryptonLabel5)
        Me.KryptonGroup2.Size = New System.Drawing.Size(953, 320)
        Me.KryptonGroup2.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup2.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup2.TabIndex = 1
        '
        'panFilter
        '
        Me.panFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panFilter.BackColor = System.Drawing.Color.LightGreen
        Me.panFilter.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.panFilter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panFilter.Controls.Add(Me.btnFilterExploitation)
        Me.panFilter.Controls.Add(Me.btnFilterRaz)
        Me.panFilter.Controls.Add(Me.ctlTiersFilter)
        Me.panFilter.Controls.Add(Me.KryptonLabel4)
        Me.panFilter.Location = New System.Drawing.Point(363, 4)
        Me.panFilter.Name = "panFilter"
        Me.panFilter.Size = New System.Drawing.Size(386, 33)
        Me.panFilter.TabIndex = 15
        '
        'btnFilterExploitation
        '
        Me.btnFilterExploitation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFilterExploitation.Location = New System.Drawing.Point(327, 3)
        Me.btnFilterExploitation.Name = "btnFilterExploitation"
        Me.btnFilterExploitation.Size = New System.Drawing.Size(26, 26)
        Me.btnFilterExploitation.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.btnFilterExploitation.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnFilterExploitation.TabIndex = 13
        Me.btnFilterExploitation.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnFilterExploitation.Values.Image = CType(resources.GetObject("btnFilterExploitation.Values.Image"), System.Drawing.Image)
        Me.btnFilterExploitation.Values.Text = ""
        '
        'btnFilterRaz
        '
        Me.btnFilterRaz.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFilterRaz.Location = New System.Drawing.Point(355, 3)
        Me.btnFilterRaz.Name = "btnFilterRaz"
        Me.btnFilterRaz.Size = New System.Drawing.Size(26, 26)
        Me.btnFilterRaz.TabIndex = 14
        Me.btnFilterRaz.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnFilterRaz.Values.Image = CType(resources.GetObject("btnFilterRaz.Values.Image"), System.Drawing.Image)
        Me.btnFilterRaz.Values.Text = ""
        '
        'ctlTiersFilter
        '
        Me.ctlTiersFilter.AllowedTiers = CType(1, Lordaren.InterServices.Objets.TiersFilterMode)
        Me.ctlTiersFilter.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlTiersFilter.BackStyleType = CType(1, GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType)
        Me.ctlTiersFilter.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlTiersFilter.Location = New System.Drawing.Point(201, 6)
        Me.ctlTiersFilter.Name = "ctlTiersFilter"
        Me.ctlTiersFilter.Size = New System.Drawing.Size(120, 20)
        Me.ctlTiersFilter.TabIndex = 6
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonLabel4.Location = New System.Drawing.Point(10, 7)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(185, 20)
        Me.KryptonLabel4.TabIndex = 5
        Me.KryptonLabel4.Values.Text = "Filtrer uniquement l'exploitation"
        '
        'btnActualiser
        '
        Me.btnActualiser.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnActualiser.Location = New System.Drawing.Point(812, 8)
        Me.btnActualiser.Name = "btnActualiser"
        Me.btnActualiser.Size = New System.Drawing.Size(129, 26)
        Me.btnActualiser.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.btnActualiser.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnActualiser.TabIndex = 4
        Me.btnActualiser.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnActualiser.Values.Image = CType(resources.GetObject("btnActualiser.Values.Image"), System.Drawing.Image)
        Me.btnActualiser.Values.Text = "Actualiser la liste"
        '
        'dGridInventaire
        '
        Me.dGridInventaire.AllowUserToAddRows = False
        Me.dGridInventaire.AllowUserToDeleteRows = False
        Me.dGridInventaire.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(49, 105, 198)
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dGridInventaire.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dGridInventaire.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dGridInventaire.AutoGenerateColumns = False
        Me.dGridInventaire.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dGridInventaire.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGridInventaire.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSourceMvtDocCirc, Me.colLibelleTypeOperation, Me.colLibelleDateOperation, Me.colLibelleNombreDocuments, Me.colNumeroTiersFormatted, Me.colDenominationTiers, Me.colCommuneTiers, Me.colCommentaire})
        Me.dGridInventaire.DataSource = Me.dBindInventaire
        Me.dGridInventaire.DisableContextMenu = False
        Me.dGridInventaire.DisableTopLeftMenu = False
        Me.dGridInventaire.Location = New System.Drawing.Point(6, 42)
        Me.dGridInventaire.MultiSelect = False
        Me.dGridInventaire.Name = "dGridInventaire"
        Me.dGridInventaire.ReadOnly = True
        Me.dGridInventaire.RowHeadersWidth = 20
        Me.dGridInventaire.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dGridInventaire.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridInventaire.Size = New System.Drawing.Size(935, 260)
        Me.dGridInventaire.TabIndex = 1
        '
        'colSourceMvtDocCirc
        '
        Me.colSourceMvtDocCirc.DataPropertyName = "LibelleSourceMvtDocCirc"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colSourceMvtDocCirc.DefaultCellStyle = DataGridViewCellStyle2
        Me.colSourceMvtDocCirc.HeaderText = "Source"
        Me.colSourceMvtDocCirc.Name = "colSourceMvtDocCirc"
        Me.colSourceMvtDocCirc.ReadOnly = True
        Me.colSourceMvtDocCirc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSourceMvtDocCirc.Width = 52
        '
        'colLibelleTypeOperation
        '
        Me.colLibelleTypeOperation.DataPropertyName = "LibelleTypeOperation"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colLibelleTypeOperation.DefaultCellStyle = DataGridViewCellStyle3
        Me.colLibelleTypeOperation.HeaderText = "Type opération"
        Me.colLibelleTypeOperation.Name = "colLibelleTypeOperation"
        Me.colLibelleTypeOperation.ReadOnly = True
        Me.colLibelleTypeOperation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLibelleTypeOperation.Width = 88
        '
        'colLibelleDateOperation
        '
        Me.colLibelleDateOperation.DataPropertyName = "LibelleDateOperation"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colLibelleDateOperation.DefaultCellStyle = DataGridViewCellStyle4
        Me.colLibelleDateOperation.HeaderText = "Date"
        Me.colLibelleDateOperation.Name = "colLibelleDateOperation"
        Me.colLibelleDateOperation.ReadOnly = True
        Me.colLibelleDateOperation.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLibelleDateOperation.Width = 39
        '
        'colLibelleNombreDocuments
        '
        Me.colLibelleNombreDocuments.DataPropertyName = "LibelleNombreDocuments"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.colLibelleNombreDocuments.DefaultCellStyle = DataGridViewCellStyle5
        Me.colLibelleNombreDocuments.HeaderText = "Nb documents"
        Me.colLibelleNombreDocuments.Name = "colLibelleNombreDocuments"
        Me.colLibelleNombreDocuments.ReadOnly = True
        Me.colLibelleNombreDocuments.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colLibelleNombreDocuments.Width = 86
        '
        'colNumeroTiersFormatted
        '
        Me.colNumeroTiersFormatted.DataPropertyName = "FormattedNumeroTiers"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colNumeroTiersFormatted.DefaultCellStyle = DataGridViewCellStyle6
        Me.colNumeroTiersFormatted.HeaderText = "N° Tiers"
        Me.colNumeroTiersFormatted.Name = "colNumeroTiersFormatted"
        Me.colNumeroTiersFormatted.ReadOnly = True
        Me.colNumeroTiersFormatted.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNumeroTiersFormatted.Width = 55
        '
        'colDenominationTiers
        '
        Me.colDenominationTiers.DataPropertyName = "DenominationTiers"
        Me.colDenominationTiers.HeaderText = "Nom"
        Me.colDenominationTiers.Name = "colDenominationTiers"
        Me.colDenominationTiers.ReadOnly = True
        Me.colDenominationTiers.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDenominationTiers.Width = 38
        '
        'colCommuneTiers
        '
        Me.colCommuneTiers.DataPropertyName = "CommuneTiers"
        Me.colCommuneTiers.HeaderText = "Commune"
        Me.colCommuneTiers.Name = "colCommuneTiers"
        Me.colCommuneTiers.ReadOnly = True
        Me.colCommuneTiers.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCommuneTiers.Width = 64
        '
        'colCommentaire
        '
        Me.colCommentaire.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colCommentaire.DataPropertyName = "Commentaire"
        Me.colCommentaire.HeaderText = "Commentaire"
        Me.colCommentaire.Name = "colCommentaire"
        Me.colCommentaire.ReadOnly = True
        Me.colCommentaire.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'dBindInventaire
        '
        Me.dBindInventaire.AllowNew = False
        Me.dBindInventaire.DataSource = GetType(Lordaren.Facturation.Objets.InventaireDocCirc)
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.LabelStyle = Krypton.Toolkit.LabelStyle.TitlePanel
        Me.KryptonLabel5.Location = New System.Drawing.Point(6, 4)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(283, 29)
        Me.KryptonLabel5.TabIndex = 0
        Me.KryptonLabel5.Values.Text = "Liste des mouvements de stock"
        '
        'StockDocCirc
        '
        Me.AcceptButton = Me.btnAjouter
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BanniereImage = CType(resources.GetObject("$this.BanniereImage"), System.Drawing.Image)
        Me.BanniereTexte = "Cet écran permet de suivre et mettre à jour le stock de feuillets de documents de circulation ovins/caprins."
        Me.BanniereTitre = "Gestion du stock de feuillets de documents de circulation ovins/caprins"
        Me.ClientSize = New System.Drawing.Size(959, 619)
        Me.Controls.Add(Me.KryptonGroup2)
        Me.Controls.Add(Me.KryptonGroup1)
        Me.Controls.Add(Me.Btn_Fermer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "StockDocCirc"
        Me.ShowBanniere = True
        Me.ShowStatusStrip = True
        Me.Text = "Activités EDE - Gestion du stock de documents de circulation ovins/caprins"
        Me.Controls.SetChildIndex(Me.Btn_Fermer, 0)
        Me.Controls.SetChildIndex(Me.KryptonGroup1, 0)
        Me.Controls.SetChildIndex(Me.KryptonGroup2, 0)
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panMajMvt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMajMvt.ResumeLayout(False)
        Me.panMajMvt.PerformLayout()
        CType(Me.panTiers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTiers.ResumeLayout(False)
        Me.panTiers.PerformLayout()
        CType(Me.dBindMajMvt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlTiers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtCommentaire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNbDocuments, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDtOperation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTypeOperation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panEtatStock, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panEtatStock.ResumeLayout(False)
        Me.panEtatStock.PerformLayout()
        CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup2.Panel.ResumeLayout(False)
        Me.KryptonGroup2.Panel.PerformLayout()
        CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panFilter.ResumeLayout(False)
        Me.panFilter.PerformLayout()
        CType(Me.ctlTiersFilter, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGridInventaire, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindInventaire, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents Btn_Fermer As Krypton.Toolkit.KryptonButton
    Private WithEvents dial_Folder As System.Windows.Forms.FolderBrowserDialog
    Private WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
    Private WithEvents KryptonLabel2 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel3 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonGroup2 As Krypton.Toolkit.KryptonGroup
    Private WithEvents KryptonLabel5 As Krypton.Toolkit.KryptonLabel
    Private WithEvents dGridInventaire As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents dBindInventaire As BindingSource
    Private WithEvents btnAjouter As Krypton.Toolkit.KryptonButton
    Private WithEvents btnSupprimer As Krypton.Toolkit.KryptonButton
    Private WithEvents lblTitreStockRestantDocCirc As Krypton.Toolkit.KryptonLabel
    Private WithEvents panEtatStock As Krypton.Toolkit.KryptonPanel
    Friend WithEvents colSourceMvtDocCirc As DataGridViewTextBoxColumn
    Friend WithEvents colLibelleTypeOperation As DataGridViewTextBoxColumn
    Friend WithEvents colLibelleDateOperation As DataGridViewTextBoxColumn
    Friend WithEvents colLibelleNombreDocuments As DataGridViewTextBoxColumn

    Friend WithEvents colNumeroTiersFormatted As DataGridViewTextBoxColumn

    Friend WithEvents colDenominationTiers As DataGridViewTextBoxColumn
    Friend WithEvents colCommuneTiers As DataGridViewTextBoxColumn
    Friend WithEvents colCommentaire As DataGridViewTextBoxColumn
    Private WithEvents KryptonLabel7 As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblTitreTiers As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblNbStockDocRestant As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblSuffixeRamettes As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel10 As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblSuffixeCartons As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblStockCartons As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel6 As Krypton.Toolkit.KryptonLabel
    Private WithEvents lblStockRamettes As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnActualiser As Krypton.Toolkit.KryptonButton

    Private WithEvents ctlTiers As Lordaren.Winforms.KryptonToolkit.Controls.TiersSelector

    Private WithEvents cmbTypeOperation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents KryptonLabel8 As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnModifier As Krypton.Toolkit.KryptonButton
    Private WithEvents btnNewMvt As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Effacer As Krypton.Toolkit.KryptonButton
    Private WithEvents dBindMajMvt As BindingSource
    Friend WithEvents panMajMvt As Krypton.Toolkit.KryptonPanel
    Friend WithEvents txtCommentaire As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Friend WithEvents radRetirer As Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents radAjouter As Krypton.Toolkit.KryptonRadioButton
    Friend WithEvents txtDtOperation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Friend WithEvents txtNomCommuneTiers As Krypton.Toolkit.KryptonTextBox
    Private WithEvents lblUniqueId As Krypton.Toolkit.KryptonLabel
    Friend WithEvents txtNbDocuments As GallaTor.Winforms.KryptonToolkit.Controls.DecimalTextBox
    Friend WithEvents panTiers As Krypton.Toolkit.KryptonPanel
    Private WithEvents ctlTiersFilter As Lordaren.Winforms.KryptonToolkit.Controls.TiersSelector
    Private WithEvents KryptonLabel4 As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnFilterRaz As Krypton.Toolkit.KryptonButton
    Private WithEvents btnFilterExploitation As Krypton.Toolkit.KryptonButton
    Friend WithEvents panFilter As Panel
End Class
End Namespace
