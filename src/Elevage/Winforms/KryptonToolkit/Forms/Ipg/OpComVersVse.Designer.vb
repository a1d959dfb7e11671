Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class OpComVersVse
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    Private components As System.ComponentModel.IContainer

    'REMARQUE�: la proc�dure suivante est requise par le Concepteur Windows Form
    'Elle peut �tre modifi�e � l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas avec l'�diteur de code.
    <Global.System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(OpComVersVse))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
        Me.btnFermer = New Krypton.Toolkit.KryptonButton()
        Me.btnLanceExtraction = New Krypton.Toolkit.KryptonButton()
        Me.dial_Folder = New System.Windows.Forms.FolderBrowserDialog()
        Me.ctlOpenFile = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledOpenFileTextBox()
        Me.ctlSelectFolder = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledSelectFolderTextBox()
        Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        Me.btnAddFile = New Krypton.Toolkit.KryptonButton()
        Me.ctlAnnee = New GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector()
        Me.cmbTypeMouvement = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.cmbSemaine = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.KryptonLabel2 = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonLabel3 = New Krypton.Toolkit.KryptonLabel()
        Me.panMouvements = New Krypton.Toolkit.KryptonGroup()
        Me.btnClearMvt = New Krypton.Toolkit.KryptonButton()
        Me.dGridMvt = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.OpComFormatted = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CentreRassemblementFormatted = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ClientFormatted = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DenominationClient = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Bovin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DateMouvement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LibelleTypeMouvement = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dBindMvts = New System.Windows.Forms.BindingSource(Me.components)
        Me.KryptonLabel5 = New Krypton.Toolkit.KryptonLabel()
        Me.panExtraction = New Krypton.Toolkit.KryptonGroup()
        Me.cmbTypeExtraction = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.btnRechFiles = New Krypton.Toolkit.KryptonButton()
        Me.btnLoadMvts = New Krypton.Toolkit.KryptonButton()
        Me.splitContainerMain = New Krypton.Toolkit.KryptonSplitContainer()
        Me.KryptonGroup3 = New Krypton.Toolkit.KryptonGroup()
        Me.cmbModeRechFiles = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.txtSortieFilePattern = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtEntreeFilePattern = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.KryptonLabel6 = New Krypton.Toolkit.KryptonLabel()
        Me.KryptonGroup2 = New Krypton.Toolkit.KryptonGroup()
        Me.txtDecalageSemaine = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
        Me.multiSelFiles = New GallaTor.Winforms.KryptonToolkit.Controls.MultiSelect()
        Me.btnClearFiles = New Krypton.Toolkit.KryptonButton()
        Me.dGridFichiers = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.DataGridViewCheckBoxColumn1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ImageStatut = New System.Windows.Forms.DataGridViewImageColumn()
        Me.FichierEllipsis = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LibelleSemaine = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBtnViewFile = New Krypton.Toolkit.KryptonDataGridViewButtonColumn()
        Me.colRetirer = New Krypton.Toolkit.KryptonDataGridViewButtonColumn()
        Me.dBindFiles = New System.Windows.Forms.BindingSource(Me.components)
        Me.KryptonLabel4 = New Krypton.Toolkit.KryptonLabel()
        CType(Me.ctlOpenFile, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ctlSelectFolder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup1.Panel.SuspendLayout()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbTypeMouvement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cmbSemaine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMouvements, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panMouvements.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panMouvements.Panel.SuspendLayout()
        CType(Me.dGridMvt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindMvts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panExtraction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.panExtraction.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panExtraction.Panel.SuspendLayout()
        CType(Me.cmbTypeExtraction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.splitContainerMain.Panel1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerMain.Panel1.SuspendLayout()
        CType(Me.splitContainerMain.Panel2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.splitContainerMain.Panel2.SuspendLayout()
        CType(Me.KryptonGroup3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup3.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup3.Panel.SuspendLayout()
        CType(Me.cmbModeRechFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSortieFilePattern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEntreeFilePattern, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup2.Panel.SuspendLayout()
        CType(Me.txtDecalageSemaine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.multiSelFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dGridFichiers, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindFiles, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.Location = New System.Drawing.Point(9, 31)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(96, 16)
        Me.KryptonLabel1.TabIndex = 6
        Me.KryptonLabel1.Values.Text = "Type d'extraction"
        '
        'btnFermer
        '
        Me.btnFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFermer.Location = New System.Drawing.Point(453, 39)
        Me.btnFermer.Name = "btnFermer"
        Me.btnFermer.Size = New System.Drawing.Size(72, 25)
        Me.btnFermer.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.btnFermer.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnFermer.TabIndex = 2
        Me.btnFermer.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnFermer.Values.Image = CType(resources.GetObject("btnFermer.Values.Image"), System.Drawing.Image)
        Me.btnFermer.Values.Text = "Fermer"
        '
        'btnLanceExtraction
        '
        Me.btnLanceExtraction.Location = New System.Drawing.Point(6, 41)
        Me.btnLanceExtraction.Name = "btnLanceExtraction"
        Me.btnLanceExtraction.Size = New System.Drawing.Size(138, 23)
        Me.btnLanceExtraction.TabIndex = 1
        Me.btnLanceExtraction.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnLanceExtraction.Values.Image = CType(resources.GetObject("btnLanceExtraction.Values.Image"), System.Drawing.Image)
        Me.btnLanceExtraction.Values.Text = "Lancer l'extraction"
        '
        'ctlOpenFile
        '
        Me.ctlOpenFile.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlOpenFile.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.ctlOpenFile.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlOpenFile.LabelText = "Fichier à ajouter"
        Me.ctlOpenFile.Location = New System.Drawing.Point(3, 27)
        Me.ctlOpenFile.Name = "ctlOpenFile"
        Me.ctlOpenFile.Size = New System.Drawing.Size(432, 22)
        Me.ctlOpenFile.TabIndex = 0
        '
        'ctlSelectFolder
        '
        Me.ctlSelectFolder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlSelectFolder.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.ctlSelectFolder.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.ctlSelectFolder.LabelText = "Dossier de base"
        Me.ctlSelectFolder.Location = New System.Drawing.Point(6, 38)
        Me.ctlSelectFolder.Name = "ctlSelectFolder"
        Me.ctlSelectFolder.Size = New System.Drawing.Size(354, 22)
        Me.ctlSelectFolder.TabIndex = 1
        '
        'KryptonGroup1
        '
        Me.KryptonGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup1.Location = New System.Drawing.Point(3, 8)
        Me.KryptonGroup1.Name = "KryptonGroup1"
        Me.KryptonGroup1.Panel.Controls.Add(Me.btnAddFile)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlAnnee)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbTypeMouvement)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbSemaine)
        Me.KryptonGroup1.Panel.Controls.Add(Me.ctlOpenFile)
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonLabel2)
        Me.KryptonGroup1.Size = New System.Drawing.Size(530, 97)
        Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup1.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup1.TabIndex = 0
        '
        'btnAddFile
        '
        Me.btnAddFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAddFile.Location = New System.Drawing.Point(441, 26)
        Me.btnAddFile.Name = "btnAddFile"
        Me.btnAddFile.Size = New System.Drawing.Size(73, 25)
        Me.btnAddFile.TabIndex = 4
        Me.btnAddFile.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnAddFile.Values.Image = CType(resources.GetObject("btnAddFile.Values.Image"), System.Drawing.Image)
        Me.btnAddFile.Values.Text = "Ajouter"
        '
        'ctlAnnee
        '
        Me.ctlAnnee.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.ctlAnnee.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlAnnee.Location = New System.Drawing.Point(191, 59)
        Me.ctlAnnee.Name = "ctlAnnee"
        Me.ctlAnnee.Size = New System.Drawing.Size(98, 22)
        Me.ctlAnnee.TabIndex = 2
        '
        'cmbTypeMouvement
        '
        Me.cmbTypeMouvement.BackColor = System.Drawing.Color.White
        Me.cmbTypeMouvement.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbTypeMouvement.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTypeMouvement.Location = New System.Drawing.Point(3, 59)
        Me.cmbTypeMouvement.Name = "cmbTypeMouvement"
        Me.cmbTypeMouvement.Size = New System.Drawing.Size(182, 22)
        Me.cmbTypeMouvement.TabIndex = 1
        Me.cmbTypeMouvement.Titre = "Type mouvement"
        '
        'cmbSemaine
        '
        Me.cmbSemaine.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbSemaine.BackColor = System.Drawing.Color.White
        Me.cmbSemaine.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbSemaine.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbSemaine.Location = New System.Drawing.Point(295, 59)
        Me.cmbSemaine.Name = "cmbSemaine"
        Me.cmbSemaine.Size = New System.Drawing.Size(219, 22)
        Me.cmbSemaine.TabIndex = 3
        Me.cmbSemaine.Titre = "Semaine"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.LabelStyle = Krypton.Toolkit.LabelStyle.TitlePanel
        Me.KryptonLabel2.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(186, 29)
        Me.KryptonLabel2.TabIndex = 0
        Me.KryptonLabel2.Values.Text = "Sélection par fichier"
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
        'panMouvements
        '
        Me.panMouvements.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.panMouvements.Location = New System.Drawing.Point(8, 8)
        Me.panMouvements.Name = "panMouvements"
        '
        'panMouvements.Panel
        '
        Me.panMouvements.Panel.Controls.Add(Me.btnClearMvt)
        Me.panMouvements.Panel.Controls.Add(Me.dGridMvt)
        Me.panMouvements.Panel.Controls.Add(Me.KryptonLabel5)
        Me.panMouvements.Size = New System.Drawing.Size(537, 507)
        Me.panMouvements.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.panMouvements.StateCommon.Border.Rounding = 7.0!
        Me.panMouvements.TabIndex = 0
        '
        'btnClearMvt
        '
        Me.btnClearMvt.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearMvt.Location = New System.Drawing.Point(410, 3)
        Me.btnClearMvt.Name = "btnClearMvt"
        Me.btnClearMvt.Size = New System.Drawing.Size(115, 25)
        Me.btnClearMvt.TabIndex = 2
        Me.btnClearMvt.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnClearMvt.Values.Image = CType(resources.GetObject("btnClearMvt.Values.Image"), System.Drawing.Image)
        Me.btnClearMvt.Values.Text = "Effacer la liste"
        '
        'dGridMvt
        '
        Me.dGridMvt.AllowUserToAddRows = False
        Me.dGridMvt.AllowUserToDeleteRows = False
        Me.dGridMvt.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dGridMvt.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dGridMvt.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.dGridMvt.AutoGenerateColumns = False
        Me.dGridMvt.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dGridMvt.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGridMvt.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OpComFormatted, Me.CentreRassemblementFormatted, Me.ClientFormatted, Me.DenominationClient, Me.Bovin, Me.DateMouvement, Me.LibelleTypeMouvement})
        Me.dGridMvt.DataSource = Me.dBindMvts
        Me.dGridMvt.DisableContextMenu = False
        Me.dGridMvt.DisableTopLeftMenu = False
        Me.dGridMvt.Location = New System.Drawing.Point(6, 33)
        Me.dGridMvt.Name = "dGridMvt"
        Me.dGridMvt.RowHeadersWidth = 20
        Me.dGridMvt.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dGridMvt.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridMvt.Size = New System.Drawing.Size(519, 465)
        Me.dGridMvt.TabIndex = 1
        '
        'OpComFormatted
        '
        Me.OpComFormatted.DataPropertyName = "OpComFormatted"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.OpComFormatted.DefaultCellStyle = DataGridViewCellStyle2
        Me.OpComFormatted.HeaderText = "Opérateur"
        Me.OpComFormatted.Name = "OpComFormatted"
        Me.OpComFormatted.ReadOnly = True
        Me.OpComFormatted.Width = 85
        '
        'CentreRassemblementFormatted
        '
        Me.CentreRassemblementFormatted.DataPropertyName = "CentreRassemblementFormatted"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.CentreRassemblementFormatted.DefaultCellStyle = DataGridViewCellStyle3
        Me.CentreRassemblementFormatted.HeaderText = "C. rassemblement"
        Me.CentreRassemblementFormatted.Name = "CentreRassemblementFormatted"
        Me.CentreRassemblementFormatted.ReadOnly = True
        Me.CentreRassemblementFormatted.Width = 122
        '
        'ClientFormatted
        '
        Me.ClientFormatted.DataPropertyName = "ClientFormatted"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ClientFormatted.DefaultCellStyle = DataGridViewCellStyle4
        Me.ClientFormatted.HeaderText = "Client"
        Me.ClientFormatted.Name = "ClientFormatted"
        Me.ClientFormatted.ReadOnly = True
        Me.ClientFormatted.Width = 62
        '
        'DenominationClient
        '
        Me.DenominationClient.DataPropertyName = "DenominationClient"
        Me.DenominationClient.HeaderText = "Nom client"
        Me.DenominationClient.Name = "DenominationClient"
        Me.DenominationClient.ReadOnly = True
        Me.DenominationClient.Width = 85
        '
        'Bovin
        '
        Me.Bovin.DataPropertyName = "Bovin"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Bovin.DefaultCellStyle = DataGridViewCellStyle5
        Me.Bovin.HeaderText = "Bovin"
        Me.Bovin.Name = "Bovin"
        Me.Bovin.ReadOnly = True
        Me.Bovin.Width = 63
        '
        'DateMouvement
        '
        Me.DateMouvement.DataPropertyName = "DateMouvement"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DateMouvement.DefaultCellStyle = DataGridViewCellStyle6
        Me.DateMouvement.HeaderText = "Date mvt."
        Me.DateMouvement.Name = "DateMouvement"
        Me.DateMouvement.ReadOnly = True
        Me.DateMouvement.Width = 81
        '
        'LibelleTypeMouvement
        '
        Me.LibelleTypeMouvement.DataPropertyName = "LibelleTypeMouvement"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.LibelleTypeMouvement.DefaultCellStyle = DataGridViewCellStyle7
        Me.LibelleTypeMouvement.HeaderText = "Type mvt."
        Me.LibelleTypeMouvement.Name = "LibelleTypeMouvement"
        Me.LibelleTypeMouvement.ReadOnly = True
        Me.LibelleTypeMouvement.Width = 82
        '
        'dBindMvts
        '
        Me.dBindMvts.AllowNew = False
        Me.dBindMvts.DataSource = GetType(Lordaren.Elevage.Objets.OpCom.MvtOpCom)
        '
        'KryptonLabel5
        '
        Me.KryptonLabel5.LabelStyle = Krypton.Toolkit.LabelStyle.TitlePanel
        Me.KryptonLabel5.Location = New System.Drawing.Point(6, 4)
        Me.KryptonLabel5.Name = "KryptonLabel5"
        Me.KryptonLabel5.Size = New System.Drawing.Size(206, 29)
        Me.KryptonLabel5.TabIndex = 0
        Me.KryptonLabel5.Values.Text = "Liste des mouvements"
        '
        'panExtraction
        '
        Me.panExtraction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.panExtraction.Location = New System.Drawing.Point(8, 521)
        Me.panExtraction.Name = "panExtraction"
        '
        'panExtraction.Panel
        '
        Me.panExtraction.Panel.Controls.Add(Me.cmbTypeExtraction)
        Me.panExtraction.Panel.Controls.Add(Me.btnLanceExtraction)
        Me.panExtraction.Panel.Controls.Add(Me.btnFermer)
        Me.panExtraction.Size = New System.Drawing.Size(537, 77)
        Me.panExtraction.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.panExtraction.StateCommon.Border.Rounding = 7.0!
        Me.panExtraction.TabIndex = 1
        '
        'cmbTypeExtraction
        '
        Me.cmbTypeExtraction.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTypeExtraction.BackColor = System.Drawing.Color.White
        Me.cmbTypeExtraction.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbTypeExtraction.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTypeExtraction.Location = New System.Drawing.Point(6, 9)
        Me.cmbTypeExtraction.Name = "cmbTypeExtraction"
        Me.cmbTypeExtraction.Size = New System.Drawing.Size(519, 22)
        Me.cmbTypeExtraction.TabIndex = 0
        Me.cmbTypeExtraction.Titre = "Type d'extraction"
        '
        'btnRechFiles
        '
        Me.btnRechFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRechFiles.Location = New System.Drawing.Point(371, 37)
        Me.btnRechFiles.Name = "btnRechFiles"
        Me.btnRechFiles.Size = New System.Drawing.Size(143, 25)
        Me.btnRechFiles.TabIndex = 2
        Me.btnRechFiles.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnRechFiles.Values.Image = CType(resources.GetObject("btnRechFiles.Values.Image"), System.Drawing.Image)
        Me.btnRechFiles.Values.Text = "Rechercher et ajouter"
        '
        'btnLoadMvts
        '
        Me.btnLoadMvts.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLoadMvts.Location = New System.Drawing.Point(344, 334)
        Me.btnLoadMvts.Name = "btnLoadMvts"
        Me.btnLoadMvts.Size = New System.Drawing.Size(174, 25)
        Me.btnLoadMvts.TabIndex = 3
        Me.btnLoadMvts.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnLoadMvts.Values.Image = CType(resources.GetObject("btnLoadMvts.Values.Image"), System.Drawing.Image)
        Me.btnLoadMvts.Values.Text = "Charger les mouvements"
        '
        'splitContainerMain
        '
        Me.splitContainerMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.splitContainerMain.Location = New System.Drawing.Point(3, 86)
        Me.splitContainerMain.Name = "splitContainerMain"
        '
        'splitContainerMain.Panel1
        '
        Me.splitContainerMain.Panel1.Controls.Add(Me.KryptonGroup3)
        Me.splitContainerMain.Panel1.Controls.Add(Me.KryptonGroup2)
        Me.splitContainerMain.Panel1.Controls.Add(Me.KryptonGroup1)
        '
        'splitContainerMain.Panel2
        '
        Me.splitContainerMain.Panel2.Controls.Add(Me.panMouvements)
        Me.splitContainerMain.Panel2.Controls.Add(Me.panExtraction)
        Me.splitContainerMain.SeparatorStyle = Krypton.Toolkit.SeparatorStyle.HighProfile
        Me.splitContainerMain.Size = New System.Drawing.Size(1089, 601)
        Me.splitContainerMain.SplitterDistance = 536
        Me.splitContainerMain.TabIndex = 1
        '
        'KryptonGroup3
        '
        Me.KryptonGroup3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup3.Location = New System.Drawing.Point(3, 111)
        Me.KryptonGroup3.Name = "KryptonGroup3"
        '
        'KryptonGroup3.Panel
        '
        Me.KryptonGroup3.Panel.Controls.Add(Me.ctlSelectFolder)
        Me.KryptonGroup3.Panel.Controls.Add(Me.cmbModeRechFiles)
        Me.KryptonGroup3.Panel.Controls.Add(Me.txtSortieFilePattern)
        Me.KryptonGroup3.Panel.Controls.Add(Me.txtEntreeFilePattern)
        Me.KryptonGroup3.Panel.Controls.Add(Me.btnRechFiles)
        Me.KryptonGroup3.Panel.Controls.Add(Me.KryptonLabel6)
        Me.KryptonGroup3.Size = New System.Drawing.Size(530, 104)
        Me.KryptonGroup3.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup3.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup3.TabIndex = 1
        '
        'cmbModeRechFiles
        '
        Me.cmbModeRechFiles.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbModeRechFiles.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.cmbModeRechFiles.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.cmbModeRechFiles.Location = New System.Drawing.Point(191, 7)
        Me.cmbModeRechFiles.Name = "cmbModeRechFiles"
        Me.cmbModeRechFiles.Size = New System.Drawing.Size(323, 22)
        Me.cmbModeRechFiles.TabIndex = 0
        Me.cmbModeRechFiles.Titre = "Mode"
        '
        'txtSortieFilePattern
        '
        Me.txtSortieFilePattern.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtSortieFilePattern.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtSortieFilePattern.LabelText = "Nom des fichiers de sorties"
        Me.txtSortieFilePattern.Location = New System.Drawing.Point(226, 68)
        Me.txtSortieFilePattern.MaxLength = 32767
        Me.txtSortieFilePattern.Name = "txtSortieFilePattern"
        Me.txtSortieFilePattern.Size = New System.Drawing.Size(222, 22)
        Me.txtSortieFilePattern.TabIndex = 4
        Me.txtSortieFilePattern.TextBackColor = System.Drawing.Color.Empty
        '
        'txtEntreeFilePattern
        '
        Me.txtEntreeFilePattern.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtEntreeFilePattern.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtEntreeFilePattern.LabelText = "Nom des fichiers d'entrées"
        Me.txtEntreeFilePattern.Location = New System.Drawing.Point(6, 68)
        Me.txtEntreeFilePattern.MaxLength = 32767
        Me.txtEntreeFilePattern.Name = "txtEntreeFilePattern"
        Me.txtEntreeFilePattern.Size = New System.Drawing.Size(218, 22)
        Me.txtEntreeFilePattern.TabIndex = 3
        Me.txtEntreeFilePattern.TextBackColor = System.Drawing.Color.Empty
        '
        'KryptonLabel6
        '
        Me.KryptonLabel6.LabelStyle = Krypton.Toolkit.LabelStyle.TitlePanel
        Me.KryptonLabel6.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel6.Name = "KryptonLabel6"
        Me.KryptonLabel6.Size = New System.Drawing.Size(193, 29)
        Me.KryptonLabel6.TabIndex = 0
        Me.KryptonLabel6.Values.Text = "Sélection par dossier"
        '
        'KryptonGroup2
        '
        Me.KryptonGroup2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup2.Location = New System.Drawing.Point(3, 221)
        Me.KryptonGroup2.Name = "KryptonGroup2"
        '
        'KryptonGroup2.Panel
        '
        Me.KryptonGroup2.Panel.Controls.Add(Me.txtDecalageSemaine)
        Me.KryptonGroup2.Panel.Controls.Add(Me.btnLoadMvts)
        Me.KryptonGroup2.Panel.Controls.Add(Me.multiSelFiles)
        Me.KryptonGroup2.Panel.Controls.Add(Me.btnClearFiles)
        Me.KryptonGroup2.Panel.Controls.Add(Me.dGridFichiers)
        Me.KryptonGroup2.Panel.Controls.Add(Me.KryptonLabel4)
        Me.KryptonGroup2.Size = New System.Drawing.Size(530, 377)
        Me.KryptonGroup2.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup2.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup2.TabIndex = 2
        '
        'txtDecalageSemaine
        '
        Me.txtDecalageSemaine.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtDecalageSemaine.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.txtDecalageSemaine.ContentBackColor = System.Drawing.Color.Empty
        Me.txtDecalageSemaine.ErrorContentBackColor = System.Drawing.Color.LightSalmon
        Me.txtDecalageSemaine.ErrorTextColor = System.Drawing.Color.Red
        Me.txtDecalageSemaine.Font = New System.Drawing.Font("Arial", 8.25!)
        Me.txtDecalageSemaine.LabelText = "Semaine : Décalage du 1er jour par rapport au lundi"
        Me.txtDecalageSemaine.Location = New System.Drawing.Point(6, 335)
        Me.txtDecalageSemaine.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDecalageSemaine.MaximumDecimales = 0
        Me.txtDecalageSemaine.MaximumValue = New Decimal(New Integer() {6, 0, 0, 0})
        Me.txtDecalageSemaine.MinimumValue = New Decimal(New Integer() {6, 0, 0, -2147483648})
        Me.txtDecalageSemaine.Name = "txtDecalageSemaine"
        Me.txtDecalageSemaine.ShowZero = True
        Me.txtDecalageSemaine.Size = New System.Drawing.Size(333, 23)
        Me.txtDecalageSemaine.TabIndex = 2
        Me.txtDecalageSemaine.TextColor = System.Drawing.Color.Empty
        Me.txtDecalageSemaine.Value = New Decimal(New Integer() {0, 0, 0, 0})
        '
        'multiSelFiles
        '
        Me.multiSelFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.multiSelFiles.Location = New System.Drawing.Point(352, 5)
        Me.multiSelFiles.MaximumSize = New System.Drawing.Size(50, 23)
        Me.multiSelFiles.MinimumSize = New System.Drawing.Size(50, 23)
        Me.multiSelFiles.Name = "multiSelFiles"
        Me.multiSelFiles.Size = New System.Drawing.Size(50, 23)
        Me.multiSelFiles.TabIndex = 4
        '
        'btnClearFiles
        '
        Me.btnClearFiles.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClearFiles.Location = New System.Drawing.Point(408, 4)
        Me.btnClearFiles.Name = "btnClearFiles"
        Me.btnClearFiles.Size = New System.Drawing.Size(110, 25)
        Me.btnClearFiles.TabIndex = 5
        Me.btnClearFiles.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnClearFiles.Values.Image = CType(resources.GetObject("btnClearFiles.Values.Image"), System.Drawing.Image)
        Me.btnClearFiles.Values.Text = "Effacer la liste"
        '
        'dGridFichiers
        '
        Me.dGridFichiers.AllowUserToAddRows = False
        Me.dGridFichiers.AllowUserToDeleteRows = False
        Me.dGridFichiers.AllowUserToResizeRows = False
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.Color.White
        Me.dGridFichiers.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle8
        Me.dGridFichiers.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.dGridFichiers.AutoGenerateColumns = False
        Me.dGridFichiers.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.dGridFichiers.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGridFichiers.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewCheckBoxColumn1, Me.ImageStatut, Me.FichierEllipsis, Me.LibelleSemaine, Me.DataGridViewTextBoxColumn1, Me.colBtnViewFile, Me.colRetirer})
        Me.dGridFichiers.DataSource = Me.dBindFiles
        Me.dGridFichiers.DisableContextMenu = False
        Me.dGridFichiers.DisableTopLeftMenu = False
        Me.dGridFichiers.Location = New System.Drawing.Point(6, 35)
        Me.dGridFichiers.Name = "dGridFichiers"
        Me.dGridFichiers.RowHeadersWidth = 20
        Me.dGridFichiers.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dGridFichiers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGridFichiers.Size = New System.Drawing.Size(512, 292)
        Me.dGridFichiers.TabIndex = 1
        '
        'DataGridViewCheckBoxColumn1
        '
        Me.DataGridViewCheckBoxColumn1.DataPropertyName = "Selected"
        Me.DataGridViewCheckBoxColumn1.HeaderText = "*"
        Me.DataGridViewCheckBoxColumn1.Name = "DataGridViewCheckBoxColumn1"
        Me.DataGridViewCheckBoxColumn1.Width = 21
        '
        'ImageStatut
        '
        Me.ImageStatut.DataPropertyName = "ImageStatut"
        Me.ImageStatut.HeaderText = "Statut"
        Me.ImageStatut.Name = "ImageStatut"
        Me.ImageStatut.ReadOnly = True
        Me.ImageStatut.Width = 45
        '
        'FichierEllipsis
        '
        Me.FichierEllipsis.DataPropertyName = "FichierEllipsis"
        Me.FichierEllipsis.HeaderText = "Fichier"
        Me.FichierEllipsis.Name = "FichierEllipsis"
        Me.FichierEllipsis.ReadOnly = True
        Me.FichierEllipsis.Width = 68
        '
        'LibelleSemaine
        '
        Me.LibelleSemaine.DataPropertyName = "LibelleSemaine"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.LibelleSemaine.DefaultCellStyle = DataGridViewCellStyle9
        Me.LibelleSemaine.HeaderText = "Semaine"
        Me.LibelleSemaine.Name = "LibelleSemaine"
        Me.LibelleSemaine.ReadOnly = True
        Me.LibelleSemaine.Width = 77
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "LibelleTypeMouvement"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataGridViewTextBoxColumn1.HeaderText = "Type mvt."
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 82
        '
        'colBtnViewFile
        '
        Me.colBtnViewFile.ButtonStyle = Krypton.Toolkit.ButtonStyle.BreadCrumb
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.ForeColor = System.Drawing.Color.Blue
        Me.colBtnViewFile.DefaultCellStyle = DataGridViewCellStyle11
        Me.colBtnViewFile.HeaderText = "Voir fichier"
        Me.colBtnViewFile.Name = "colBtnViewFile"
        Me.colBtnViewFile.Text = "Voir"
        Me.colBtnViewFile.ToolTipText = "Voir le contenu du fichier"
        Me.colBtnViewFile.UseColumnTextForButtonValue = True
        Me.colBtnViewFile.Width = 69
        '
        'colRetirer
        '
        Me.colRetirer.ButtonStyle = Krypton.Toolkit.ButtonStyle.BreadCrumb
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Red
        Me.colRetirer.DefaultCellStyle = DataGridViewCellStyle12
        Me.colRetirer.HeaderText = "Retirer"
        Me.colRetirer.Name = "colRetirer"
        Me.colRetirer.Text = "Suppr."
        Me.colRetirer.ToolTipText = "Retirer le fichier de la liste"
        Me.colRetirer.UseColumnTextForButtonValue = True
        Me.colRetirer.Width = 49
        '
        'dBindFiles
        '
        Me.dBindFiles.AllowNew = False
        Me.dBindFiles.DataSource = GetType(Lordaren.Elevage.Objets.OpCom.FichierOpCom)
        '
        'KryptonLabel4
        '
        Me.KryptonLabel4.LabelStyle = Krypton.Toolkit.LabelStyle.TitlePanel
        Me.KryptonLabel4.Location = New System.Drawing.Point(6, 4)
        Me.KryptonLabel4.Name = "KryptonLabel4"
        Me.KryptonLabel4.Size = New System.Drawing.Size(230, 29)
        Me.KryptonLabel4.TabIndex = 0
        Me.KryptonLabel4.Values.Text = "Liste des fichiers à traiter"
        '
        'OpComVersVse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BanniereImage = CType(resources.GetObject("$this.BanniereImage"), System.Drawing.Image)
        Me.BanniereTexte = "Cet écran permet générer un fichier VSE d'import OpCom à partir d'une série de fic" &
    "hiers CSV"
        Me.BanniereTitre = "Génération d'un fichier VSE pour OpCom"
        Me.ClientSize = New System.Drawing.Size(1092, 712)
        Me.Controls.Add(Me.splitContainerMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "OpComVersVse"
        Me.ShowBanniere = True
        Me.ShowStatusStrip = True
        Me.Text = "Extraction de tiers pour constitution d'un fichier"
        Me.Controls.SetChildIndex(Me.splitContainerMain, 0)
        CType(Me.ctlOpenFile, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlSelectFolder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup1.Panel.ResumeLayout(False)
        Me.KryptonGroup1.Panel.PerformLayout()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTypeMouvement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbSemaine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panMouvements.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panMouvements.Panel.ResumeLayout(False)
        Me.panMouvements.Panel.PerformLayout()
        CType(Me.panMouvements, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGridMvt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindMvts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.panExtraction.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panExtraction.Panel.ResumeLayout(False)
        CType(Me.panExtraction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbTypeExtraction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.splitContainerMain.Panel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerMain.Panel1.ResumeLayout(False)
        CType(Me.splitContainerMain.Panel2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.splitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.splitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup3.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup3.Panel.ResumeLayout(False)
        Me.KryptonGroup3.Panel.PerformLayout()
        CType(Me.KryptonGroup3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cmbModeRechFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSortieFilePattern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEntreeFilePattern, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup2.Panel.ResumeLayout(False)
        Me.KryptonGroup2.Panel.PerformLayout()
        CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDecalageSemaine, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.multiSelFiles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGridFichiers, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindFiles, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents btnFermer As Krypton.Toolkit.KryptonButton
    Private WithEvents btnLanceExtraction As Krypton.Toolkit.KryptonButton
    Private WithEvents dial_Folder As FolderBrowserDialog
    Private WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
    Private WithEvents KryptonLabel2 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonLabel3 As Krypton.Toolkit.KryptonLabel
    Private WithEvents panMouvements As Krypton.Toolkit.KryptonGroup
    Private WithEvents KryptonLabel5 As Krypton.Toolkit.KryptonLabel
    Private WithEvents panExtraction As Krypton.Toolkit.KryptonGroup
    Private WithEvents cmbTypeExtraction As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents dGridMvt As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents ctlOpenFile As GallaTor.Winforms.KryptonToolkit.Controls.LabeledOpenFileTextBox
    Private WithEvents btnClearMvt As Krypton.Toolkit.KryptonButton
    Private WithEvents cmbSemaine As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents ctlAnnee As GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector
    Private WithEvents cmbTypeMouvement As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel
    Private WithEvents dBindMvts As BindingSource
    Private WithEvents splitContainerMain As Krypton.Toolkit.KryptonSplitContainer
    Private WithEvents btnAddFile As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonGroup2 As Krypton.Toolkit.KryptonGroup
    Private WithEvents btnClearFiles As Krypton.Toolkit.KryptonButton
    Private WithEvents dGridFichiers As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents KryptonLabel4 As Krypton.Toolkit.KryptonLabel
    Private WithEvents dBindFiles As BindingSource
    Private WithEvents KryptonGroup3 As Krypton.Toolkit.KryptonGroup
    Private WithEvents btnRechFiles As Krypton.Toolkit.KryptonButton
    Private WithEvents KryptonLabel6 As Krypton.Toolkit.KryptonLabel
    Private WithEvents multiSelFiles As GallaTor.Winforms.KryptonToolkit.Controls.MultiSelect
    Private WithEvents txtSortieFilePattern As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtEntreeFilePattern As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents btnLoadMvts As Krypton.Toolkit.KryptonButton
    Private WithEvents cmbModeRechFiles As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents ctlSelectFolder As GallaTor.Winforms.KryptonToolkit.Controls.LabeledSelectFolderTextBox
    Friend WithEvents txtDecalageSemaine As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
    Friend WithEvents OpComFormatted As DataGridViewTextBoxColumn
    Friend WithEvents CentreRassemblementFormatted As DataGridViewTextBoxColumn
    Friend WithEvents ClientFormatted As DataGridViewTextBoxColumn
    Friend WithEvents DenominationClient As DataGridViewTextBoxColumn
    Friend WithEvents Bovin As DataGridViewTextBoxColumn
    Friend WithEvents DateMouvement As DataGridViewTextBoxColumn
    Friend WithEvents LibelleTypeMouvement As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewCheckBoxColumn1 As DataGridViewCheckBoxColumn
    Friend WithEvents ImageStatut As DataGridViewImageColumn
    Friend WithEvents FichierEllipsis As DataGridViewTextBoxColumn
    Friend WithEvents LibelleSemaine As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents colBtnViewFile As Krypton.Toolkit.KryptonDataGridViewButtonColumn
    Friend WithEvents colRetirer As Krypton.Toolkit.KryptonDataGridViewButtonColumn
End Class
End Namespace
