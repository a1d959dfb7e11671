Namespace Elevage.Winforms.KryptonToolkit.Forms.Ipg
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MapElevage
    Inherits GallaTor.Winforms.KryptonToolkit.Forms.BaseForm

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MapElevage))
        Me.Btn_Fermer = New Krypton.Toolkit.KryptonButton()
        Me.KryptonGroup1 = New Krypton.Toolkit.KryptonGroup()
        Me.cmbTypeCarte = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox()
        Me.btnRemoveAllMarks = New Krypton.Toolkit.KryptonButton()
        Me.txtNbMarqueurs = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.KryptonLabel1 = New Krypton.Toolkit.KryptonLabel()
        Me.txtPrecision = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtLatitude = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.txtLongitude = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Me.MapCtl = New GMap.NET.WindowsForms.GMapControl()
        Me.KryptonLabel2 = New Krypton.Toolkit.KryptonLabel()
        Me.CheptelSelect = New Lordaren.Winforms.KryptonToolkit.Controls.ExtendedTiersSelector()
        Me.lboxMarks = New Krypton.Toolkit.KryptonListBox()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.KryptonGroup1.Panel.SuspendLayout()
        Me.KryptonGroup1.SuspendLayout()
        CType(Me.cmbTypeCarte, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNbMarqueurs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPrecision, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLatitude, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtLongitude, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CheptelSelect, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Btn_Fermer
        '
        Me.Btn_Fermer.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Btn_Fermer.Location = New System.Drawing.Point(976, 657)
        Me.Btn_Fermer.Name = "Btn_Fermer"
        Me.Btn_Fermer.Size = New System.Drawing.Size(70, 30)
        Me.Btn_Fermer.TabIndex = 3
        Me.Btn_Fermer.Values.Image = CType(resources.GetObject("Btn_Fermer.Values.Image"), System.Drawing.Image)
        Me.Btn_Fermer.Values.Text = "Fermer"
        '
        'KryptonGroup1
        '
        Me.KryptonGroup1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.KryptonGroup1.Location = New System.Drawing.Point(0, 247)
        Me.KryptonGroup1.Name = "KryptonGroup1"
        '
        'KryptonGroup1.Panel
        '
        Me.KryptonGroup1.Panel.Controls.Add(Me.lboxMarks)
        Me.KryptonGroup1.Panel.Controls.Add(Me.cmbTypeCarte)
        Me.KryptonGroup1.Panel.Controls.Add(Me.btnRemoveAllMarks)
        Me.KryptonGroup1.Panel.Controls.Add(Me.txtNbMarqueurs)
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonLabel1)
        Me.KryptonGroup1.Panel.Controls.Add(Me.txtPrecision)
        Me.KryptonGroup1.Panel.Controls.Add(Me.txtLatitude)
        Me.KryptonGroup1.Panel.Controls.Add(Me.txtLongitude)
        Me.KryptonGroup1.Panel.Controls.Add(Me.MapCtl)
        Me.KryptonGroup1.Panel.Controls.Add(Me.KryptonLabel2)
        Me.KryptonGroup1.Size = New System.Drawing.Size(1058, 404)
        Me.KryptonGroup1.StateCommon.Border.DrawBorders = CType((((Krypton.Toolkit.PaletteDrawBorders.Top Or Krypton.Toolkit.PaletteDrawBorders.Bottom) _
            Or Krypton.Toolkit.PaletteDrawBorders.Left) _
            Or Krypton.Toolkit.PaletteDrawBorders.Right), Krypton.Toolkit.PaletteDrawBorders)
        Me.KryptonGroup1.StateCommon.Border.Rounding = 7.0!
        Me.KryptonGroup1.TabIndex = 4
        '
        'cmbTypeCarte
        '
        Me.cmbTypeCarte.BackColor = System.Drawing.Color.White
        Me.cmbTypeCarte.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Flat
        Me.cmbTypeCarte.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTypeCarte.Location = New System.Drawing.Point(9, 31)
        Me.cmbTypeCarte.Name = "cmbTypeCarte"
        Me.cmbTypeCarte.Size = New System.Drawing.Size(258, 18)
        Me.cmbTypeCarte.TabIndex = 16
        Me.cmbTypeCarte.Titre = "Type de carte"
        '
        'btnRemoveAllMarks
        '
        Me.btnRemoveAllMarks.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnRemoveAllMarks.Location = New System.Drawing.Point(50, 354)
        Me.btnRemoveAllMarks.Name = "btnRemoveAllMarks"
        Me.btnRemoveAllMarks.Size = New System.Drawing.Size(203, 30)
        Me.btnRemoveAllMarks.TabIndex = 15
        Me.btnRemoveAllMarks.Values.Image = CType(resources.GetObject("btnRemoveAllMarks.Values.Image"), System.Drawing.Image)
        Me.btnRemoveAllMarks.Values.Text = "Supprimer tous les marqueurs"
        '
        'txtNbMarqueurs
        '
        Me.txtNbMarqueurs.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtNbMarqueurs.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Flat
        Me.txtNbMarqueurs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtNbMarqueurs.LabelText = "Nombre de marqueurs"
        Me.txtNbMarqueurs.Location = New System.Drawing.Point(9, 329)
        Me.txtNbMarqueurs.MaxLength = 255
        Me.txtNbMarqueurs.Name = "txtNbMarqueurs"
        Me.txtNbMarqueurs.ReadOnly = True
        Me.txtNbMarqueurs.Size = New System.Drawing.Size(258, 19)
        Me.txtNbMarqueurs.TabIndex = 14
        Me.txtNbMarqueurs.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtNbMarqueurs.TextBackColor = System.Drawing.Color.Empty
        '
        'KryptonLabel1
        '
        Me.KryptonLabel1.LabelStyle = Krypton.Toolkit.LabelStyle.TitleControl
        Me.KryptonLabel1.Location = New System.Drawing.Point(9, 138)
        Me.KryptonLabel1.Name = "KryptonLabel1"
        Me.KryptonLabel1.Size = New System.Drawing.Size(193, 24)
        Me.KryptonLabel1.TabIndex = 13
        Me.KryptonLabel1.Values.Text = "Marqueurs sur la carte"
        '
        'txtPrecision
        '
        Me.txtPrecision.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Flat
        Me.txtPrecision.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPrecision.LabelText = "Précision"
        Me.txtPrecision.Location = New System.Drawing.Point(17, 57)
        Me.txtPrecision.MaxLength = 255
        Me.txtPrecision.Name = "txtPrecision"
        Me.txtPrecision.ReadOnly = True
        Me.txtPrecision.Size = New System.Drawing.Size(250, 19)
        Me.txtPrecision.TabIndex = 12
        Me.txtPrecision.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtPrecision.TextBackColor = System.Drawing.Color.Empty
        '
        'txtLatitude
        '
        Me.txtLatitude.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Flat
        Me.txtLatitude.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLatitude.LabelText = "Latitude"
        Me.txtLatitude.Location = New System.Drawing.Point(21, 85)
        Me.txtLatitude.MaxLength = 255
        Me.txtLatitude.Name = "txtLatitude"
        Me.txtLatitude.ReadOnly = True
        Me.txtLatitude.Size = New System.Drawing.Size(246, 19)
        Me.txtLatitude.TabIndex = 11
        Me.txtLatitude.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLatitude.TextBackColor = System.Drawing.Color.Empty
        '
        'txtLongitude
        '
        Me.txtLongitude.BackStyleType = GallaTor.Winforms.KryptonToolkit.Controls.BackStyleType.Flat
        Me.txtLongitude.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtLongitude.LabelText = "Longitude"
        Me.txtLongitude.Location = New System.Drawing.Point(9, 113)
        Me.txtLongitude.MaxLength = 255
        Me.txtLongitude.Name = "txtLongitude"
        Me.txtLongitude.ReadOnly = True
        Me.txtLongitude.Size = New System.Drawing.Size(258, 19)
        Me.txtLongitude.TabIndex = 10
        Me.txtLongitude.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtLongitude.TextBackColor = System.Drawing.Color.Empty
        '
        'MapCtl
        '
        Me.MapCtl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.MapCtl.Bearing = 0!
        Me.MapCtl.CanDragMap = True
        Me.MapCtl.EmptyTileColor = System.Drawing.Color.Navy
        Me.MapCtl.GrayScaleMode = False
        Me.MapCtl.HelperLineOption = GMap.NET.WindowsForms.HelperLineOptions.DontShow
        Me.MapCtl.LevelsKeepInMemory = 5
        Me.MapCtl.Location = New System.Drawing.Point(273, 3)
        Me.MapCtl.MarkersEnabled = True
        Me.MapCtl.MaxZoom = 2
        Me.MapCtl.MinZoom = 2
        Me.MapCtl.MouseWheelZoomEnabled = True
        Me.MapCtl.MouseWheelZoomType = GMap.NET.MouseWheelZoomType.MousePositionAndCenter
        Me.MapCtl.Name = "MapCtl"
        Me.MapCtl.NegativeMode = False
        Me.MapCtl.PolygonsEnabled = True
        Me.MapCtl.RetryLoadTile = 0
        Me.MapCtl.RoutesEnabled = True
        Me.MapCtl.ScaleMode = GMap.NET.WindowsForms.ScaleModes.[Integer]
        Me.MapCtl.SelectedAreaFillColor = System.Drawing.Color.FromArgb(CType(CType(33, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(105, Byte), Integer), CType(CType(225, Byte), Integer))
        Me.MapCtl.ShowTileGridLines = False
        Me.MapCtl.Size = New System.Drawing.Size(776, 392)
        Me.MapCtl.TabIndex = 2
        Me.MapCtl.Zoom = 0R
        '
        'KryptonLabel2
        '
        Me.KryptonLabel2.LabelStyle = Krypton.Toolkit.LabelStyle.TitleControl
        Me.KryptonLabel2.Location = New System.Drawing.Point(3, 3)
        Me.KryptonLabel2.Name = "KryptonLabel2"
        Me.KryptonLabel2.Size = New System.Drawing.Size(240, 24)
        Me.KryptonLabel2.TabIndex = 1
        Me.KryptonLabel2.Values.Text = "Localisation de l'exploitation"
        '
        'CheptelSelect
        '
        Me.CheptelSelect.AllowedTiers = Lordaren.InterServices.Objets.TiersFilterMode.ETATS_CIVILS_VALIDES
        Me.CheptelSelect.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheptelSelect.AutoLoadTiers = False
        Me.CheptelSelect.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheptelSelect.Location = New System.Drawing.Point(0, 86)
        Me.CheptelSelect.MaximumSize = New System.Drawing.Size(10000, 155)
        Me.CheptelSelect.MinimumSize = New System.Drawing.Size(741, 155)
        Me.CheptelSelect.Name = "CheptelSelect"
        Me.CheptelSelect.Size = New System.Drawing.Size(1058, 155)
        Me.CheptelSelect.TabIndex = 2
        '
        'lboxMarks
        '
        Me.lboxMarks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lboxMarks.Location = New System.Drawing.Point(9, 168)
        Me.lboxMarks.Name = "lboxMarks"
        Me.lboxMarks.Size = New System.Drawing.Size(258, 155)
        Me.lboxMarks.TabIndex = 17
        '
        'MapElevage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BanniereImage = CType(resources.GetObject("$this.BanniereImage"), System.Drawing.Image)
        Me.BanniereTexte = "Cette fenêtre permet de localiser une ou plusieurs exploitations sur une carte"
        Me.BanniereTitre = "Rechercher la localisation d'un ou plusieurs élevages"
        Me.ClientSize = New System.Drawing.Size(1058, 714)
        Me.Controls.Add(Me.CheptelSelect)
        Me.Controls.Add(Me.KryptonGroup1)
        Me.Controls.Add(Me.Btn_Fermer)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(398, 331)
        Me.Name = "MapElevage"
        Me.ShowBanniere = True
        Me.ShowSizeGrip = False
        Me.ShowStatusStrip = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "EDE - Localisation d'une exploitation"
        Me.Controls.SetChildIndex(Me.Btn_Fermer, 0)
        Me.Controls.SetChildIndex(Me.KryptonGroup1, 0)
        Me.Controls.SetChildIndex(Me.CheptelSelect, 0)
        CType(Me.KryptonGroup1.Panel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup1.Panel.ResumeLayout(False)
        Me.KryptonGroup1.Panel.PerformLayout()
        CType(Me.KryptonGroup1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.KryptonGroup1.ResumeLayout(False)
        CType(Me.cmbTypeCarte, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNbMarqueurs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPrecision, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLatitude, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtLongitude, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CheptelSelect, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private WithEvents Btn_Fermer As Krypton.Toolkit.KryptonButton
    Friend WithEvents KryptonGroup1 As Krypton.Toolkit.KryptonGroup
    Friend WithEvents MapCtl As GMap.NET.WindowsForms.GMapControl
    Private WithEvents KryptonLabel2 As Krypton.Toolkit.KryptonLabel
    Friend WithEvents CheptelSelect As Lordaren.Winforms.KryptonToolkit.Controls.ExtendedTiersSelector
    Private WithEvents txtLongitude As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtLatitude As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtPrecision As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtNbMarqueurs As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents KryptonLabel1 As Krypton.Toolkit.KryptonLabel
    Private WithEvents btnRemoveAllMarks As Krypton.Toolkit.KryptonButton
    Private WithEvents cmbTypeCarte As GallaTor.Winforms.KryptonToolkit.Controls.LabeledComboBox
    Friend WithEvents lboxMarks As Krypton.Toolkit.KryptonListBox
End Class
End Namespace
