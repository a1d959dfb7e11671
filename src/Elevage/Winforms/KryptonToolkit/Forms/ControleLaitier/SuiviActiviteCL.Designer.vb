Imports System.ComponentModel
Imports Lordaren.Elevage.Winforms.KryptonToolkit

Namespace Elevage.Winforms.KryptonToolkit.Forms.ControleLaitier
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial NotInheritable Class SuiviActiviteCL
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    'Form overrides dispose to clean up the component list.
    <DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SuiviActiviteCL))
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
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnFermer = New Krypton.Toolkit.KryptonButton()
        Me.MultiSel_Liste = New GallaTor.Winforms.KryptonToolkit.Controls.MultiSelect()
        Me.dGrid_Agents = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.Col_Selected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colNomAgent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZoneLibelle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colJanvier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFevrier = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMars = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAvril = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMai = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colJuin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colJuillet = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAout = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeptembre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOctobre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNovembre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDecembre = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTotal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dBindAgents = New System.Windows.Forms.BindingSource(Me.components)
        Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        Me.dGrid_InfoTop = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dBindInfoTop = New System.Windows.Forms.BindingSource(Me.components)
        Me.btnViewDetail = New Krypton.Toolkit.KryptonButton()
        Me.btnPrint = New Krypton.Toolkit.KryptonButton()
        Me.KryptonGroup2 = New Krypton.Toolkit.KryptonGroup()
        Me.ck_ExlusionMoisCourant = New Krypton.Toolkit.KryptonCheckBox()
        Me.rd_Solde = New Krypton.Toolkit.KryptonRadioButton()
        Me.rd_CumulSolde = New Krypton.Toolkit.KryptonRadioButton()
        Me.rd_Cumul = New Krypton.Toolkit.KryptonRadioButton()
        Me.rd_Duree = New Krypton.Toolkit.KryptonRadioButton()
        Me.ctlAnnee = New GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector()
        Me.btnRechercher = New Krypton.Toolkit.KryptonButton()
        Me.KryptonLabel2 = New Krypton.Toolkit.KryptonLabel()
        CType(Me.MultiSel_Liste, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dGrid_Agents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindAgents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup1.Panel.SuspendLayout()
        CType(Me.dGrid_InfoTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBindInfoTop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup2.Panel.SuspendLayout()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnFermer
        '
        Me.btnFermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFermer.Location = New System.Drawing.Point(698, 282)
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
        Me.MultiSel_Liste.Location = New System.Drawing.Point(8, 282)
        Me.MultiSel_Liste.MaximumSize = New System.Drawing.Size(50, 25)
        Me.MultiSel_Liste.MinimumSize = New System.Drawing.Size(50, 25)
        Me.MultiSel_Liste.Name = "MultiSel_Liste"
        Me.MultiSel_Liste.Size = New System.Drawing.Size(50, 25)
        Me.MultiSel_Liste.TabIndex = 2
        '
        'dGrid_Agents
        '
        Me.dGrid_Agents.AllowUserToAddRows = False
        Me.dGrid_Agents.AllowUserToDeleteRows = False
        Me.dGrid_Agents.AllowUserToResizeColumns = False
        Me.dGrid_Agents.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
        Me.dGrid_Agents.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dGrid_Agents.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dGrid_Agents.AutoGenerateColumns = False
        Me.dGrid_Agents.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGrid_Agents.ColumnHeadersVisible = False
        Me.dGrid_Agents.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_Selected, Me.colNomAgent, Me.colZoneLibelle, Me.colJanvier, Me.colFevrier, Me.colMars, Me.colAvril, Me.colMai, Me.colJuin, Me.colJuillet, Me.colAout, Me.colSeptembre, Me.colOctobre, Me.colNovembre, Me.colDecembre, Me.colTotal})
        Me.dGrid_Agents.DataSource = Me.dBindAgents
        Me.dGrid_Agents.DisableContextMenu = False
        Me.dGrid_Agents.DisableTopLeftMenu = False
        Me.dGrid_Agents.Location = New System.Drawing.Point(8, 57)
        Me.dGrid_Agents.MultiSelect = False
        Me.dGrid_Agents.Name = "dGrid_Agents"
        Me.dGrid_Agents.ReadOnly = True
        Me.dGrid_Agents.RowHeadersWidth = 20
        Me.dGrid_Agents.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dGrid_Agents.Size = New System.Drawing.Size(760, 213)
        Me.dGrid_Agents.TabIndex = 1
        '
        'Col_Selected
        '
        Me.Col_Selected.DataPropertyName = "Selected"
        Me.Col_Selected.FillWeight = 20.0!
        Me.Col_Selected.Frozen = True
        Me.Col_Selected.HeaderText = "*"
        Me.Col_Selected.Name = "Col_Selected"
        Me.Col_Selected.ReadOnly = True
        Me.Col_Selected.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Col_Selected.Width = 20
        '
        'colNomAgent
        '
        Me.colNomAgent.DataPropertyName = "NomControleurComplet"
        Me.colNomAgent.Frozen = True
        Me.colNomAgent.HeaderText = "Nom"
        Me.colNomAgent.Name = "colNomAgent"
        Me.colNomAgent.ReadOnly = True
        Me.colNomAgent.Width = 200
        '
        'colZoneLibelle
        '
        Me.colZoneLibelle.DataPropertyName = "ZoneLibelle"
        Me.colZoneLibelle.Frozen = True
        Me.colZoneLibelle.HeaderText = "Zone"
        Me.colZoneLibelle.Name = "colZoneLibelle"
        Me.colZoneLibelle.ReadOnly = True
        '
        'colJanvier
        '
        Me.colJanvier.DataPropertyName = "Janvier"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colJanvier.DefaultCellStyle = DataGridViewCellStyle2
        Me.colJanvier.HeaderText = "Janvier"
        Me.colJanvier.Name = "colJanvier"
        Me.colJanvier.ReadOnly = True
        '
        'colFevrier
        '
        Me.colFevrier.DataPropertyName = "Fevrier"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colFevrier.DefaultCellStyle = DataGridViewCellStyle3
        Me.colFevrier.HeaderText = "Février"
        Me.colFevrier.Name = "colFevrier"
        Me.colFevrier.ReadOnly = True
        '
        'colMars
        '
        Me.colMars.DataPropertyName = "Mars"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colMars.DefaultCellStyle = DataGridViewCellStyle4
        Me.colMars.HeaderText = "Mars"
        Me.colMars.Name = "colMars"
        Me.colMars.ReadOnly = True
        '
        'colAvril
        '
        Me.colAvril.DataPropertyName = "Avril"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colAvril.DefaultCellStyle = DataGridViewCellStyle5
        Me.colAvril.HeaderText = "Avril"
        Me.colAvril.Name = "colAvril"
        Me.colAvril.ReadOnly = True
        '
        'colMai
        '
        Me.colMai.DataPropertyName = "Mai"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colMai.DefaultCellStyle = DataGridViewCellStyle6
        Me.colMai.HeaderText = "Mai"
        Me.colMai.Name = "colMai"
        Me.colMai.ReadOnly = True
        '
        'colJuin
        '
        Me.colJuin.DataPropertyName = "Juin"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colJuin.DefaultCellStyle = DataGridViewCellStyle7
        Me.colJuin.HeaderText = "Juin"
        Me.colJuin.Name = "colJuin"
        Me.colJuin.ReadOnly = True
        '
        'colJuillet
        '
        Me.colJuillet.DataPropertyName = "Juillet"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colJuillet.DefaultCellStyle = DataGridViewCellStyle8
        Me.colJuillet.HeaderText = "Juillet"
        Me.colJuillet.Name = "colJuillet"
        Me.colJuillet.ReadOnly = True
        '
        'colAout
        '
        Me.colAout.DataPropertyName = "Aout"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colAout.DefaultCellStyle = DataGridViewCellStyle9
        Me.colAout.HeaderText = "Août"
        Me.colAout.Name = "colAout"
        Me.colAout.ReadOnly = True
        '
        'colSeptembre
        '
        Me.colSeptembre.DataPropertyName = "Septembre"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colSeptembre.DefaultCellStyle = DataGridViewCellStyle10
        Me.colSeptembre.HeaderText = "Septembre"
        Me.colSeptembre.Name = "colSeptembre"
        Me.colSeptembre.ReadOnly = True
        '
        'colOctobre
        '
        Me.colOctobre.DataPropertyName = "Octobre"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colOctobre.DefaultCellStyle = DataGridViewCellStyle11
        Me.colOctobre.HeaderText = "Octobre"
        Me.colOctobre.Name = "colOctobre"
        Me.colOctobre.ReadOnly = True
        '
        'colNovembre
        '
        Me.colNovembre.DataPropertyName = "Novembre"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colNovembre.DefaultCellStyle = DataGridViewCellStyle12
        Me.colNovembre.HeaderText = "Novembre"
        Me.colNovembre.Name = "colNovembre"
        Me.colNovembre.ReadOnly = True
        '
        'colDecembre
        '
        Me.colDecembre.DataPropertyName = "Decembre"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colDecembre.DefaultCellStyle = DataGridViewCellStyle13
        Me.colDecembre.HeaderText = "Décembre"
        Me.colDecembre.Name = "colDecembre"
        Me.colDecembre.ReadOnly = True
        '
        'colTotal
        '
        Me.colTotal.DataPropertyName = "DureeAnnuelle"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colTotal.DefaultCellStyle = DataGridViewCellStyle14
        Me.colTotal.HeaderText = "Total"
        Me.colTotal.Name = "colTotal"
        Me.colTotal.ReadOnly = True
        '
        'dBindAgents
        '
        Me.dBindAgents.DataSource = GetType(Lordaren.Elevage.Objets.ControlePerfLait.BilanAnnuelActiviteCL)
        '
        'KryptonGroup1
        '
        Me.KryptonGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup1.Location = New System.Drawing.Point(10, 89)
        Me.KryptonGroup1.Name = "KryptonGroup1"
        '
        'KryptonGroup1.Panel
        '
        Me.KryptonGroup1.Panel.Controls.Add(Me.dGrid_InfoTop)
        Me.KryptonGroup1.Panel.Controls.Add(Me.btnViewDetail)
        Me.KryptonGroup1.Panel.Controls.Add(Me.btnPrint)
        Me.KryptonGroup1.Panel.Controls.Add(Me.dGrid_Agents)
        Me.KryptonGroup1.Panel.Controls.Add(Me.MultiSel_Liste)
        Me.KryptonGroup1.Panel.Controls.Add(Me.btnFermer)
        Me.KryptonGroup1.Size = New System.Drawing.Size(782, 319)
        Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup1.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup1.TabIndex = 1
        '
        'dGrid_InfoTop
        '
        Me.dGrid_InfoTop.AllowUserToAddRows = False
        Me.dGrid_InfoTop.AllowUserToDeleteRows = False
        Me.dGrid_InfoTop.AllowUserToResizeColumns = False
        Me.dGrid_InfoTop.AllowUserToResizeRows = False
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.Color.White
        Me.dGrid_InfoTop.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle15
        Me.dGrid_InfoTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dGrid_InfoTop.AutoGenerateColumns = False
        Me.dGrid_InfoTop.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dGrid_InfoTop.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1, Me.DataGridViewTextBoxColumn2, Me.DataGridViewTextBoxColumn3, Me.DataGridViewTextBoxColumn4, Me.DataGridViewTextBoxColumn5, Me.DataGridViewTextBoxColumn6, Me.DataGridViewTextBoxColumn7, Me.DataGridViewTextBoxColumn8, Me.DataGridViewTextBoxColumn9, Me.DataGridViewTextBoxColumn10, Me.DataGridViewTextBoxColumn11, Me.DataGridViewTextBoxColumn12, Me.DataGridViewTextBoxColumn13, Me.DataGridViewTextBoxColumn14})
        Me.dGrid_InfoTop.DataSource = Me.dBindInfoTop
        Me.dGrid_InfoTop.DisableContextMenu = False
        Me.dGrid_InfoTop.DisableTopLeftMenu = False
        Me.dGrid_InfoTop.Location = New System.Drawing.Point(8, 4)
        Me.dGrid_InfoTop.MultiSelect = False
        Me.dGrid_InfoTop.Name = "dGrid_InfoTop"
        Me.dGrid_InfoTop.ReadOnly = True
        Me.dGrid_InfoTop.RowHeadersWidth = 20
        Me.dGrid_InfoTop.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.dGrid_InfoTop.Size = New System.Drawing.Size(760, 47)
        Me.dGrid_InfoTop.TabIndex = 13
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.DataPropertyName = "TypeInformation"
        Me.DataGridViewTextBoxColumn1.Frozen = True
        Me.DataGridViewTextBoxColumn1.HeaderText = "Type info. / Nom agent / Zone"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 320
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.DataPropertyName = "Janvier"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle16
        Me.DataGridViewTextBoxColumn2.HeaderText = "Janvier"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.DataPropertyName = "Fevrier"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle17
        Me.DataGridViewTextBoxColumn3.HeaderText = "Février"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.DataPropertyName = "Mars"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle18
        Me.DataGridViewTextBoxColumn4.HeaderText = "Mars"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.DataPropertyName = "Avril"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn5.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewTextBoxColumn5.HeaderText = "Avril"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.DataPropertyName = "Mai"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn6.HeaderText = "Mai"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.DataPropertyName = "Juin"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn7.HeaderText = "Juin"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.DataPropertyName = "Juillet"
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridViewTextBoxColumn8.HeaderText = "Juillet"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.DataPropertyName = "Aout"
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewTextBoxColumn9.HeaderText = "Août"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.DataPropertyName = "Septembre"
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn10.DefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridViewTextBoxColumn10.HeaderText = "Septembre"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        '
        'DataGridViewTextBoxColumn11
        '
        Me.DataGridViewTextBoxColumn11.DataPropertyName = "Octobre"
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle25
        Me.DataGridViewTextBoxColumn11.HeaderText = "Octobre"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        '
        'DataGridViewTextBoxColumn12
        '
        Me.DataGridViewTextBoxColumn12.DataPropertyName = "Novembre"
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle26
        Me.DataGridViewTextBoxColumn12.HeaderText = "Novembre"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        '
        'DataGridViewTextBoxColumn13
        '
        Me.DataGridViewTextBoxColumn13.DataPropertyName = "Decembre"
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle27
        Me.DataGridViewTextBoxColumn13.HeaderText = "Décembre"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        '
        'DataGridViewTextBoxColumn14
        '
        Me.DataGridViewTextBoxColumn14.DataPropertyName = "InfoAnnee"
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn14.DefaultCellStyle = DataGridViewCellStyle28
        Me.DataGridViewTextBoxColumn14.HeaderText = "Total"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        '
        'dBindInfoTop
        '
        Me.dBindInfoTop.DataSource = GetType(Lordaren.Elevage.Objets.ControlePerfLait.InfoAnneeCL)
        '
        'btnViewDetail
        '
        Me.btnViewDetail.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.btnViewDetail.Enabled = False
        Me.btnViewDetail.Location = New System.Drawing.Point(241, 282)
        Me.btnViewDetail.Name = "btnViewDetail"
        Me.btnViewDetail.Size = New System.Drawing.Size(117, 25)
        Me.btnViewDetail.TabIndex = 12
        Me.btnViewDetail.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnViewDetail.Values.Image = CType(resources.GetObject("btnViewDetail.Values.Image"), System.Drawing.Image)
        Me.btnViewDetail.Values.Text = "Détail agent"
        '
        'btnPrint
        '
        Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnPrint.Enabled = False
        Me.btnPrint.Location = New System.Drawing.Point(596, 282)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(96, 25)
        Me.btnPrint.StateCommon.Content.Image.ImageH = Krypton.Toolkit.PaletteRelativeAlign.Near
        Me.btnPrint.StateCommon.Content.ShortText.TextH = Krypton.Toolkit.PaletteRelativeAlign.Far
        Me.btnPrint.TabIndex = 0
        Me.btnPrint.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnPrint.Values.Image = CType(resources.GetObject("btnPrint.Values.Image"), System.Drawing.Image)
        Me.btnPrint.Values.Text = "Impression "
        '
        'KryptonGroup2
        '
        Me.KryptonGroup2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup2.Location = New System.Drawing.Point(10, 12)
        Me.KryptonGroup2.Name = "KryptonGroup2"
        '
        'KryptonGroup2.Panel
        '
        Me.KryptonGroup2.Panel.Controls.Add(Me.ck_ExlusionMoisCourant)
        Me.KryptonGroup2.Panel.Controls.Add(Me.rd_Solde)
        Me.KryptonGroup2.Panel.Controls.Add(Me.rd_CumulSolde)
        Me.KryptonGroup2.Panel.Controls.Add(Me.rd_Cumul)
        Me.KryptonGroup2.Panel.Controls.Add(Me.rd_Duree)
        Me.KryptonGroup2.Panel.Controls.Add(Me.ctlAnnee)
        Me.KryptonGroup2.Panel.Controls.Add(Me.btnRechercher)
        Me.KryptonGroup2.Panel.Controls.Add(Me.KryptonLabel2)
        Me.KryptonGroup2.Size = New System.Drawing.Size(782, 71)
        Me.KryptonGroup2.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup2.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup2.TabIndex = 0
        '
        'ck_ExlusionMoisCourant
        '
        Me.ck_ExlusionMoisCourant.Checked = True
        Me.ck_ExlusionMoisCourant.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ck_ExlusionMoisCourant.Location = New System.Drawing.Point(478, 11)
        Me.ck_ExlusionMoisCourant.Name = "ck_ExlusionMoisCourant"
        Me.ck_ExlusionMoisCourant.Size = New System.Drawing.Size(154, 20)
        Me.ck_ExlusionMoisCourant.TabIndex = 7
        Me.ck_ExlusionMoisCourant.Values.Text = "Exclure le mois en cours"
        '
        'rd_Solde
        '
        Me.rd_Solde.Checked = True
        Me.rd_Solde.Location = New System.Drawing.Point(364, 11)
        Me.rd_Solde.Name = "rd_Solde"
        Me.rd_Solde.Size = New System.Drawing.Size(102, 20)
        Me.rd_Solde.TabIndex = 3
        Me.rd_Solde.Values.Text = "Solde mensuel"
        '
        'rd_CumulSolde
        '
        Me.rd_CumulSolde.Location = New System.Drawing.Point(364, 33)
        Me.rd_CumulSolde.Name = "rd_CumulSolde"
        Me.rd_CumulSolde.Size = New System.Drawing.Size(96, 20)
        Me.rd_CumulSolde.TabIndex = 5
        Me.rd_CumulSolde.Values.Text = "Solde cumulé"
        '
        'rd_Cumul
        '
        Me.rd_Cumul.Location = New System.Drawing.Point(206, 33)
        Me.rd_Cumul.Name = "rd_Cumul"
        Me.rd_Cumul.Size = New System.Drawing.Size(155, 20)
        Me.rd_Cumul.TabIndex = 4
        Me.rd_Cumul.Values.Text = "Temps de travail cumulé"
        '
        'rd_Duree
        '
        Me.rd_Duree.Location = New System.Drawing.Point(206, 11)
        Me.rd_Duree.Name = "rd_Duree"
        Me.rd_Duree.Size = New System.Drawing.Size(161, 20)
        Me.rd_Duree.TabIndex = 2
        Me.rd_Duree.Values.Text = "Temps de travail mensuel"
        '
        'ctlAnnee
        '
        Me.ctlAnnee.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
        Me.ctlAnnee.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlAnnee.Location = New System.Drawing.Point(8, 33)
        Me.ctlAnnee.Name = "ctlAnnee"
        Me.ctlAnnee.Size = New System.Drawing.Size(98, 22)
        Me.ctlAnnee.TabIndex = 1
        '
        'btnRechercher
        '
        Me.btnRechercher.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRechercher.Location = New System.Drawing.Point(666, 30)
        Me.btnRechercher.Name = "btnRechercher"
        Me.btnRechercher.Size = New System.Drawing.Size(102, 26)
        Me.btnRechercher.TabIndex = 6
        Me.btnRechercher.Values.DropDownArrowColor = System.Drawing.Color.Empty
        Me.btnRechercher.Values.Image = CType(resources.GetObject("btnRechercher.Values.Image"), System.Drawing.Image)
        Me.btnRechercher.Values.Text = "Rechercher"
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.LabelStyle = CType(4, Krypton.Toolkit.LabelStyle)
        Me.KryptonLabel2.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(204, 29)
        Me.KryptonLabel2.TabIndex = 0
        Me.KryptonLabel2.Values.Text = "Sélection des activités"
        '
        'SuiviActiviteCL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(792, 433)
        Me.Controls.Add(Me.KryptonGroup2)
        Me.Controls.Add(Me.KryptonGroup1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SuiviActiviteCL"
        Me.ShowStatusStrip = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Contrôle Laitier - Suivi des activités des agents"
        Me.Controls.SetChildIndex(Me.KryptonGroup1, 0)
        Me.Controls.SetChildIndex(Me.KryptonGroup2, 0)
        CType(Me.MultiSel_Liste, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGrid_Agents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindAgents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup1.Panel.ResumeLayout(False)
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dGrid_InfoTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBindInfoTop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup2.Panel.ResumeLayout(False)
        Me.KryptonGroup2.Panel.PerformLayout()
        CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents btnFermer As Krypton.Toolkit.KryptonButton
    Private WithEvents dGrid_Agents As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents dBindAgents As BindingSource
    Private WithEvents MultiSel_Liste As GallaTor.Winforms.KryptonToolkit.Controls.MultiSelect
    Private WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
    Private WithEvents KryptonGroup2 As Krypton.Toolkit.KryptonGroup
    Private WithEvents KryptonLabel2 As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnRechercher As Krypton.Toolkit.KryptonButton
    Private WithEvents btnPrint As Krypton.Toolkit.KryptonButton
    Private WithEvents btnViewDetail As Krypton.Toolkit.KryptonButton
    Private WithEvents ctlAnnee As GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector
    Private WithEvents rd_Solde As Krypton.Toolkit.KryptonRadioButton
    Private WithEvents rd_CumulSolde As Krypton.Toolkit.KryptonRadioButton
    Private WithEvents rd_Cumul As Krypton.Toolkit.KryptonRadioButton
    Private WithEvents rd_Duree As Krypton.Toolkit.KryptonRadioButton
    Private WithEvents dGrid_InfoTop As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents dBindInfoTop As BindingSource
    Private WithEvents ck_ExlusionMoisCourant As Krypton.Toolkit.KryptonCheckBox
    Private WithEvents Col_Selected As DataGridViewCheckBoxColumn
    Private WithEvents colNomAgent As DataGridViewTextBoxColumn
    Private WithEvents colZoneLibelle As DataGridViewTextBoxColumn
    Private WithEvents colJanvier As DataGridViewTextBoxColumn
    Private WithEvents colFevrier As DataGridViewTextBoxColumn
    Private WithEvents colMars As DataGridViewTextBoxColumn
    Private WithEvents colAvril As DataGridViewTextBoxColumn
    Private WithEvents colMai As DataGridViewTextBoxColumn
    Private WithEvents colJuin As DataGridViewTextBoxColumn
    Private WithEvents colJuillet As DataGridViewTextBoxColumn
    Private WithEvents colAout As DataGridViewTextBoxColumn
    Private WithEvents colSeptembre As DataGridViewTextBoxColumn
    Private WithEvents colOctobre As DataGridViewTextBoxColumn
    Private WithEvents colNovembre As DataGridViewTextBoxColumn
    Private WithEvents colDecembre As DataGridViewTextBoxColumn
    Private WithEvents colTotal As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn2 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn3 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn4 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn5 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn6 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn7 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn8 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn9 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn10 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn11 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn12 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn13 As DataGridViewTextBoxColumn
    Private WithEvents DataGridViewTextBoxColumn14 As DataGridViewTextBoxColumn
End Class
End Namespace
