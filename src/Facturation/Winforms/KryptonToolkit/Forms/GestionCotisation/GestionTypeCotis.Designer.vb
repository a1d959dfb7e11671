Imports GallaTor.Winforms.KryptonToolkit.Controls
Imports Lordaren.Winforms.KryptonToolkit.Controls

Namespace Facturation.Winforms.KryptonToolkit.Forms.GestionCotisation
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public NotInheritable Class GestionTypeCotis

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Required method for Designer support - do not modify
    ''' the contents of this method with the code editor.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(GestionTypeCotis))
		Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
		Me.Btn_Fermer = New Krypton.Toolkit.KryptonButton()
		Me.MultiSel_Liste = New GallaTor.Winforms.KryptonToolkit.Controls.MultiSelect()
		Me.btnSupprTypeCotis = New Krypton.Toolkit.KryptonButton()
		Me.dGrid_Cotisations = New GallaTor.Winforms.KryptonToolkit.Controls.DataGridView()
		Me.Col_Selected = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.colCodeDepartementSelection = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Col_LibelleTypeCotisation = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.colEstUtilise = New System.Windows.Forms.DataGridViewCheckBoxColumn()
		Me.dBindTypeCotisations = New System.Windows.Forms.BindingSource(Me.components)
		Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
		Me.btnNew = New Krypton.Toolkit.KryptonButton()
		Me.KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
		Me.KryptonGroup2 = New Krypton.Toolkit.KryptonGroup()
		Me.cmbEspece = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
		Me.ctlAnnee = New GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector()
		Me.ctlOrganisme = New Lordaren.Winforms.KryptonToolkit.Controls.OrganismeSelector()
		CType(Me.MultiSel_Liste, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dGrid_Cotisations, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.dBindTypeCotisations, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonGroup1.Panel.SuspendLayout()
		CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.KryptonGroup2.Panel.SuspendLayout()
		CType(Me.cmbEspece, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ctlOrganisme, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Btn_Fermer
		'
		Me.Btn_Fermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Btn_Fermer.Location = New System.Drawing.Point(675, 229)
		Me.Btn_Fermer.Name = "Btn_Fermer"
		Me.Btn_Fermer.Size = New System.Drawing.Size(70, 25)
		Me.Btn_Fermer.TabIndex = 5
		Me.Btn_Fermer.Values.DropDownArrowColor = System.Drawing.Color.Empty
		Me.Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"), System.Drawing.Image)
		Me.Btn_Fermer.Values.Text = "Fermer"
		'
		'MultiSel_Liste
		'
		Me.MultiSel_Liste.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.MultiSel_Liste.Location = New System.Drawing.Point(3, 229)
		Me.MultiSel_Liste.MaximumSize = New System.Drawing.Size(50, 25)
		Me.MultiSel_Liste.MinimumSize = New System.Drawing.Size(50, 25)
		Me.MultiSel_Liste.Name = "MultiSel_Liste"
		Me.MultiSel_Liste.Size = New System.Drawing.Size(50, 25)
		Me.MultiSel_Liste.TabIndex = 2
		'
		'btnSupprTypeCotis
		'
		Me.btnSupprTypeCotis.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnSupprTypeCotis.Location = New System.Drawing.Point(392, 229)
		Me.btnSupprTypeCotis.Name = "btnSupprTypeCotis"
		Me.btnSupprTypeCotis.Size = New System.Drawing.Size(277, 25)
		Me.btnSupprTypeCotis.TabIndex = 4
		Me.btnSupprTypeCotis.Values.DropDownArrowColor = System.Drawing.Color.Empty
		Me.btnSupprTypeCotis.Values.Image = CType(resources.GetObject("btnSupprTypeCotis.Values.Image"), System.Drawing.Image)
		Me.btnSupprTypeCotis.Values.Text = "Suppr. les types de cotisations s" & Global.Microsoft.VisualBasic.ChrW(233) & "lectionn" & Global.Microsoft.VisualBasic.ChrW(233) & "es"
		'
		'dGrid_Cotisations
		'
		Me.dGrid_Cotisations.AllowUserToAddRows = False
		Me.dGrid_Cotisations.AllowUserToDeleteRows = False
		Me.dGrid_Cotisations.AllowUserToResizeRows = False
		DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(198, Byte), Integer))
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.White
		Me.dGrid_Cotisations.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
		Me.dGrid_Cotisations.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.dGrid_Cotisations.AutoGenerateColumns = False
		Me.dGrid_Cotisations.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.dGrid_Cotisations.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Col_Selected, Me.colCodeDepartementSelection, Me.Col_LibelleTypeCotisation, Me.colEstUtilise})
		Me.dGrid_Cotisations.DataSource = Me.dBindTypeCotisations
		Me.dGrid_Cotisations.DisableContextMenu = False
		Me.dGrid_Cotisations.DisableTopLeftMenu = False
		Me.dGrid_Cotisations.Location = New System.Drawing.Point(3, 33)
		Me.dGrid_Cotisations.Name = "dGrid_Cotisations"
		Me.dGrid_Cotisations.RowHeadersWidth = 20
		Me.dGrid_Cotisations.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.dGrid_Cotisations.Size = New System.Drawing.Size(742, 186)
		Me.dGrid_Cotisations.TabIndex = 1
		'
		'Col_Selected
		'
		Me.Col_Selected.DataPropertyName = "Selected"
		Me.Col_Selected.FillWeight = 20.0!
		Me.Col_Selected.Frozen = True
		Me.Col_Selected.HeaderText = "*"
		Me.Col_Selected.Name = "Col_Selected"
		Me.Col_Selected.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		Me.Col_Selected.Width = 20
		'
		'colCodeDepartementSelection
		'
		Me.colCodeDepartementSelection.DataPropertyName = "CodeDepartementSelection"
		Me.colCodeDepartementSelection.HeaderText = "Dept."
		Me.colCodeDepartementSelection.Name = "colCodeDepartementSelection"
		Me.colCodeDepartementSelection.ReadOnly = True
		Me.colCodeDepartementSelection.Width = 50
		'
		'Col_LibelleTypeCotisation
		'
		Me.Col_LibelleTypeCotisation.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.Col_LibelleTypeCotisation.DataPropertyName = "Libelle"
		Me.Col_LibelleTypeCotisation.HeaderText = "Type de cotisation"
		Me.Col_LibelleTypeCotisation.Name = "Col_LibelleTypeCotisation"
		Me.Col_LibelleTypeCotisation.ReadOnly = True
		Me.Col_LibelleTypeCotisation.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
		'
		'colEstUtilise
		'
		Me.colEstUtilise.DataPropertyName = "EstUtilise"
		Me.colEstUtilise.HeaderText = "Est utilis" & Global.Microsoft.VisualBasic.ChrW(233)
		Me.colEstUtilise.Name = "colEstUtilise"
		Me.colEstUtilise.ReadOnly = True
		Me.colEstUtilise.Width = 60
		'
		'dBindTypeCotisations
		'
		Me.dBindTypeCotisations.DataSource = GetType(Lordaren.Facturation.Objets.TypeCotisation)
		'
		'KryptonGroup1
		'
		Me.KryptonGroup1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.KryptonGroup1.Location = New System.Drawing.Point(0, 142)
		Me.KryptonGroup1.Name = "KryptonGroup1"
		'
		'KryptonGroup1.Panel
		'
		Me.KryptonGroup1.Panel.Controls.Add(Me.btnNew)
		Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonLabel1)
		Me.KryptonGroup1.Panel.Controls.Add(Me.dGrid_Cotisations)
		Me.KryptonGroup1.Panel.Controls.Add(Me.MultiSel_Liste)
		Me.KryptonGroup1.Panel.Controls.Add(Me.Btn_Fermer)
		Me.KryptonGroup1.Panel.Controls.Add(Me.btnSupprTypeCotis)
		Me.KryptonGroup1.Size = New System.Drawing.Size(757, 272)
		Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
		Me.KryptonGroup1.StateCommon.Border.Rounding = 7
		Me.KryptonGroup1.TabIndex = 3
		'
		'btnNew
		'
		Me.btnNew.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.btnNew.Location = New System.Drawing.Point(151, 229)
		Me.btnNew.Name = "btnNew"
		Me.btnNew.Size = New System.Drawing.Size(235, 25)
		Me.btnNew.TabIndex = 3
		Me.btnNew.Values.DropDownArrowColor = System.Drawing.Color.Empty
		Me.btnNew.Values.Image = CType(resources.GetObject("btnNew.Values.Image"), System.Drawing.Image)
		Me.btnNew.Values.Text = "Cr" & Global.Microsoft.VisualBasic.ChrW(233) & "er un nouveau type de cotisation"
		'
		'KryptonLabel1
		'
		Me.KryptonLabel1.LabelStyle = Krypton.Toolkit.LabelStyle.TitleControl
		Me.KryptonLabel1.Location = New System.Drawing.Point(3, 3)
		Me.KryptonLabel1.Name = "KryptonLabel1"
		Me.KryptonLabel1.Size = New System.Drawing.Size(265, 29)
		Me.KryptonLabel1.TabIndex = 0
		Me.KryptonLabel1.Values.Text = "Liste des types de cotisations"
		'
		'KryptonGroup2
		'
		Me.KryptonGroup2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
		Me.KryptonGroup2.Location = New System.Drawing.Point(0, 86)
		Me.KryptonGroup2.Name = "KryptonGroup2"
		'
		'KryptonGroup2.Panel
		'
		Me.KryptonGroup2.Panel.Controls.Add(Me.cmbEspece)
		Me.KryptonGroup2.Panel.Controls.Add(Me.ctlAnnee)
		Me.KryptonGroup2.Panel.Controls.Add(Me.ctlOrganisme)
		Me.KryptonGroup2.Size = New System.Drawing.Size(757, 50)
		Me.KryptonGroup2.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
		Me.KryptonGroup2.StateCommon.Border.Rounding = 7
		Me.KryptonGroup2.TabIndex = 2
		'
		'cmbEspece
		'
		Me.cmbEspece.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
		Me.cmbEspece.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbEspece.Location = New System.Drawing.Point(3, 12)
		Me.cmbEspece.Name = "cmbEspece"
		Me.cmbEspece.Size = New System.Drawing.Size(147, 22)
		Me.cmbEspece.TabIndex = 0
		Me.cmbEspece.Titre = "Esp" & Global.Microsoft.VisualBasic.ChrW(232) & "ce"
		'
		'ctlAnnee
		'
		Me.ctlAnnee.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
		Me.ctlAnnee.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlAnnee.Location = New System.Drawing.Point(156, 12)
		Me.ctlAnnee.Name = "ctlAnnee"
		Me.ctlAnnee.Size = New System.Drawing.Size(122, 22)
		Me.ctlAnnee.TabIndex = 1
		Me.ctlAnnee.Titre = "Campagne"
		'
		'ctlOrganisme
		'
		Me.ctlOrganisme.Anchor = CType(((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right) _
            Or System.Windows.Forms.AnchorStyles.Top), System.Windows.Forms.AnchorStyles)
		Me.ctlOrganisme.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Transparent
		Me.ctlOrganisme.DisplayMode = Lordaren.Winforms.KryptonToolkit.Controls.CtlOrganismeDisplayMode.SelectionAndCreationOnDoubleClick
		Me.ctlOrganisme.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.ctlOrganisme.LoadMode = Lordaren.Winforms.KryptonToolkit.Controls.CtlOrganismeLoadMode.Individus
		Me.ctlOrganisme.Location = New System.Drawing.Point(282, 12)
		Me.ctlOrganisme.Name = "ctlOrganisme"
		Me.ctlOrganisme.Size = New System.Drawing.Size(463, 22)
		Me.ctlOrganisme.TabIndex = 2
		'
		'GestionTypeCotis
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BanniereImage = CType(resources.GetObject("$this.BanniereImage"), System.Drawing.Image)
		Me.BanniereTexte = "Cette fen" & Global.Microsoft.VisualBasic.ChrW(234) & "tre permet de g" & Global.Microsoft.VisualBasic.ChrW(233) & "rer le param" & Global.Microsoft.VisualBasic.ChrW(233) & "trage des types de cotisation."
		Me.BanniereTitre = "Param" & Global.Microsoft.VisualBasic.ChrW(233) & "trage des types de cotisation"
		Me.ClientSize = New System.Drawing.Size(757, 441)
		Me.Controls.Add(Me.KryptonGroup2)
		Me.Controls.Add(Me.KryptonGroup1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MinimumSize = New System.Drawing.Size(763, 467)
		Me.Name = "GestionTypeCotis"
		Me.ShowBanniere = True
		Me.ShowStatusStrip = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Cotisations - Param" & Global.Microsoft.VisualBasic.ChrW(233) & "trage des types de cotisation"
		Me.Controls.SetChildIndex(Me.KryptonGroup1, 0)
		Me.Controls.SetChildIndex(Me.KryptonGroup2, 0)
		CType(Me.MultiSel_Liste, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dGrid_Cotisations, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.dBindTypeCotisations, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonGroup1.Panel.ResumeLayout(False)
		Me.KryptonGroup1.Panel.PerformLayout()
		CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.KryptonGroup2.Panel, System.ComponentModel.ISupportInitialize).EndInit()
		Me.KryptonGroup2.Panel.ResumeLayout(False)
		CType(Me.KryptonGroup2, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.cmbEspece, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ctlAnnee, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ctlOrganisme, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

    End Sub

#Region "Champs des contrôles du formulaires"

    Private WithEvents Btn_Fermer As Krypton.Toolkit.KryptonButton
    Private WithEvents btnSupprTypeCotis As Krypton.Toolkit.KryptonButton
    Private WithEvents dGrid_Cotisations As GallaTor.Winforms.KryptonToolkit.Controls.DataGridView
    Private WithEvents dBindTypeCotisations As BindingSource
    Private WithEvents MultiSel_Liste As GallaTor.Winforms.KryptonToolkit.Controls.MultiSelect
    Private WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
    Private WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel
    Private WithEvents KryptonGroup2 As Krypton.Toolkit.KryptonGroup
    Private WithEvents ctlOrganisme As OrganismeSelector
    Private WithEvents cmbEspece As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Private WithEvents ctlAnnee As GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector
    Private WithEvents btnNew As Krypton.Toolkit.KryptonButton
    Private WithEvents Col_Selected As DataGridViewCheckBoxColumn
    Private WithEvents colCodeDepartementSelection As DataGridViewTextBoxColumn
    Private WithEvents Col_LibelleTypeCotisation As DataGridViewTextBoxColumn
    Private WithEvents colEstUtilise As DataGridViewCheckBoxColumn

#End Region

End Class
End Namespace
