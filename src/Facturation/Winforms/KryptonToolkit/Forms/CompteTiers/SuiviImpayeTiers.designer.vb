Namespace Facturation.Winforms.KryptonToolkit.Forms.CompteTiers

    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
    Partial NotInheritable Class SuiviImpayeTiers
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SuiviImpayeTiers))
            Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
            Me.btnFermer = New Krypton.Toolkit.KryptonButton()
            Me.MultiSel_Liste = New GallaTor.Winforms.KryptonToolkit.Controls.MultiSelect()
            Me.dGrid_Impayes = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
            Me.colSelected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
            Me.colFlagPasseport = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn()
            Me.colCheptel = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.colNom = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.colCommune = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.colEstActifBovins = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn()
            Me.colEstActifOvins = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn()
            Me.colEstActifCaprins = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn()
            Me.colEstActifPorcins = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn()
            Me.colEstActifVolailleLapin = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn()
            Me.colFactureNombre = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.colTotalImpaye = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.colNomAgentCL = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.colDateDernierPaiement = New System.Windows.Forms.DataGridViewTextBoxColumn()
            Me.dBindImpayes = New System.Windows.Forms.BindingSource(Me.components)
            Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
            Me.btnViewDetail = New Krypton.Toolkit.KryptonButton()
            Me.btnPrintListeFactImpaye = New Krypton.Toolkit.KryptonButton()
            Me.lblTitreResultats = New Krypton.Toolkit.KryptonLabel()
            Me.KryptonGroup2 = New Krypton.Toolkit.KryptonGroup()
            Me.panFlagPasseport = New Krypton.Toolkit.KryptonPanel()
            Me.ckFlagPasseport = New Krypton.Toolkit.KryptonCheckBox()
            Me.KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
            Me.panEspeces = New Krypton.Toolkit.KryptonPanel()
            Me.ckCaprins = New Krypton.Toolkit.KryptonCheckBox()
            Me.ckVolaille = New Krypton.Toolkit.KryptonCheckBox()
            Me.ckPorcins = New Krypton.Toolkit.KryptonCheckBox()
            Me.ckOvins = New Krypton.Toolkit.KryptonCheckBox()
            Me.Lbl_CatElev = New Krypton.Toolkit.KryptonLabel()
            Me.ckBovins = New Krypton.Toolkit.KryptonCheckBox()
            Me.txtDtMaxRech = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
            Me.grpMajEtatRestes = New GallaTor.Winforms.KryptonToolkit.Controls.GroupBoxPanel()
            Me.ctlComptabilite = New Lordaren.Facturation.Winforms.KryptonToolkit.Controls.ComptabiliteSelector()
            Me.txtDtDernMajRestes = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
            Me.txtUserMajRestes = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
            Me.btnRechercher = New Krypton.Toolkit.KryptonButton()
            Me.txtNbMoisRech = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox()
            Me.lblTitreSelection = New Krypton.Toolkit.KryptonLabel()
            CType(Me.MultiSel_Liste, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.dGrid_Impayes, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.dBindImpayes, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.KryptonGroup1.Panel.SuspendLayout()
            CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.KryptonGroup2.Panel.SuspendLayout()
            CType(Me.panFlagPasseport, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.panFlagPasseport.SuspendLayout()
            CType(Me.panEspeces, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.panEspeces.SuspendLayout()
            CType(Me.txtDtMaxRech, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.grpMajEtatRestes, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.grpMajEtatRestes.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.grpMajEtatRestes.Panel.SuspendLayout()
            CType(Me.ctlComptabilite, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.txtDtDernMajRestes, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.txtUserMajRestes, System.ComponentModel.ISupportInitialize).BeginInit()
            CType(Me.txtNbMoisRech, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'btnFermer
            '
            Me.btnFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.btnFermer.Location = New System.Drawing.Point(712, 259)
            Me.btnFermer.Name = "btnFermer"
            Me.btnFermer.Size = New System.Drawing.Size(70, 25)
            Me.btnFermer.TabIndex = 3
            Me.btnFermer.Values.DropDownArrowColor = System.Drawing.Color.Empty
            Me.btnFermer.Values.Image = CType(resources.GetObject("btnFermer.Values.Image"), System.Drawing.Image)
            Me.btnFermer.Values.Text = "Fermer"
            '
            'MultiSel_Liste
            '
            Me.MultiSel_Liste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
            Me.MultiSel_Liste.Location = New System.Drawing.Point(8, 259)
            Me.MultiSel_Liste.Margin = New System.Windows.Forms.Padding(0)
            Me.MultiSel_Liste.MaximumSize = New System.Drawing.Size(50, 25)
            Me.MultiSel_Liste.MinimumSize = New System.Drawing.Size(50, 25)
            Me.MultiSel_Liste.Name = "MultiSel_Liste"
            Me.MultiSel_Liste.Size = New System.Drawing.Size(50, 25)
            Me.MultiSel_Liste.TabIndex = 2
            '
            'dGrid_Impayes
            '
            Me.dGrid_Impayes.AllowUserToAddRows = False
            Me.dGrid_Impayes.AllowUserToDeleteRows = False
            Me.dGrid_Impayes.AllowUserToResizeRows = False
            DataGridViewCellStyle14.BackColor = System.Drawing.Color.White
            DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
            DataGridViewCellStyle14.SelectionForeColor = System.Drawing.Color.White
            Me.dGrid_Impayes.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle14
            Me.dGrid_Impayes.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.dGrid_Impayes.AutoGenerateColumns = False
            Me.dGrid_Impayes.BorderStyle = System.Windows.Forms.BorderStyle.None
            Me.dGrid_Impayes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSelected, Me.colFlagPasseport, Me.colCheptel, Me.colNom, Me.colCommune, Me.colEstActifBovins, Me.colEstActifOvins, Me.colEstActifCaprins, Me.colEstActifPorcins, Me.colEstActifVolailleLapin, Me.colFactureNombre, Me.colTotalImpaye, Me.colNomAgentCL, Me.colDateDernierPaiement})
            Me.dGrid_Impayes.DataSource = Me.dBindImpayes
            Me.dGrid_Impayes.DisableContextMenu = False
            Me.dGrid_Impayes.DisableTopLeftMenu = False
            Me.dGrid_Impayes.Location = New System.Drawing.Point(8, 33)
            Me.dGrid_Impayes.MultiSelect = False
            Me.dGrid_Impayes.Name = "dGrid_Impayes"
            Me.dGrid_Impayes.RowHeadersWidth = 20
            Me.dGrid_Impayes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
            Me.dGrid_Impayes.Size = New System.Drawing.Size(774, 220)
            Me.dGrid_Impayes.TabIndex = 1
            '
            'colSelected
            '
            Me.colSelected.DataPropertyName = "Selected"
            Me.colSelected.FillWeight = 20.0!
            Me.colSelected.HeaderText = "*"
            Me.colSelected.Name = "colSelected"
            Me.colSelected.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.colSelected.Width = 20
            '
            'colFlagPasseport
            '
            Me.colFlagPasseport.DataPropertyName = "IconeFlagPasseport"
            DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            DataGridViewCellStyle15.NullValue = CType(resources.GetObject("DataGridViewCellStyle2.NullValue"), Object)
            Me.colFlagPasseport.DefaultCellStyle = DataGridViewCellStyle15
            Me.colFlagPasseport.HeaderText = "Flag"
            Me.colFlagPasseport.Name = "colFlagPasseport"
            Me.colFlagPasseport.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.colFlagPasseport.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.colFlagPasseport.ToolTipText = "Indique si le cheptel est flaguè"
            Me.colFlagPasseport.Width = 30
            '
            'colCheptel
            '
            Me.colCheptel.DataPropertyName = "IdentifiantTiers"
            DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Me.colCheptel.DefaultCellStyle = DataGridViewCellStyle16
            Me.colCheptel.HeaderText = "Cheptel"
            Me.colCheptel.Name = "colCheptel"
            Me.colCheptel.ReadOnly = True
            Me.colCheptel.Width = 80
            '
            'colNom
            '
            Me.colNom.DataPropertyName = "DenominationTiers"
            Me.colNom.HeaderText = "Nom"
            Me.colNom.Name = "colNom"
            Me.colNom.ReadOnly = True
            Me.colNom.Width = 200
            '
            'colCommune
            '
            Me.colCommune.DataPropertyName = "CommuneTiers"
            Me.colCommune.HeaderText = "Commune"
            Me.colCommune.Name = "colCommune"
            Me.colCommune.ReadOnly = True
            Me.colCommune.Width = 150
            '
            'colEstActifBovins
            '
            Me.colEstActifBovins.DataPropertyName = "IconeEstActifBovins"
            DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            DataGridViewCellStyle17.NullValue = CType(resources.GetObject("DataGridViewCellStyle4.NullValue"), Object)
            Me.colEstActifBovins.DefaultCellStyle = DataGridViewCellStyle17
            Me.colEstActifBovins.HeaderText = "B"
            Me.colEstActifBovins.Name = "colEstActifBovins"
            Me.colEstActifBovins.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.colEstActifBovins.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.colEstActifBovins.ToolTipText = "Indique si le cheptel est actif en bovins"
            Me.colEstActifBovins.Width = 30
            '
            'colEstActifOvins
            '
            Me.colEstActifOvins.DataPropertyName = "IconeEstActifOvins"
            DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            DataGridViewCellStyle18.NullValue = CType(resources.GetObject("DataGridViewCellStyle5.NullValue"), Object)
            Me.colEstActifOvins.DefaultCellStyle = DataGridViewCellStyle18
            Me.colEstActifOvins.HeaderText = "O"
            Me.colEstActifOvins.Name = "colEstActifOvins"
            Me.colEstActifOvins.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.colEstActifOvins.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.colEstActifOvins.ToolTipText = "Indique si le cheptel est actif en ovins"
            Me.colEstActifOvins.Width = 30
            '
            'colEstActifCaprins
            '
            Me.colEstActifCaprins.DataPropertyName = "IconeEstActifCaprins"
            DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            DataGridViewCellStyle19.NullValue = CType(resources.GetObject("DataGridViewCellStyle6.NullValue"), Object)
            Me.colEstActifCaprins.DefaultCellStyle = DataGridViewCellStyle19
            Me.colEstActifCaprins.HeaderText = "C"
            Me.colEstActifCaprins.Name = "colEstActifCaprins"
            Me.colEstActifCaprins.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.colEstActifCaprins.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.colEstActifCaprins.ToolTipText = "Indique si le cheptel est actif en caprins"
            Me.colEstActifCaprins.Width = 30
            '
            'colEstActifPorcins
            '
            Me.colEstActifPorcins.DataPropertyName = "IconeEstActifPorcins"
            DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            DataGridViewCellStyle20.NullValue = CType(resources.GetObject("DataGridViewCellStyle7.NullValue"), Object)
            Me.colEstActifPorcins.DefaultCellStyle = DataGridViewCellStyle20
            Me.colEstActifPorcins.HeaderText = "P"
            Me.colEstActifPorcins.Name = "colEstActifPorcins"
            Me.colEstActifPorcins.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.colEstActifPorcins.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.colEstActifPorcins.ToolTipText = "Indique si le cheptel est actif en porcins"
            Me.colEstActifPorcins.Width = 30
            '
            'colEstActifVolailleLapin
            '
            Me.colEstActifVolailleLapin.DataPropertyName = "IconeEstActifVolailleLapin"
            DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            DataGridViewCellStyle21.NullValue = CType(resources.GetObject("DataGridViewCellStyle8.NullValue"), Object)
            Me.colEstActifVolailleLapin.DefaultCellStyle = DataGridViewCellStyle21
            Me.colEstActifVolailleLapin.HeaderText = "V"
            Me.colEstActifVolailleLapin.Name = "colEstActifVolailleLapin"
            Me.colEstActifVolailleLapin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
            Me.colEstActifVolailleLapin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
            Me.colEstActifVolailleLapin.ToolTipText = "Indique si le cheptel est actif en volailles"
            Me.colEstActifVolailleLapin.Width = 30
            '
            'colFactureNombre
            '
            Me.colFactureNombre.DataPropertyName = "NombreFactures"
            DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Me.colFactureNombre.DefaultCellStyle = DataGridViewCellStyle22
            Me.colFactureNombre.FillWeight = 50.0!
            Me.colFactureNombre.HeaderText = "Nb."
            Me.colFactureNombre.Name = "colFactureNombre"
            Me.colFactureNombre.ReadOnly = True
            Me.colFactureNombre.ToolTipText = "Nombre de factures impayées"
            Me.colFactureNombre.Width = 50
            '
            'colTotalImpaye
            '
            Me.colTotalImpaye.DataPropertyName = "TotalImpayeTtc"
            DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
            DataGridViewCellStyle23.Format = "C2"
            Me.colTotalImpaye.DefaultCellStyle = DataGridViewCellStyle23
            Me.colTotalImpaye.HeaderText = "Tot. impayé TTC"
            Me.colTotalImpaye.Name = "colTotalImpaye"
            Me.colTotalImpaye.ReadOnly = True
            '
            'colNomAgentCL
            '
            Me.colNomAgentCL.DataPropertyName = "NomAgentCL"
            Me.colNomAgentCL.HeaderText = "Secteur C.L"
            Me.colNomAgentCL.Name = "colNomAgentCL"
            Me.colNomAgentCL.ReadOnly = True
            Me.colNomAgentCL.Width = 220
            '
            'colDateDernierPaiement
            '
            Me.colDateDernierPaiement.DataPropertyName = "DateDernierPaiement"
            DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            Me.colDateDernierPaiement.DefaultCellStyle = DataGridViewCellStyle24
            Me.colDateDernierPaiement.HeaderText = "Dt. dern. paiement"
            Me.colDateDernierPaiement.Name = "colDateDernierPaiement"
            Me.colDateDernierPaiement.ReadOnly = True
            Me.colDateDernierPaiement.Width = 150
            '
            'dBindImpayes
            '
            Me.dBindImpayes.DataSource = GetType(Lordaren.Facturation.Objets.SuiviImpaye)
            '
            'KryptonGroup1
            '
            Me.KryptonGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.KryptonGroup1.Location = New System.Drawing.Point(0, 183)
            Me.KryptonGroup1.Name = "KryptonGroup1"
            '
            'KryptonGroup1.Panel
            '
            Me.KryptonGroup1.Panel.Controls.Add(Me.btnViewDetail)
            Me.KryptonGroup1.Panel.Controls.Add(Me.btnPrintListeFactImpaye)
            Me.KryptonGroup1.Panel.Controls.Add(Me.lblTitreResultats)
            Me.KryptonGroup1.Panel.Controls.Add(Me.dGrid_Impayes)
            Me.KryptonGroup1.Panel.Controls.Add(Me.MultiSel_Liste)
            Me.KryptonGroup1.Panel.Controls.Add(Me.btnFermer)
            Me.KryptonGroup1.Size = New System.Drawing.Size(796, 296)
            Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
            Me.KryptonGroup1.StateCommon.Border.Rounding = 7.0!
            Me.KryptonGroup1.TabIndex = 1
            '
            'btnViewDetail
            '
            Me.btnViewDetail.Anchor = System.Windows.Forms.AnchorStyles.Bottom
            Me.btnViewDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.btnViewDetail.Location = New System.Drawing.Point(201, 259)
            Me.btnViewDetail.Name = "btnViewDetail"
            Me.btnViewDetail.Size = New System.Drawing.Size(117, 25)
            Me.btnViewDetail.TabIndex = 12
            Me.btnViewDetail.Values.DropDownArrowColor = System.Drawing.Color.Empty
            Me.btnViewDetail.Values.Image = CType(resources.GetObject("btnViewDetail.Values.Image"), System.Drawing.Image)
            Me.btnViewDetail.Values.Text = "Détail factures"
            '
            'btnPrintListeFactImpaye
            '
            Me.btnPrintListeFactImpaye.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.btnPrintListeFactImpaye.AutoSize = True
            Me.btnPrintListeFactImpaye.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
            Me.btnPrintListeFactImpaye.Location = New System.Drawing.Point(461, 259)
            Me.btnPrintListeFactImpaye.MaximumSize = New System.Drawing.Size(0, 25)
            Me.btnPrintListeFactImpaye.MinimumSize = New System.Drawing.Size(0, 25)
            Me.btnPrintListeFactImpaye.Name = "btnPrintListeFactImpaye"
            Me.btnPrintListeFactImpaye.Size = New System.Drawing.Size(245, 25)
            Me.btnPrintListeFactImpaye.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
            Me.btnPrintListeFactImpaye.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
            Me.btnPrintListeFactImpaye.TabIndex = 0
            Me.btnPrintListeFactImpaye.Values.DropDownArrowColor = System.Drawing.Color.Empty
            Me.btnPrintListeFactImpaye.Values.Image = CType(resources.GetObject("btnPrintListeFactImpaye.Values.Image"), System.Drawing.Image)
            Me.btnPrintListeFactImpaye.Values.Text = "Impression - Etat des impayés -- TYPE --"
            '
            'lblTitreResultats
            '
            Me.lblTitreResultats.LabelStyle = Krypton.Toolkit.LabelStyle.TitlePanel
            Me.lblTitreResultats.Location = New System.Drawing.Point(3, 3)
            Me.lblTitreResultats.Name = "lblTitreResultats"
            Me.lblTitreResultats.Size = New System.Drawing.Size(208, 29)
            Me.lblTitreResultats.TabIndex = 0
            Me.lblTitreResultats.Values.Text = "-- TITRE RESULTATS --"
            '
            'KryptonGroup2
            '
            Me.KryptonGroup2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.KryptonGroup2.Location = New System.Drawing.Point(0, 12)
            Me.KryptonGroup2.Name = "KryptonGroup2"
            '
            'KryptonGroup2.Panel
            '
            Me.KryptonGroup2.Panel.Controls.Add(Me.panFlagPasseport)
            Me.KryptonGroup2.Panel.Controls.Add(Me.panEspeces)
            Me.KryptonGroup2.Panel.Controls.Add(Me.txtDtMaxRech)
            Me.KryptonGroup2.Panel.Controls.Add(Me.grpMajEtatRestes)
            Me.KryptonGroup2.Panel.Controls.Add(Me.btnRechercher)
            Me.KryptonGroup2.Panel.Controls.Add(Me.txtNbMoisRech)
            Me.KryptonGroup2.Panel.Controls.Add(Me.lblTitreSelection)
            Me.KryptonGroup2.Size = New System.Drawing.Size(796, 165)
            Me.KryptonGroup2.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
            Me.KryptonGroup2.StateCommon.Border.Rounding = 7.0!
            Me.KryptonGroup2.TabIndex = 0
            '
            'panFlagPasseport
            '
            Me.panFlagPasseport.Controls.Add(Me.ckFlagPasseport)
            Me.panFlagPasseport.Controls.Add(Me.KryptonLabel1)
            Me.panFlagPasseport.Location = New System.Drawing.Point(420, 62)
            Me.panFlagPasseport.Name = "panFlagPasseport"
            Me.panFlagPasseport.PanelBackStyle = Krypton.Toolkit.PaletteBackStyle.PanelAlternate
            Me.panFlagPasseport.Size = New System.Drawing.Size(266, 25)
            Me.panFlagPasseport.TabIndex = 4
            '
            'ckFlagPasseport
            '
            Me.ckFlagPasseport.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ckFlagPasseport.Location = New System.Drawing.Point(231, 5)
            Me.ckFlagPasseport.Name = "ckFlagPasseport"
            Me.ckFlagPasseport.Size = New System.Drawing.Size(35, 18)
            Me.ckFlagPasseport.TabIndex = 1
            Me.ckFlagPasseport.Values.Image = CType(resources.GetObject("ckFlagPasseport.Values.Image"), System.Drawing.Image)
            Me.ckFlagPasseport.Values.Text = ""
            '
            'KryptonLabel1
            '
            Me.KryptonLabel1.Location = New System.Drawing.Point(4, 4)
            Me.KryptonLabel1.Name = "KryptonLabel1"
            Me.KryptonLabel1.Size = New System.Drawing.Size(231, 20)
            Me.KryptonLabel1.TabIndex = 0
            Me.KryptonLabel1.Values.Text = "Afficher uniquement les cheptels flaguès"
            '
            'panEspeces
            '
            Me.panEspeces.Controls.Add(Me.ckCaprins)
            Me.panEspeces.Controls.Add(Me.ckVolaille)
            Me.panEspeces.Controls.Add(Me.ckPorcins)
            Me.panEspeces.Controls.Add(Me.ckOvins)
            Me.panEspeces.Controls.Add(Me.Lbl_CatElev)
            Me.panEspeces.Controls.Add(Me.ckBovins)
            Me.panEspeces.Location = New System.Drawing.Point(3, 62)
            Me.panEspeces.Name = "panEspeces"
            Me.panEspeces.PanelBackStyle = Krypton.Toolkit.PaletteBackStyle.PanelAlternate
            Me.panEspeces.Size = New System.Drawing.Size(406, 25)
            Me.panEspeces.TabIndex = 3
            '
            'ckCaprins
            '
            Me.ckCaprins.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ckCaprins.Location = New System.Drawing.Point(276, 3)
            Me.ckCaprins.Name = "ckCaprins"
            Me.ckCaprins.Size = New System.Drawing.Size(35, 18)
            Me.ckCaprins.TabIndex = 3
            Me.ckCaprins.Values.Image = CType(resources.GetObject("ckCaprins.Values.Image"), System.Drawing.Image)
            Me.ckCaprins.Values.Text = ""
            '
            'ckVolaille
            '
            Me.ckVolaille.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ckVolaille.Location = New System.Drawing.Point(368, 3)
            Me.ckVolaille.Name = "ckVolaille"
            Me.ckVolaille.Size = New System.Drawing.Size(35, 18)
            Me.ckVolaille.TabIndex = 5
            Me.ckVolaille.Values.Image = CType(resources.GetObject("ckVolaille.Values.Image"), System.Drawing.Image)
            Me.ckVolaille.Values.Text = ""
            '
            'ckPorcins
            '
            Me.ckPorcins.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ckPorcins.Location = New System.Drawing.Point(322, 3)
            Me.ckPorcins.Name = "ckPorcins"
            Me.ckPorcins.Size = New System.Drawing.Size(35, 18)
            Me.ckPorcins.TabIndex = 4
            Me.ckPorcins.Values.Image = CType(resources.GetObject("ckPorcins.Values.Image"), System.Drawing.Image)
            Me.ckPorcins.Values.Text = ""
            '
            'ckOvins
            '
            Me.ckOvins.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ckOvins.Location = New System.Drawing.Point(230, 3)
            Me.ckOvins.Name = "ckOvins"
            Me.ckOvins.Size = New System.Drawing.Size(35, 18)
            Me.ckOvins.TabIndex = 2
            Me.ckOvins.Values.Image = CType(resources.GetObject("ckOvins.Values.Image"), System.Drawing.Image)
            Me.ckOvins.Values.Text = ""
            '
            'Lbl_CatElev
            '
            Me.Lbl_CatElev.Location = New System.Drawing.Point(4, 4)
            Me.Lbl_CatElev.Name = "Lbl_CatElev"
            Me.Lbl_CatElev.Size = New System.Drawing.Size(186, 20)
            Me.Lbl_CatElev.TabIndex = 0
            Me.Lbl_CatElev.Values.Text = "Afficher uniquement les espèces"
            '
            'ckBovins
            '
            Me.ckBovins.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ckBovins.Location = New System.Drawing.Point(184, 3)
            Me.ckBovins.Name = "ckBovins"
            Me.ckBovins.Size = New System.Drawing.Size(35, 18)
            Me.ckBovins.TabIndex = 1
            Me.ckBovins.Values.Image = CType(resources.GetObject("ckBovins.Values.Image"), System.Drawing.Image)
            Me.ckBovins.Values.Text = ""
            '
            'txtDtMaxRech
            '
            Me.txtDtMaxRech.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Alternate
            Me.txtDtMaxRech.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtDtMaxRech.LabelText = "Date maximum d'émission du titre avant qu'il ne soit considéré comme impayé"
            Me.txtDtMaxRech.Location = New System.Drawing.Point(8, 34)
            Me.txtDtMaxRech.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
            Me.txtDtMaxRech.MinDate = New Date(1753, 1, 1, 0, 0, 0, 0)
            Me.txtDtMaxRech.Name = "txtDtMaxRech"
            Me.txtDtMaxRech.Size = New System.Drawing.Size(486, 21)
            Me.txtDtMaxRech.TabIndex = 1
            '
            'grpMajEtatRestes
            '
            Me.grpMajEtatRestes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.grpMajEtatRestes.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Alternate
            Me.grpMajEtatRestes.Location = New System.Drawing.Point(3, 93)
            Me.grpMajEtatRestes.Name = "grpMajEtatRestes"
            '
            'grpMajEtatRestes.Panel
            '
            Me.grpMajEtatRestes.Panel.Controls.Add(Me.ctlComptabilite)
            Me.grpMajEtatRestes.Panel.Controls.Add(Me.txtDtDernMajRestes)
            Me.grpMajEtatRestes.Panel.Controls.Add(Me.txtUserMajRestes)
            Me.grpMajEtatRestes.Size = New System.Drawing.Size(784, 57)
            Me.grpMajEtatRestes.TabIndex = 5
            Me.grpMajEtatRestes.Values.Heading = "Dernière intégration d'un état des restes MUSE fournit par le service comptabilit" &
    "é"
            '
            'ctlComptabilite
            '
            Me.ctlComptabilite.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Alternate
            Me.ctlComptabilite.Comptabilite = Nothing
            Me.ctlComptabilite.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.ctlComptabilite.LoadMode = Lordaren.Facturation.Winforms.KryptonToolkit.Controls.ComptabiliteSelectorLoadMode.ComptautiseAndNonComptautise
            Me.ctlComptabilite.Location = New System.Drawing.Point(3, 3)
            Me.ctlComptabilite.Name = "ctlComptabilite"
            Me.ctlComptabilite.Size = New System.Drawing.Size(329, 22)
            Me.ctlComptabilite.TabIndex = 0
            '
            'txtDtDernMajRestes
            '
            Me.txtDtDernMajRestes.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Alternate
            Me.txtDtDernMajRestes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtDtDernMajRestes.LabelText = "Date"
            Me.txtDtDernMajRestes.Location = New System.Drawing.Point(338, 3)
            Me.txtDtDernMajRestes.MaxLength = 32767
            Me.txtDtDernMajRestes.Name = "txtDtDernMajRestes"
            Me.txtDtDernMajRestes.ReadOnly = True
            Me.txtDtDernMajRestes.Size = New System.Drawing.Size(151, 22)
            Me.txtDtDernMajRestes.TabIndex = 1
            Me.txtDtDernMajRestes.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
            Me.txtDtDernMajRestes.TextBackColor = System.Drawing.Color.Empty
            '
            'txtUserMajRestes
            '
            Me.txtUserMajRestes.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.txtUserMajRestes.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Alternate
            Me.txtUserMajRestes.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtUserMajRestes.LabelText = "par"
            Me.txtUserMajRestes.Location = New System.Drawing.Point(495, 3)
            Me.txtUserMajRestes.MaxLength = 32767
            Me.txtUserMajRestes.Name = "txtUserMajRestes"
            Me.txtUserMajRestes.ReadOnly = True
            Me.txtUserMajRestes.Size = New System.Drawing.Size(282, 22)
            Me.txtUserMajRestes.TabIndex = 2
            Me.txtUserMajRestes.TextBackColor = System.Drawing.Color.Empty
            '
            'btnRechercher
            '
            Me.btnRechercher.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.btnRechercher.Location = New System.Drawing.Point(680, 30)
            Me.btnRechercher.Name = "btnRechercher"
            Me.btnRechercher.Size = New System.Drawing.Size(102, 26)
            Me.btnRechercher.TabIndex = 6
            Me.btnRechercher.Values.DropDownArrowColor = System.Drawing.Color.Empty
            Me.btnRechercher.Values.Image = CType(resources.GetObject("btnRechercher.Values.Image"), System.Drawing.Image)
            Me.btnRechercher.Values.Text = "Rechercher"
            '
            'txtNbMoisRech
            '
            Me.txtNbMoisRech.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Alternate
            Me.txtNbMoisRech.ContentBackColor = System.Drawing.Color.Empty
            Me.txtNbMoisRech.ErrorContentBackColor = System.Drawing.Color.LightSalmon
            Me.txtNbMoisRech.ErrorTextColor = System.Drawing.Color.Red
            Me.txtNbMoisRech.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.txtNbMoisRech.LabelText = "Nombre de mois minimum depuis l'émission du titre avant qu'il ne soit considéré c" &
    "omme impayé"
            Me.txtNbMoisRech.Location = New System.Drawing.Point(3, 33)
            Me.txtNbMoisRech.Margin = New System.Windows.Forms.Padding(0)
            Me.txtNbMoisRech.MaximumValue = New Decimal(New Integer() {999999, 0, 0, 0})
            Me.txtNbMoisRech.MinimumValue = New Decimal(New Integer() {0, 0, 0, 0})
            Me.txtNbMoisRech.Name = "txtNbMoisRech"
            Me.txtNbMoisRech.ShowZero = True
            Me.txtNbMoisRech.Size = New System.Drawing.Size(580, 23)
            Me.txtNbMoisRech.TabIndex = 2
            Me.txtNbMoisRech.TextColor = System.Drawing.Color.Empty
            Me.txtNbMoisRech.Value = New Decimal(New Integer() {4, 0, 0, 0})
            '
            'lblTitreSelection
            '
            Me.lblTitreSelection.LabelStyle = Krypton.Toolkit.LabelStyle.TitlePanel
            Me.lblTitreSelection.Location = New System.Drawing.Point(3, 3)
            Me.lblTitreSelection.Name = "lblTitreSelection"
            Me.lblTitreSelection.Size = New System.Drawing.Size(204, 29)
            Me.lblTitreSelection.TabIndex = 0
            Me.lblTitreSelection.Values.Text = "-- TITRE SELECTION --"
            '
            'SuiviImpayeTiers
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.ClientSize = New System.Drawing.Size(796, 504)
            Me.Controls.Add(Me.KryptonGroup2)
            Me.Controls.Add(Me.KryptonGroup1)
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.MinimumSize = New System.Drawing.Size(763, 467)
            Me.Name = "SuiviImpayeTiers"
            Me.ShowStatusStrip = True
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "-- TITTRE --"
            Me.Controls.SetChildIndex(Me.KryptonGroup1, 0)
            Me.Controls.SetChildIndex(Me.KryptonGroup2, 0)
            CType(Me.MultiSel_Liste, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.dGrid_Impayes, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.dBindImpayes, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
            Me.KryptonGroup1.Panel.ResumeLayout(False)
            Me.KryptonGroup1.Panel.PerformLayout()
            CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
            Me.KryptonGroup2.Panel.ResumeLayout(False)
            Me.KryptonGroup2.Panel.PerformLayout()
            CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.panFlagPasseport, System.ComponentModel.ISupportInitialize).EndInit()
            Me.panFlagPasseport.ResumeLayout(False)
            Me.panFlagPasseport.PerformLayout()
            CType(Me.panEspeces, System.ComponentModel.ISupportInitialize).EndInit()
            Me.panEspeces.ResumeLayout(False)
            Me.panEspeces.PerformLayout()
            CType(Me.txtDtMaxRech, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.grpMajEtatRestes.Panel, System.ComponentModel.ISupportInitialize).EndInit()
            Me.grpMajEtatRestes.Panel.ResumeLayout(False)
            CType(Me.grpMajEtatRestes, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.ctlComptabilite, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.txtDtDernMajRestes, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.txtUserMajRestes, System.ComponentModel.ISupportInitialize).EndInit()
            CType(Me.txtNbMoisRech, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)
            Me.PerformLayout()

        End Sub

        Private WithEvents btnFermer As Krypton.Toolkit.KryptonButton
        Private WithEvents dGrid_Impayes As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
        Private WithEvents dBindImpayes As System.Windows.Forms.BindingSource
        Private WithEvents MultiSel_Liste As GallaTor.Winforms.KryptonToolkit.Controls.MultiSelect
        Private WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
        Private WithEvents lblTitreResultats As Krypton.Toolkit.KryptonLabel
        Private WithEvents KryptonGroup2 As Krypton.Toolkit.KryptonGroup
        Private WithEvents lblTitreSelection As Krypton.Toolkit.KryptonLabel
        Private WithEvents txtNbMoisRech As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDecimalTextBox
        Private WithEvents btnRechercher As Krypton.Toolkit.KryptonButton
        Private WithEvents grpMajEtatRestes As GallaTor.Winforms.KryptonToolkit.Controls.GroupBoxPanel
        Private WithEvents txtDtDernMajRestes As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
        Private WithEvents txtUserMajRestes As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
        Private WithEvents ctlComptabilite As Lordaren.Facturation.Winforms.KryptonToolkit.Controls.ComptabiliteSelector
        Private WithEvents btnPrintListeFactImpaye As Krypton.Toolkit.KryptonButton
        Private WithEvents btnViewDetail As Krypton.Toolkit.KryptonButton
        Private WithEvents txtDtMaxRech As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
        Private WithEvents colSelected As System.Windows.Forms.DataGridViewCheckBoxColumn
        Private WithEvents colFlagPasseport As GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn
        Private WithEvents colCheptel As System.Windows.Forms.DataGridViewTextBoxColumn
        Private WithEvents colNom As System.Windows.Forms.DataGridViewTextBoxColumn
        Private WithEvents colCommune As System.Windows.Forms.DataGridViewTextBoxColumn
        Private WithEvents colEstActifBovins As GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn
        Private WithEvents colEstActifOvins As GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn
        Private WithEvents colEstActifCaprins As GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn
        Private WithEvents colEstActifPorcins As GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn
        Private WithEvents colEstActifVolailleLapin As GallaTor.Winforms.KryptonToolkit.Controls.DataGridViewIconColumn
        Private WithEvents colFactureNombre As System.Windows.Forms.DataGridViewTextBoxColumn
        Private WithEvents colTotalImpaye As System.Windows.Forms.DataGridViewTextBoxColumn
        Private WithEvents colNomAgentCL As System.Windows.Forms.DataGridViewTextBoxColumn
        Private WithEvents colDateDernierPaiement As System.Windows.Forms.DataGridViewTextBoxColumn
        Private WithEvents panEspeces As Krypton.Toolkit.KryptonPanel
        Private WithEvents ckCaprins As Krypton.Toolkit.KryptonCheckBox
        Private WithEvents ckVolaille As Krypton.Toolkit.KryptonCheckBox
        Private WithEvents ckPorcins As Krypton.Toolkit.KryptonCheckBox
        Private WithEvents ckOvins As Krypton.Toolkit.KryptonCheckBox
        Private WithEvents Lbl_CatElev As Krypton.Toolkit.KryptonLabel
        Private WithEvents ckBovins As Krypton.Toolkit.KryptonCheckBox
        Private WithEvents panFlagPasseport As Krypton.Toolkit.KryptonPanel
        Private WithEvents ckFlagPasseport As Krypton.Toolkit.KryptonCheckBox
        Private WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel
    End Class
End Namespace
