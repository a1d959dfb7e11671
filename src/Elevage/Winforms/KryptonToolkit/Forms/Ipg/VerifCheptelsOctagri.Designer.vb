Imports GallaTor.Common
Imports GallaTor.Winforms.KryptonToolkit.Forms
Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Krypton.Toolkit

Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
<System.CodeDom.Compiler.GeneratedCodeAttribute("WinformsGenerator", "1.0.0.0")>
Partial Public NotInheritable Class VerifCheptelsOctagri
    Inherits BaseForm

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
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VerifCheptelsOctagri))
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
        Btn_Fermer = New KryptonButton()
        dial_Folder = New FolderBrowserDialog()
        KryptonGroup1 = New KryptonGroup()
        ckOnlyWithoutStatut = New KryptonCheckBox()
        cmbEspece = New LabeledComboBox()
        Btn_Rechercher = New KryptonButton()
        ctlDepartement = New Lordaren.Winforms.KryptonToolkit.Controls.DepartementSelector()
        KryptonLabel2 = New KryptonLabel()
        KryptonLabel3 = New KryptonLabel()
        KryptonGroup2 = New KryptonGroup()
        Panel2 = New Panel()
        dGridCheptels = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        colIconeStatut = New DataGridViewIconColumn()
        colCheptelFormatted = New DataGridViewTextBoxColumn()
        colCodeEntrepriseOctagri = New DataGridViewLinkColumn()
        colNomEleveur = New DataGridViewTextBoxColumn()
        colCommuneEleveur = New DataGridViewTextBoxColumn()
        colEstBovins = New DataGridViewIconColumn()
        colEstOvins = New DataGridViewIconColumn()
        colEstCaprins = New DataGridViewIconColumn()
        colEstPorcins = New DataGridViewIconColumn()
        colEstVolailles = New DataGridViewIconColumn()
        colCategorie = New DataGridViewTextBoxColumn()
        colCodeAnomalieString = New DataGridViewTextBoxColumn()
        colLibelleAnomalie = New DataGridViewTextBoxColumn()
        dBindCheptels = New BindingSource(components)
        hdrGrDetail = New KryptonHeaderGroup()
        btnSpecDetailCheptel = New ButtonSpecHeaderGroup()
        LabeledTextBox7 = New LabeledTextBox()
        btnGotoOctagri = New KryptonButton()
        picVolailles = New PictureBox()
        picPorcins = New PictureBox()
        picOvins = New PictureBox()
        picCaprins = New PictureBox()
        picBovins = New PictureBox()
        LabeledTextBox6 = New LabeledTextBox()
        LabeledTextBox3 = New LabeledTextBox()
        LabeledTextBox5 = New LabeledTextBox()
        LabeledTextBox1 = New LabeledTextBox()
        LabeledTextBox4 = New LabeledTextBox()
        LabeledTextBox2 = New LabeledTextBox()
        panBoutonsStatut = New Panel()
        btnMarkIgnorer = New KryptonButton()
        btnMarkVoirInterne = New KryptonButton()
        btnOterStatut = New KryptonButton()
        KryptonLabel4 = New KryptonLabel()
        btnMarkTraite = New KryptonButton()
        btnMarkContacter = New KryptonButton()
        btnMarkDossierEnvoye = New KryptonButton()
        btnMarkExpertise = New KryptonButton()
        KryptonLabel5 = New KryptonLabel()
        Dim KryptonLabel1 As KryptonLabel = New KryptonLabel()
        CType(KryptonGroup1, ComponentModel.ISupportInitialize).BeginInit()
        CType(KryptonGroup1.Panel, ComponentModel.ISupportInitialize).BeginInit()
        KryptonGroup1.Panel.SuspendLayout()
        CType(cmbEspece, ComponentModel.ISupportInitialize).BeginInit()
        CType(ctlDepartement, ComponentModel.ISupportInitialize).BeginInit()
        CType(KryptonGroup2, ComponentModel.ISupportInitialize).BeginInit()
        CType(KryptonGroup2.Panel, ComponentModel.ISupportInitialize).BeginInit()
        KryptonGroup2.Panel.SuspendLayout()
        Panel2.SuspendLayout()
        CType(dGridCheptels, ComponentModel.ISupportInitialize).BeginInit()
        CType(dBindCheptels, ComponentModel.ISupportInitialize).BeginInit()
        CType(hdrGrDetail, ComponentModel.ISupportInitialize).BeginInit()
        CType(hdrGrDetail.Panel, ComponentModel.ISupportInitialize).BeginInit()
        hdrGrDetail.Panel.SuspendLayout()
        CType(LabeledTextBox7, ComponentModel.ISupportInitialize).BeginInit()
        CType(picVolailles, ComponentModel.ISupportInitialize).BeginInit()
        CType(picPorcins, ComponentModel.ISupportInitialize).BeginInit()
        CType(picOvins, ComponentModel.ISupportInitialize).BeginInit()
        CType(picCaprins, ComponentModel.ISupportInitialize).BeginInit()
        CType(picBovins, ComponentModel.ISupportInitialize).BeginInit()
        CType(LabeledTextBox6, ComponentModel.ISupportInitialize).BeginInit()
        CType(LabeledTextBox3, ComponentModel.ISupportInitialize).BeginInit()
        CType(LabeledTextBox5, ComponentModel.ISupportInitialize).BeginInit()
        CType(LabeledTextBox1, ComponentModel.ISupportInitialize).BeginInit()
        CType(LabeledTextBox4, ComponentModel.ISupportInitialize).BeginInit()
        CType(LabeledTextBox2, ComponentModel.ISupportInitialize).BeginInit()
        panBoutonsStatut.SuspendLayout()
        SuspendLayout()
        ' 
        ' KryptonLabel1
        ' 
        KryptonLabel1.Location = New Point(9, 31)
        KryptonLabel1.Name = "KryptonLabel1"
        KryptonLabel1.Size = New Size(96, 16)
        KryptonLabel1.TabIndex = 6
        KryptonLabel1.Values.Text = "Type d'extraction"
        ' 
        ' Btn_Fermer
        ' 
        Btn_Fermer.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Btn_Fermer.Location = New Point(944, 26)
        Btn_Fermer.Name = "Btn_Fermer"
        Btn_Fermer.Size = New Size(92, 25)
        Btn_Fermer.StateCommon.Content.Image.ImageH = PaletteRelativeAlign.Near
        Btn_Fermer.StateCommon.Content.ShortText.TextH = PaletteRelativeAlign.Far
        Btn_Fermer.TabIndex = 5
        Btn_Fermer.Values.DropDownArrowColor = Color.Empty
        Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"), Image)
        Btn_Fermer.Values.Text = "Fermer"
        ' 
        ' KryptonGroup1
        ' 
        KryptonGroup1.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        KryptonGroup1.Location = New Point(3, 6)
        KryptonGroup1.Name = "KryptonGroup1"
        ' 
        ' KryptonGroup1.Panel
        ' 
        KryptonGroup1.Panel.Controls.Add(ckOnlyWithoutStatut)
        KryptonGroup1.Panel.Controls.Add(cmbEspece)
        KryptonGroup1.Panel.Controls.Add(Btn_Rechercher)
        KryptonGroup1.Panel.Controls.Add(ctlDepartement)
        KryptonGroup1.Panel.Controls.Add(KryptonLabel2)
        KryptonGroup1.Panel.Controls.Add(Btn_Fermer)
        KryptonGroup1.Size = New Size(1048, 99)
        KryptonGroup1.StateCommon.Border.DrawBorders = CType((((PaletteDrawBorders.Top Or PaletteDrawBorders.Bottom) Or PaletteDrawBorders.Left) Or PaletteDrawBorders.Right), PaletteDrawBorders)
        KryptonGroup1.StateCommon.Border.Rounding = 7F
        KryptonGroup1.TabIndex = 0
        ' 
        ' ckOnlyWithoutStatut
        ' 
        ckOnlyWithoutStatut.Location = New Point(18, 60)
        ckOnlyWithoutStatut.Name = "ckOnlyWithoutStatut"
        ckOnlyWithoutStatut.Size = New Size(229, 20)
        ckOnlyWithoutStatut.TabIndex = 3
        ckOnlyWithoutStatut.Values.Text = "N'afficher que les cheptels sans statut"
        ' 
        ' cmbEspece
        ' 
        cmbEspece.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        cmbEspece.BackColor = Color.White
        cmbEspece.BackStyleType = BackStyleType.OnDialog
        cmbEspece.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmbEspece.Location = New Point(9, 33)
        cmbEspece.Name = "cmbEspece"
        cmbEspece.Size = New Size(520, 22)
        cmbEspece.TabIndex = 1
        cmbEspece.Titre = "Espèce"
        ' 
        ' Btn_Rechercher
        ' 
        Btn_Rechercher.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Btn_Rechercher.Location = New Point(944, 60)
        Btn_Rechercher.Name = "Btn_Rechercher"
        Btn_Rechercher.Size = New Size(92, 25)
        Btn_Rechercher.StateCommon.Content.Image.ImageH = PaletteRelativeAlign.Near
        Btn_Rechercher.StateCommon.Content.ShortText.TextH = PaletteRelativeAlign.Far
        Btn_Rechercher.TabIndex = 4
        Btn_Rechercher.Values.DropDownArrowColor = Color.Empty
        Btn_Rechercher.Values.Image = CType(resources.GetObject("Btn_Rechercher.Values.Image"), Image)
        Btn_Rechercher.Values.Text = "Rechercher"
        ' 
        ' ctlDepartement
        ' 
        ctlDepartement.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        ctlDepartement.BackStyleType = BackStyleType.OnDialog
        ctlDepartement.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ctlDepartement.Location = New Point(538, 33)
        ctlDepartement.Name = "ctlDepartement"
        ctlDepartement.Size = New Size(120, 22)
        ctlDepartement.TabIndex = 2
        ctlDepartement.Titre = "Dept."
        ' 
        ' KryptonLabel2
        ' 
        KryptonLabel2.LabelStyle = LabelStyle.TitleInverted
        KryptonLabel2.Location = New Point(3, 3)
        KryptonLabel2.Name = "KryptonLabel2"
        KryptonLabel2.Size = New Size(287, 29)
        KryptonLabel2.TabIndex = 0
        KryptonLabel2.Values.Text = "Sélection des cheptels à vérifier"
        ' 
        ' KryptonLabel3
        ' 
        KryptonLabel3.LabelStyle = LabelStyle.TitleInverted
        KryptonLabel3.Location = New Point(3, 3)
        KryptonLabel3.Name = "KryptonLabel3"
        KryptonLabel3.Size = New Size(316, 24)
        KryptonLabel3.TabIndex = 0
        KryptonLabel3.Values.Text = "Paramètres de sélection des cheptels"
        ' 
        ' KryptonGroup2
        ' 
        KryptonGroup2.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        KryptonGroup2.Location = New Point(3, 111)
        KryptonGroup2.Name = "KryptonGroup2"
        ' 
        ' KryptonGroup2.Panel
        ' 
        KryptonGroup2.Panel.Controls.Add(Panel2)
        KryptonGroup2.Panel.Controls.Add(KryptonLabel5)
        KryptonGroup2.Size = New Size(1048, 509)
        KryptonGroup2.StateCommon.Border.DrawBorders = CType((((PaletteDrawBorders.Top Or PaletteDrawBorders.Bottom) Or PaletteDrawBorders.Left) Or PaletteDrawBorders.Right), PaletteDrawBorders)
        KryptonGroup2.StateCommon.Border.Rounding = 7F
        KryptonGroup2.TabIndex = 0
        ' 
        ' Panel2
        ' 
        Panel2.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        Panel2.BackColor = Color.Transparent
        Panel2.Controls.Add(dGridCheptels)
        Panel2.Controls.Add(hdrGrDetail)
        Panel2.Controls.Add(panBoutonsStatut)
        Panel2.Location = New Point(9, 38)
        Panel2.Name = "Panel2"
        Panel2.Size = New Size(1028, 462)
        Panel2.TabIndex = 12
        ' 
        ' dGridCheptels
        ' 
        dGridCheptels.AllowUserToAddRows = False
        dGridCheptels.AllowUserToDeleteRows = False
        dGridCheptels.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = Color.White
        DataGridViewCellStyle1.SelectionBackColor = Color.FromArgb(CByte(49), CByte(105), CByte(198))
        DataGridViewCellStyle1.SelectionForeColor = Color.White
        dGridCheptels.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        dGridCheptels.AutoGenerateColumns = False
        dGridCheptels.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        dGridCheptels.BorderStyle = BorderStyle.None
        dGridCheptels.Columns.AddRange(New DataGridViewColumn() {colIconeStatut, colCheptelFormatted, colCodeEntrepriseOctagri, colNomEleveur, colCommuneEleveur, colEstBovins, colEstOvins, colEstCaprins, colEstPorcins, colEstVolailles, colCategorie, colCodeAnomalieString, colLibelleAnomalie})
        dGridCheptels.DataSource = dBindCheptels
        dGridCheptels.DisableContextMenu = False
        dGridCheptels.DisableTopLeftMenu = False
        dGridCheptels.Dock = DockStyle.Fill
        dGridCheptels.Location = New Point(0, 0)
        dGridCheptels.MultiSelect = False
        dGridCheptels.Name = "dGridCheptels"
        dGridCheptels.RowHeadersWidth = 20
        dGridCheptels.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dGridCheptels.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dGridCheptels.Size = New Size(1028, 321)
        dGridCheptels.TabIndex = 0
        ' 
        ' colIconeStatut
        ' 
        colIconeStatut.DataPropertyName = "IconeStatut"
        DataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = CType(resources.GetObject("DataGridViewCellStyle2.NullValue"), Object)
        colIconeStatut.DefaultCellStyle = DataGridViewCellStyle2
        colIconeStatut.HeaderText = "Statut"
        colIconeStatut.Name = "colIconeStatut"
        colIconeStatut.ReadOnly = True
        colIconeStatut.Resizable = DataGridViewTriState.True
        colIconeStatut.SortMode = DataGridViewColumnSortMode.Automatic
        colIconeStatut.Width = 64
        ' 
        ' colCheptelFormatted
        ' 
        colCheptelFormatted.DataPropertyName = "CheptelFormatted"
        DataGridViewCellStyle3.Font = New Font("Microsoft Sans Serif", 9.75F, FontStyle.Bold, GraphicsUnit.Point, CByte(0))
        colCheptelFormatted.DefaultCellStyle = DataGridViewCellStyle3
        colCheptelFormatted.HeaderText = "N° Chept."
        colCheptelFormatted.Name = "colCheptelFormatted"
        colCheptelFormatted.ReadOnly = True
        colCheptelFormatted.Width = 81
        ' 
        ' colCodeEntrepriseOctagri
        ' 
        colCodeEntrepriseOctagri.DataPropertyName = "CodeEntrepriseOctagri"
        DataGridViewCellStyle4.Alignment = DataGridViewContentAlignment.MiddleCenter
        colCodeEntrepriseOctagri.DefaultCellStyle = DataGridViewCellStyle4
        colCodeEntrepriseOctagri.HeaderText = "Code Octagri"
        colCodeEntrepriseOctagri.LinkBehavior = LinkBehavior.HoverUnderline
        colCodeEntrepriseOctagri.LinkColor = Color.Red
        colCodeEntrepriseOctagri.Name = "colCodeEntrepriseOctagri"
        colCodeEntrepriseOctagri.ReadOnly = True
        colCodeEntrepriseOctagri.Resizable = DataGridViewTriState.True
        colCodeEntrepriseOctagri.SortMode = DataGridViewColumnSortMode.Automatic
        colCodeEntrepriseOctagri.Width = 99
        ' 
        ' colNomEleveur
        ' 
        colNomEleveur.DataPropertyName = "NomEleveur"
        colNomEleveur.HeaderText = "Nom"
        colNomEleveur.Name = "colNomEleveur"
        colNomEleveur.ReadOnly = True
        colNomEleveur.Width = 57
        ' 
        ' colCommuneEleveur
        ' 
        colCommuneEleveur.DataPropertyName = "CommuneEleveur"
        colCommuneEleveur.HeaderText = "Commune"
        colCommuneEleveur.Name = "colCommuneEleveur"
        colCommuneEleveur.ReadOnly = True
        colCommuneEleveur.Width = 83
        ' 
        ' colEstBovins
        ' 
        colEstBovins.DataPropertyName = "IconeEstBovins"
        DataGridViewCellStyle5.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.NullValue = CType(resources.GetObject("DataGridViewCellStyle5.NullValue"), Object)
        colEstBovins.DefaultCellStyle = DataGridViewCellStyle5
        colEstBovins.HeaderText = "B"
        colEstBovins.Name = "colEstBovins"
        colEstBovins.Resizable = DataGridViewTriState.[False]
        colEstBovins.SortMode = DataGridViewColumnSortMode.Automatic
        colEstBovins.ToolTipText = "Indique si le cheptel est actif en bovins"
        colEstBovins.Width = 43
        ' 
        ' colEstOvins
        ' 
        colEstOvins.DataPropertyName = "IconeEstOvins"
        DataGridViewCellStyle6.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = CType(resources.GetObject("DataGridViewCellStyle6.NullValue"), Object)
        colEstOvins.DefaultCellStyle = DataGridViewCellStyle6
        colEstOvins.HeaderText = "O"
        colEstOvins.Name = "colEstOvins"
        colEstOvins.Resizable = DataGridViewTriState.[False]
        colEstOvins.SortMode = DataGridViewColumnSortMode.Automatic
        colEstOvins.ToolTipText = "Indique si le cheptel est actif en ovins"
        colEstOvins.Width = 44
        ' 
        ' colEstCaprins
        ' 
        colEstCaprins.DataPropertyName = "IconeEstCaprins"
        DataGridViewCellStyle7.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.NullValue = CType(resources.GetObject("DataGridViewCellStyle7.NullValue"), Object)
        colEstCaprins.DefaultCellStyle = DataGridViewCellStyle7
        colEstCaprins.HeaderText = "C"
        colEstCaprins.Name = "colEstCaprins"
        colEstCaprins.Resizable = DataGridViewTriState.[False]
        colEstCaprins.SortMode = DataGridViewColumnSortMode.Automatic
        colEstCaprins.ToolTipText = "Indique si le cheptel est actif en caprins"
        colEstCaprins.Width = 43
        ' 
        ' colEstPorcins
        ' 
        colEstPorcins.DataPropertyName = "IconeEstPorcins"
        DataGridViewCellStyle8.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.NullValue = CType(resources.GetObject("DataGridViewCellStyle8.NullValue"), Object)
        colEstPorcins.DefaultCellStyle = DataGridViewCellStyle8
        colEstPorcins.HeaderText = "P"
        colEstPorcins.Name = "colEstPorcins"
        colEstPorcins.Resizable = DataGridViewTriState.[False]
        colEstPorcins.SortMode = DataGridViewColumnSortMode.Automatic
        colEstPorcins.ToolTipText = "Indique si le cheptel est actif en porcins"
        colEstPorcins.Width = 42
        ' 
        ' colEstVolailles
        ' 
        colEstVolailles.DataPropertyName = "IconeEstVolailles"
        DataGridViewCellStyle9.Alignment = DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.NullValue = CType(resources.GetObject("DataGridViewCellStyle9.NullValue"), Object)
        colEstVolailles.DefaultCellStyle = DataGridViewCellStyle9
        colEstVolailles.HeaderText = "V"
        colEstVolailles.Name = "colEstVolailles"
        colEstVolailles.Resizable = DataGridViewTriState.[False]
        colEstVolailles.SortMode = DataGridViewColumnSortMode.Automatic
        colEstVolailles.ToolTipText = "Indique si le cheptel est actif en volailles"
        colEstVolailles.Width = 44
        ' 
        ' colCategorie
        ' 
        colCategorie.DataPropertyName = "Categorie"
        DataGridViewCellStyle10.Alignment = DataGridViewContentAlignment.MiddleCenter
        colCategorie.DefaultCellStyle = DataGridViewCellStyle10
        colCategorie.HeaderText = "Cat."
        colCategorie.Name = "colCategorie"
        colCategorie.ReadOnly = True
        colCategorie.Width = 55
        ' 
        ' colCodeAnomalieString
        ' 
        colCodeAnomalieString.DataPropertyName = "CodeAnomalieString"
        DataGridViewCellStyle11.Alignment = DataGridViewContentAlignment.MiddleCenter
        colCodeAnomalieString.DefaultCellStyle = DataGridViewCellStyle11
        colCodeAnomalieString.HeaderText = "Code"
        colCodeAnomalieString.Name = "colCodeAnomalieString"
        colCodeAnomalieString.ReadOnly = True
        colCodeAnomalieString.Width = 61
        ' 
        ' colLibelleAnomalie
        ' 
        colLibelleAnomalie.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        colLibelleAnomalie.DataPropertyName = "LibelleAnomalie"
        DataGridViewCellStyle12.WrapMode = DataGridViewTriState.[True]
        colLibelleAnomalie.DefaultCellStyle = DataGridViewCellStyle12
        colLibelleAnomalie.HeaderText = "Anomalie"
        colLibelleAnomalie.Name = "colLibelleAnomalie"
        colLibelleAnomalie.ReadOnly = True
        ' 
        ' dBindCheptels
        ' 
        dBindCheptels.AllowNew = False
        dBindCheptels.DataSource = GetType(Objets.Statistiques.CheptelAnoOctagri)
        ' 
        ' hdrGrDetail
        ' 
        hdrGrDetail.AutoSize = True
        hdrGrDetail.ButtonSpecs.Add(btnSpecDetailCheptel)
        hdrGrDetail.Dock = DockStyle.Bottom
        hdrGrDetail.HeaderVisibleSecondary = False
        hdrGrDetail.Location = New Point(0, 321)
        hdrGrDetail.Name = "hdrGrDetail"
        ' 
        ' hdrGrDetail.Panel
        ' 
        hdrGrDetail.Panel.Controls.Add(LabeledTextBox7)
        hdrGrDetail.Panel.Controls.Add(btnGotoOctagri)
        hdrGrDetail.Panel.Controls.Add(picVolailles)
        hdrGrDetail.Panel.Controls.Add(picPorcins)
        hdrGrDetail.Panel.Controls.Add(picOvins)
        hdrGrDetail.Panel.Controls.Add(picCaprins)
        hdrGrDetail.Panel.Controls.Add(picBovins)
        hdrGrDetail.Panel.Controls.Add(LabeledTextBox6)
        hdrGrDetail.Panel.Controls.Add(LabeledTextBox3)
        hdrGrDetail.Panel.Controls.Add(LabeledTextBox5)
        hdrGrDetail.Panel.Controls.Add(LabeledTextBox1)
        hdrGrDetail.Panel.Controls.Add(LabeledTextBox4)
        hdrGrDetail.Panel.Controls.Add(LabeledTextBox2)
        hdrGrDetail.Size = New Size(1028, 109)
        hdrGrDetail.TabIndex = 1
        hdrGrDetail.ValuesPrimary.Heading = "Détails relatifs au cheptel en anomalie sélectionné"
        hdrGrDetail.ValuesPrimary.Image = CType(resources.GetObject("hdrGrDetail.ValuesPrimary.Image"), Image)
        ' 
        ' btnSpecDetailCheptel
        ' 
        btnSpecDetailCheptel.Type = PaletteButtonSpecStyle.ArrowDown
        btnSpecDetailCheptel.UniqueName = "C5D9A015310A4DD3C99E394A6B45CDF2"
        ' 
        ' LabeledTextBox7
        ' 
        LabeledTextBox7.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        LabeledTextBox7.BackStyleType = BackStyleType.OnDialog
        LabeledTextBox7.DataBindings.Add(New Binding("Text", dBindCheptels, "DateAnomalie", True))
        LabeledTextBox7.Font = New Font("Arial", 8.25F)
        LabeledTextBox7.LabelText = "Date de détection de l'anomalie"
        LabeledTextBox7.Location = New Point(470, 3)
        LabeledTextBox7.MaxLength = 32767
        LabeledTextBox7.Name = "LabeledTextBox7"
        LabeledTextBox7.ReadOnly = True
        LabeledTextBox7.Size = New Size(553, 22)
        LabeledTextBox7.TabIndex = 21
        LabeledTextBox7.TextAlign = HorizontalAlignment.Center
        LabeledTextBox7.TextBackColor = Color.Empty
        ' 
        ' btnGotoOctagri
        ' 
        btnGotoOctagri.Location = New Point(327, 49)
        btnGotoOctagri.Name = "btnGotoOctagri"
        btnGotoOctagri.Size = New Size(176, 25)
        btnGotoOctagri.StateCommon.Content.Image.ImageH = PaletteRelativeAlign.Near
        btnGotoOctagri.StateCommon.Content.ShortText.TextH = PaletteRelativeAlign.Far
        btnGotoOctagri.TabIndex = 6
        btnGotoOctagri.Values.DropDownArrowColor = Color.Empty
        btnGotoOctagri.Values.Image = CType(resources.GetObject("btnGotoOctagri.Values.Image"), Image)
        btnGotoOctagri.Values.Text = "Accéder à la fiche OCTAGRI"
        ' 
        ' picVolailles
        ' 
        picVolailles.BackColor = Color.Transparent
        picVolailles.Image = CType(resources.GetObject("picVolailles.Image"), Image)
        picVolailles.Location = New Point(440, 27)
        picVolailles.Name = "picVolailles"
        picVolailles.Size = New Size(16, 16)
        picVolailles.TabIndex = 20
        picVolailles.TabStop = False
        ' 
        ' picPorcins
        ' 
        picPorcins.BackColor = Color.Transparent
        picPorcins.Image = CType(resources.GetObject("picPorcins.Image"), Image)
        picPorcins.Location = New Point(416, 27)
        picPorcins.Name = "picPorcins"
        picPorcins.Size = New Size(16, 16)
        picPorcins.TabIndex = 19
        picPorcins.TabStop = False
        ' 
        ' picOvins
        ' 
        picOvins.BackColor = Color.Transparent
        picOvins.Image = CType(resources.GetObject("picOvins.Image"), Image)
        picOvins.Location = New Point(368, 27)
        picOvins.Name = "picOvins"
        picOvins.Size = New Size(16, 16)
        picOvins.TabIndex = 18
        picOvins.TabStop = False
        ' 
        ' picCaprins
        ' 
        picCaprins.BackColor = Color.Transparent
        picCaprins.Image = CType(resources.GetObject("picCaprins.Image"), Image)
        picCaprins.Location = New Point(392, 27)
        picCaprins.Name = "picCaprins"
        picCaprins.Size = New Size(16, 16)
        picCaprins.TabIndex = 17
        picCaprins.TabStop = False
        ' 
        ' picBovins
        ' 
        picBovins.BackColor = Color.Transparent
        picBovins.Image = CType(resources.GetObject("picBovins.Image"), Image)
        picBovins.Location = New Point(344, 27)
        picBovins.Name = "picBovins"
        picBovins.Size = New Size(16, 16)
        picBovins.TabIndex = 16
        picBovins.TabStop = False
        ' 
        ' LabeledTextBox6
        ' 
        LabeledTextBox6.BackStyleType = BackStyleType.OnDialog
        LabeledTextBox6.DataBindings.Add(New Binding("Text", dBindCheptels, "CommuneEleveur", True))
        LabeledTextBox6.Font = New Font("Arial", 8.25F)
        LabeledTextBox6.LabelText = "Commune"
        LabeledTextBox6.Location = New Point(1, 53)
        LabeledTextBox6.MaxLength = 32767
        LabeledTextBox6.Name = "LabeledTextBox6"
        LabeledTextBox6.ReadOnly = True
        LabeledTextBox6.Size = New Size(320, 22)
        LabeledTextBox6.TabIndex = 5
        LabeledTextBox6.TextBackColor = Color.Empty
        ' 
        ' LabeledTextBox3
        ' 
        LabeledTextBox3.Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
        LabeledTextBox3.BackStyleType = BackStyleType.OnDialog
        LabeledTextBox3.DataBindings.Add(New Binding("Text", dBindCheptels, "LibelleAnomalie", True))
        LabeledTextBox3.Font = New Font("Arial", 8.25F)
        LabeledTextBox3.LabelText = "Détail"
        LabeledTextBox3.Location = New Point(470, 27)
        LabeledTextBox3.MaxLength = 32767
        LabeledTextBox3.Multiline = True
        LabeledTextBox3.Name = "LabeledTextBox3"
        LabeledTextBox3.ReadOnly = True
        LabeledTextBox3.Size = New Size(553, 48)
        LabeledTextBox3.TabIndex = 3
        LabeledTextBox3.TextBackColor = Color.Empty
        ' 
        ' LabeledTextBox5
        ' 
        LabeledTextBox5.BackStyleType = BackStyleType.OnDialog
        LabeledTextBox5.DataBindings.Add(New Binding("Text", dBindCheptels, "NomEleveur", True))
        LabeledTextBox5.Font = New Font("Arial", 8.25F)
        LabeledTextBox5.LabelText = "Nom"
        LabeledTextBox5.Location = New Point(1, 28)
        LabeledTextBox5.MaxLength = 32767
        LabeledTextBox5.Name = "LabeledTextBox5"
        LabeledTextBox5.ReadOnly = True
        LabeledTextBox5.Size = New Size(320, 22)
        LabeledTextBox5.TabIndex = 4
        LabeledTextBox5.TextBackColor = Color.Empty
        ' 
        ' LabeledTextBox1
        ' 
        LabeledTextBox1.BackStyleType = BackStyleType.OnDialog
        LabeledTextBox1.DataBindings.Add(New Binding("Text", dBindCheptels, "CheptelFormatted", True))
        LabeledTextBox1.Font = New Font("Arial", 8.25F)
        LabeledTextBox1.LabelText = "Cheptel"
        LabeledTextBox1.Location = New Point(1, 3)
        LabeledTextBox1.MaxLength = 32767
        LabeledTextBox1.Name = "LabeledTextBox1"
        LabeledTextBox1.ReadOnly = True
        LabeledTextBox1.Size = New Size(144, 22)
        LabeledTextBox1.TabIndex = 0
        LabeledTextBox1.TextAlign = HorizontalAlignment.Center
        LabeledTextBox1.TextBackColor = Color.Empty
        ' 
        ' LabeledTextBox4
        ' 
        LabeledTextBox4.BackStyleType = BackStyleType.OnDialog
        LabeledTextBox4.DataBindings.Add(New Binding("Text", dBindCheptels, "CodeEntrepriseOctagri", True))
        LabeledTextBox4.Font = New Font("Arial", 8.25F)
        LabeledTextBox4.LabelText = "Code OCTAGRI"
        LabeledTextBox4.Location = New Point(151, 3)
        LabeledTextBox4.MaxLength = 32767
        LabeledTextBox4.Name = "LabeledTextBox4"
        LabeledTextBox4.ReadOnly = True
        LabeledTextBox4.Size = New Size(170, 22)
        LabeledTextBox4.TabIndex = 1
        LabeledTextBox4.TextAlign = HorizontalAlignment.Center
        LabeledTextBox4.TextBackColor = Color.Empty
        ' 
        ' LabeledTextBox2
        ' 
        LabeledTextBox2.BackStyleType = BackStyleType.OnDialog
        LabeledTextBox2.DataBindings.Add(New Binding("Text", dBindCheptels, "CodeAnomalieString", True))
        LabeledTextBox2.Font = New Font("Arial", 8.25F)
        LabeledTextBox2.LabelText = "Code anomalie"
        LabeledTextBox2.Location = New Point(327, 3)
        LabeledTextBox2.MaxLength = 32767
        LabeledTextBox2.Name = "LabeledTextBox2"
        LabeledTextBox2.ReadOnly = True
        LabeledTextBox2.Size = New Size(137, 22)
        LabeledTextBox2.TabIndex = 2
        LabeledTextBox2.TextAlign = HorizontalAlignment.Center
        LabeledTextBox2.TextBackColor = Color.Empty
        ' 
        ' panBoutonsStatut
        ' 
        panBoutonsStatut.BackColor = Color.Transparent
        panBoutonsStatut.Controls.Add(btnMarkIgnorer)
        panBoutonsStatut.Controls.Add(btnMarkVoirInterne)
        panBoutonsStatut.Controls.Add(btnOterStatut)
        panBoutonsStatut.Controls.Add(KryptonLabel4)
        panBoutonsStatut.Controls.Add(btnMarkTraite)
        panBoutonsStatut.Controls.Add(btnMarkContacter)
        panBoutonsStatut.Controls.Add(btnMarkDossierEnvoye)
        panBoutonsStatut.Controls.Add(btnMarkExpertise)
        panBoutonsStatut.Dock = DockStyle.Bottom
        panBoutonsStatut.Location = New Point(0, 430)
        panBoutonsStatut.Name = "panBoutonsStatut"
        panBoutonsStatut.Size = New Size(1028, 32)
        panBoutonsStatut.TabIndex = 2
        ' 
        ' btnMarkIgnorer
        ' 
        btnMarkIgnorer.Location = New Point(944, 4)
        btnMarkIgnorer.Name = "btnMarkIgnorer"
        btnMarkIgnorer.Size = New Size(70, 25)
        btnMarkIgnorer.StateCommon.Content.Image.ImageH = PaletteRelativeAlign.Near
        btnMarkIgnorer.StateCommon.Content.ShortText.TextH = PaletteRelativeAlign.Far
        btnMarkIgnorer.TabIndex = 9
        btnMarkIgnorer.Values.DropDownArrowColor = Color.Empty
        btnMarkIgnorer.Values.Image = CType(resources.GetObject("btnMarkIgnorer.Values.Image"), Image)
        btnMarkIgnorer.Values.Text = "Ignorer"
        ' 
        ' btnMarkVoirInterne
        ' 
        btnMarkVoirInterne.Location = New Point(752, 4)
        btnMarkVoirInterne.Name = "btnMarkVoirInterne"
        btnMarkVoirInterne.Size = New Size(186, 25)
        btnMarkVoirInterne.StateCommon.Content.Image.ImageH = PaletteRelativeAlign.Near
        btnMarkVoirInterne.StateCommon.Content.ShortText.TextH = PaletteRelativeAlign.Far
        btnMarkVoirInterne.TabIndex = 8
        btnMarkVoirInterne.Values.DropDownArrowColor = Color.Empty
        btnMarkVoirInterne.Values.Image = CType(resources.GetObject("btnMarkVoirInterne.Values.Image"), Image)
        btnMarkVoirInterne.Values.Text = "A voir en interne (Siège Valmont)"
        ' 
        ' btnOterStatut
        ' 
        btnOterStatut.Location = New Point(3, 4)
        btnOterStatut.Name = "btnOterStatut"
        btnOterStatut.Size = New Size(92, 25)
        btnOterStatut.StateCommon.Content.Image.ImageH = PaletteRelativeAlign.Near
        btnOterStatut.StateCommon.Content.ShortText.TextH = PaletteRelativeAlign.Far
        btnOterStatut.TabIndex = 2
        btnOterStatut.Values.DropDownArrowColor = Color.Empty
        btnOterStatut.Values.Image = CType(resources.GetObject("btnOterStatut.Values.Image"), Image)
        btnOterStatut.Values.Text = "Oter statut"
        ' 
        ' KryptonLabel4
        ' 
        KryptonLabel4.LabelStyle = LabelStyle.BoldControl
        KryptonLabel4.Location = New Point(101, 8)
        KryptonLabel4.Name = "KryptonLabel4"
        KryptonLabel4.Size = New Size(151, 20)
        KryptonLabel4.TabIndex = 3
        KryptonLabel4.Values.Text = "Marquer la ligne active : "
        ' 
        ' btnMarkTraite
        ' 
        btnMarkTraite.Location = New Point(258, 4)
        btnMarkTraite.Name = "btnMarkTraite"
        btnMarkTraite.Size = New Size(64, 25)
        btnMarkTraite.StateCommon.Content.Image.ImageH = PaletteRelativeAlign.Near
        btnMarkTraite.StateCommon.Content.ShortText.TextH = PaletteRelativeAlign.Far
        btnMarkTraite.TabIndex = 4
        btnMarkTraite.Values.DropDownArrowColor = Color.Empty
        btnMarkTraite.Values.Image = CType(resources.GetObject("btnMarkTraite.Values.Image"), Image)
        btnMarkTraite.Values.Text = "Traité"
        ' 
        ' btnMarkContacter
        ' 
        btnMarkContacter.Location = New Point(328, 4)
        btnMarkContacter.Name = "btnMarkContacter"
        btnMarkContacter.Size = New Size(137, 25)
        btnMarkContacter.StateCommon.Content.Image.ImageH = PaletteRelativeAlign.Near
        btnMarkContacter.StateCommon.Content.ShortText.TextH = PaletteRelativeAlign.Far
        btnMarkContacter.TabIndex = 5
        btnMarkContacter.Values.DropDownArrowColor = Color.Empty
        btnMarkContacter.Values.Image = CType(resources.GetObject("btnMarkContacter.Values.Image"), Image)
        btnMarkContacter.Values.Text = "Eleveur à contacter"
        ' 
        ' btnMarkDossierEnvoye
        ' 
        btnMarkDossierEnvoye.Location = New Point(471, 4)
        btnMarkDossierEnvoye.Name = "btnMarkDossierEnvoye"
        btnMarkDossierEnvoye.Size = New Size(168, 25)
        btnMarkDossierEnvoye.StateCommon.Content.Image.ImageH = PaletteRelativeAlign.Near
        btnMarkDossierEnvoye.StateCommon.Content.ShortText.TextH = PaletteRelativeAlign.Far
        btnMarkDossierEnvoye.TabIndex = 6
        btnMarkDossierEnvoye.Values.DropDownArrowColor = Color.Empty
        btnMarkDossierEnvoye.Values.Image = CType(resources.GetObject("btnMarkDossierEnvoye.Values.Image"), Image)
        btnMarkDossierEnvoye.Values.Text = "Dossier envoyé à l'éleveur"
        ' 
        ' btnMarkExpertise
        ' 
        btnMarkExpertise.Location = New Point(645, 4)
        btnMarkExpertise.Name = "btnMarkExpertise"
        btnMarkExpertise.Size = New Size(101, 25)
        btnMarkExpertise.StateCommon.Content.Image.ImageH = PaletteRelativeAlign.Near
        btnMarkExpertise.StateCommon.Content.ShortText.TextH = PaletteRelativeAlign.Far
        btnMarkExpertise.TabIndex = 7
        btnMarkExpertise.Values.DropDownArrowColor = Color.Empty
        btnMarkExpertise.Values.Image = CType(resources.GetObject("btnMarkExpertise.Values.Image"), Image)
        btnMarkExpertise.Values.Text = "A expertiser"
        ' 
        ' KryptonLabel5
        ' 
        KryptonLabel5.LabelStyle = LabelStyle.TitleInverted
        KryptonLabel5.Location = New Point(3, 3)
        KryptonLabel5.Name = "KryptonLabel5"
        KryptonLabel5.Size = New Size(408, 29)
        KryptonLabel5.TabIndex = 0
        KryptonLabel5.Values.Text = "Liste des cheptels en anomalie dans OCTAGRI"
        ' 
        ' VerifCheptelsOctagri
        ' 
        AutoScaleDimensions = New SizeF(6F, 14F)
        AutoScaleMode = AutoScaleMode.Font
        BanniereImage = Nothing
        ClientSize = New Size(1054, 645)
        Controls.Add(KryptonGroup2)
        Controls.Add(KryptonGroup1)
        Icon = CType(resources.GetObject("$this.Icon"), Icon)
        MinimumSize = New Size(943, 629)
        Name = "VerifCheptelsOctagri"
        ShowStatusStrip = True
        Text = "Maintenance - Vérification des cheptels dans OCTAGRI"
        Controls.SetChildIndex(KryptonGroup1, 0)
        Controls.SetChildIndex(KryptonGroup2, 0)
        CType(KryptonGroup1.Panel, ComponentModel.ISupportInitialize).EndInit()
        KryptonGroup1.Panel.ResumeLayout(False)
        KryptonGroup1.Panel.PerformLayout()
        CType(KryptonGroup1, ComponentModel.ISupportInitialize).EndInit()
        CType(cmbEspece, ComponentModel.ISupportInitialize).EndInit()
        CType(ctlDepartement, ComponentModel.ISupportInitialize).EndInit()
        CType(KryptonGroup2.Panel, ComponentModel.ISupportInitialize).EndInit()
        KryptonGroup2.Panel.ResumeLayout(False)
        KryptonGroup2.Panel.PerformLayout()
        CType(KryptonGroup2, ComponentModel.ISupportInitialize).EndInit()
        Panel2.ResumeLayout(False)
        Panel2.PerformLayout()
        CType(dGridCheptels, ComponentModel.ISupportInitialize).EndInit()
        CType(dBindCheptels, ComponentModel.ISupportInitialize).EndInit()
        CType(hdrGrDetail.Panel, ComponentModel.ISupportInitialize).EndInit()
        hdrGrDetail.Panel.ResumeLayout(False)
        CType(hdrGrDetail, ComponentModel.ISupportInitialize).EndInit()
        CType(LabeledTextBox7, ComponentModel.ISupportInitialize).EndInit()
        CType(picVolailles, ComponentModel.ISupportInitialize).EndInit()
        CType(picPorcins, ComponentModel.ISupportInitialize).EndInit()
        CType(picOvins, ComponentModel.ISupportInitialize).EndInit()
        CType(picCaprins, ComponentModel.ISupportInitialize).EndInit()
        CType(picBovins, ComponentModel.ISupportInitialize).EndInit()
        CType(LabeledTextBox6, ComponentModel.ISupportInitialize).EndInit()
        CType(LabeledTextBox3, ComponentModel.ISupportInitialize).EndInit()
        CType(LabeledTextBox5, ComponentModel.ISupportInitialize).EndInit()
        CType(LabeledTextBox1, ComponentModel.ISupportInitialize).EndInit()
        CType(LabeledTextBox4, ComponentModel.ISupportInitialize).EndInit()
        CType(LabeledTextBox2, ComponentModel.ISupportInitialize).EndInit()
        panBoutonsStatut.ResumeLayout(False)
        panBoutonsStatut.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Private WithEvents Btn_Fermer As KryptonButton
    Private WithEvents dial_Folder As FolderBrowserDialog
    Private WithEvents KryptonGroup1 As KryptonGroup
    Private WithEvents KryptonLabel2 As KryptonLabel
    Private WithEvents KryptonLabel3 As KryptonLabel
    Private WithEvents KryptonGroup2 As KryptonGroup
    Private WithEvents KryptonLabel5 As KryptonLabel
    Private WithEvents dGridCheptels As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents dBindCheptels As BindingSource
    Private WithEvents ctlDepartement As Lordaren.Winforms.KryptonToolkit.Controls.DepartementSelector
    Private WithEvents Btn_Rechercher As KryptonButton
    Private WithEvents cmbEspece As LabeledComboBox
    Private WithEvents btnMarkContacter As KryptonButton
    Private WithEvents btnMarkExpertise As KryptonButton
    Private WithEvents btnMarkDossierEnvoye As KryptonButton
    Private WithEvents btnMarkTraite As KryptonButton
    Private WithEvents btnOterStatut As KryptonButton
    Private WithEvents KryptonLabel4 As KryptonLabel
    Private WithEvents btnMarkVoirInterne As KryptonButton
    Friend WithEvents colIconeStatut As DataGridViewIconColumn
    Friend WithEvents colCheptelFormatted As DataGridViewTextBoxColumn
    Friend WithEvents colCodeEntrepriseOctagri As DataGridViewLinkColumn
    Friend WithEvents colNomEleveur As DataGridViewTextBoxColumn
    Friend WithEvents colCommuneEleveur As DataGridViewTextBoxColumn
    Friend WithEvents colEstBovins As DataGridViewIconColumn
    Friend WithEvents colEstOvins As DataGridViewIconColumn
    Friend WithEvents colEstCaprins As DataGridViewIconColumn
    Friend WithEvents colEstPorcins As DataGridViewIconColumn
    Friend WithEvents colEstVolailles As DataGridViewIconColumn
    Friend WithEvents colCategorie As DataGridViewTextBoxColumn
    Friend WithEvents colCodeAnomalieString As DataGridViewTextBoxColumn
    Friend WithEvents colLibelleAnomalie As DataGridViewTextBoxColumn
    Private WithEvents ckOnlyWithoutStatut As KryptonCheckBox
    Friend WithEvents panBoutonsStatut As Panel
    Friend WithEvents LabeledTextBox6 As LabeledTextBox
    Friend WithEvents LabeledTextBox5 As LabeledTextBox
    Friend WithEvents LabeledTextBox4 As LabeledTextBox
    Friend WithEvents LabeledTextBox3 As LabeledTextBox
    Friend WithEvents LabeledTextBox2 As LabeledTextBox
    Friend WithEvents LabeledTextBox1 As LabeledTextBox
    Friend WithEvents hdrGrDetail As KryptonHeaderGroup
    Friend WithEvents Panel2 As Panel
    Friend WithEvents btnSpecDetailCheptel As ButtonSpecHeaderGroup
    Friend WithEvents picVolailles As PictureBox
    Friend WithEvents picPorcins As PictureBox
    Friend WithEvents picOvins As PictureBox
    Friend WithEvents picCaprins As PictureBox
    Friend WithEvents picBovins As PictureBox
    Private WithEvents btnGotoOctagri As KryptonButton
    Friend WithEvents LabeledTextBox7 As LabeledTextBox
    Private WithEvents btnMarkIgnorer As KryptonButton
End Class
End Namespace
