Namespace Facturation.Winforms.KryptonToolkit.Controls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public NotInheritable Class CtlMajBordereauTransDetteAtm
    Inherits GallaTor.Winforms.KryptonToolkit.Controls.KryptonUserControl

    'UserControl remplace la méthode Dispose pour nettoyer la liste des composants.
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(CtlMajBordereauTransDetteAtm))
        btnCompositionCotis = New Krypton.Toolkit.KryptonButton()
        Btn_Modifier = New Krypton.Toolkit.KryptonButton()
        txtDescription = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        dBindBordereauATM = New BindingSource(components)
        txtNbBordereaux = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Btn_Creer = New Krypton.Toolkit.KryptonButton()
        Btn_Imprimer = New Krypton.Toolkit.KryptonButton()
        Btn_OterValidation = New Krypton.Toolkit.KryptonButton()
        Btn_Valider = New Krypton.Toolkit.KryptonButton()
        txtDtValidation = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        txtDtEmission = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector()
        txtNumOrdre = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        Btn_New = New Krypton.Toolkit.KryptonButton()
        Btn_Effacer = New Krypton.Toolkit.KryptonButton()
        Btn_Supprimer = New Krypton.Toolkit.KryptonButton()
        Lbl_Titre = New Krypton.Toolkit.KryptonLabel()
        grpBoxComposition = New GallaTor.Winforms.KryptonToolkit.Controls.GroupBoxPanel()
        LabeledTextBox1 = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        txtTotalTTC = New GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox()
        grpBoxCaracteristique = New GallaTor.Winforms.KryptonToolkit.Controls.GroupBoxPanel()
        ctlCampagne = New GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector()
        btnPrintLettreAbandonCvo = New Krypton.Toolkit.KryptonButton()
        btnExportListeATM = New Krypton.Toolkit.KryptonButton()
        dialFolder = New FolderBrowserDialog()
        CType(txtDescription, ComponentModel.ISupportInitialize).BeginInit()
        CType(dBindBordereauATM, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtNbBordereaux, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDtValidation, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtDtEmission, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtNumOrdre, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpBoxComposition, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpBoxComposition.Panel, ComponentModel.ISupportInitialize).BeginInit()
        grpBoxComposition.Panel.SuspendLayout()
        CType(LabeledTextBox1, ComponentModel.ISupportInitialize).BeginInit()
        CType(txtTotalTTC, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpBoxCaracteristique, ComponentModel.ISupportInitialize).BeginInit()
        CType(grpBoxCaracteristique.Panel, ComponentModel.ISupportInitialize).BeginInit()
        grpBoxCaracteristique.Panel.SuspendLayout()
        CType(ctlCampagne, ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' btnCompositionCotis
        ' 
        btnCompositionCotis.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        btnCompositionCotis.Location = New Point(139, 6)
        btnCompositionCotis.Name = "btnCompositionCotis"
        btnCompositionCotis.Size = New Size(130, 26)
        btnCompositionCotis.TabIndex = 1
        btnCompositionCotis.Values.DropDownArrowColor = Color.Empty
        btnCompositionCotis.Values.Image = CType(resources.GetObject("btnCompositionCotis.Values.Image"), Image)
        btnCompositionCotis.Values.Text = "Composition"
        ' 
        ' Btn_Modifier
        ' 
        Btn_Modifier.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Btn_Modifier.Location = New Point(436, 188)
        Btn_Modifier.Name = "Btn_Modifier"
        Btn_Modifier.Size = New Size(84, 26)
        Btn_Modifier.TabIndex = 4
        Btn_Modifier.Values.DropDownArrowColor = Color.Empty
        Btn_Modifier.Values.Image = CType(resources.GetObject("Btn_Modifier.Values.Image"), Image)
        Btn_Modifier.Values.Text = "Modifier"
        ' 
        ' txtDescription
        ' 
        txtDescription.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        txtDescription.DataBindings.Add(New Binding("Text", dBindBordereauATM, "Description", True))
        txtDescription.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtDescription.LabelText = "Description"
        txtDescription.Location = New Point(6, 53)
        txtDescription.MaxLength = 32767
        txtDescription.Multiline = True
        txtDescription.Name = "txtDescription"
        txtDescription.Size = New Size(313, 77)
        txtDescription.TabIndex = 3
        txtDescription.TextBackColor = Color.Empty
        ' 
        ' dBindBordereauATM
        ' 
        dBindBordereauATM.DataSource = GetType(Facturation.Objets.BordereauTransDetteAtm)
        ' 
        ' txtNbBordereaux
        ' 
        txtNbBordereaux.DataBindings.Add(New Binding("Text", dBindBordereauATM, "NombreCotisations", True))
        txtNbBordereaux.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtNbBordereaux.LabelText = "Nb. cotisations"
        txtNbBordereaux.Location = New Point(3, 10)
        txtNbBordereaux.MaxLength = 32767
        txtNbBordereaux.Name = "txtNbBordereaux"
        txtNbBordereaux.ReadOnly = True
        txtNbBordereaux.Size = New Size(131, 22)
        txtNbBordereaux.TabIndex = 0
        txtNbBordereaux.TextAlign = HorizontalAlignment.Center
        txtNbBordereaux.TextBackColor = Color.Empty
        ' 
        ' Btn_Creer
        ' 
        Btn_Creer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        Btn_Creer.Location = New Point(6, 136)
        Btn_Creer.Name = "Btn_Creer"
        Btn_Creer.Size = New Size(133, 26)
        Btn_Creer.TabIndex = 4
        Btn_Creer.Values.DropDownArrowColor = Color.Empty
        Btn_Creer.Values.Image = CType(resources.GetObject("Btn_Creer.Values.Image"), Image)
        Btn_Creer.Values.Text = "Créer ce bordereau"
        ' 
        ' Btn_Imprimer
        ' 
        Btn_Imprimer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Btn_Imprimer.Location = New Point(521, 188)
        Btn_Imprimer.Name = "Btn_Imprimer"
        Btn_Imprimer.Size = New Size(125, 26)
        Btn_Imprimer.TabIndex = 5
        Btn_Imprimer.Values.DropDownArrowColor = Color.Empty
        Btn_Imprimer.Values.Image = CType(resources.GetObject("Btn_Imprimer.Values.Image"), Image)
        Btn_Imprimer.Values.Text = "Imprimer ce bord."
        ' 
        ' Btn_OterValidation
        ' 
        Btn_OterValidation.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Btn_OterValidation.Location = New Point(217, 136)
        Btn_OterValidation.Name = "Btn_OterValidation"
        Btn_OterValidation.Size = New Size(102, 26)
        Btn_OterValidation.TabIndex = 7
        Btn_OterValidation.Values.DropDownArrowColor = Color.Empty
        Btn_OterValidation.Values.Image = CType(resources.GetObject("Btn_OterValidation.Values.Image"), Image)
        Btn_OterValidation.Values.Text = "Oter la valid."
        ' 
        ' Btn_Valider
        ' 
        Btn_Valider.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Btn_Valider.Location = New Point(147, 136)
        Btn_Valider.Name = "Btn_Valider"
        Btn_Valider.Size = New Size(64, 26)
        Btn_Valider.TabIndex = 6
        Btn_Valider.Values.DropDownArrowColor = Color.Empty
        Btn_Valider.Values.Image = CType(resources.GetObject("Btn_Valider.Values.Image"), Image)
        Btn_Valider.Values.Text = "Valider"
        ' 
        ' txtDtValidation
        ' 
        txtDtValidation.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        txtDtValidation.DataBindings.Add(New Binding("Value", dBindBordereauATM, "DateValidation", True))
        txtDtValidation.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtDtValidation.LabelText = "Validé le"
        txtDtValidation.Location = New Point(6, 140)
        txtDtValidation.MaxDate = #12/31/9998#
        txtDtValidation.MinDate = #1/1/1753#
        txtDtValidation.Name = "txtDtValidation"
        txtDtValidation.ReadOnly = True
        txtDtValidation.Size = New Size(134, 21)
        txtDtValidation.TabIndex = 5
        ' 
        ' txtDtEmission
        ' 
        txtDtEmission.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        txtDtEmission.DataBindings.Add(New Binding("Value", dBindBordereauATM, "DateCreation", True))
        txtDtEmission.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtDtEmission.LabelText = "Bordereau créé le"
        txtDtEmission.Location = New Point(19, 29)
        txtDtEmission.MaxDate = #12/31/9998#
        txtDtEmission.MinDate = #1/1/1753#
        txtDtEmission.Name = "txtDtEmission"
        txtDtEmission.ReadOnly = True
        txtDtEmission.Size = New Size(191, 21)
        txtDtEmission.TabIndex = 2
        ' 
        ' txtNumOrdre
        ' 
        txtNumOrdre.Anchor = AnchorStyles.Left Or AnchorStyles.Top Or AnchorStyles.Right
        txtNumOrdre.DataBindings.Add(New Binding("Text", dBindBordereauATM, "LibelleNumeroOrdre", True))
        txtNumOrdre.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtNumOrdre.LabelText = "N° d'ordre"
        txtNumOrdre.Location = New Point(166, 4)
        txtNumOrdre.MaxLength = 32767
        txtNumOrdre.Name = "txtNumOrdre"
        txtNumOrdre.ReadOnly = True
        txtNumOrdre.Size = New Size(153, 22)
        txtNumOrdre.TabIndex = 1
        txtNumOrdre.TextAlign = HorizontalAlignment.Center
        txtNumOrdre.TextBackColor = Color.Empty
        ' 
        ' Btn_New
        ' 
        Btn_New.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Btn_New.Location = New Point(423, 4)
        Btn_New.Name = "Btn_New"
        Btn_New.Size = New Size(151, 26)
        Btn_New.TabIndex = 1
        Btn_New.Values.DropDownArrowColor = Color.Empty
        Btn_New.Values.Image = CType(resources.GetObject("Btn_New.Values.Image"), Image)
        Btn_New.Values.Text = "Nouveau bordereau"
        ' 
        ' Btn_Effacer
        ' 
        Btn_Effacer.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        Btn_Effacer.Location = New Point(580, 4)
        Btn_Effacer.Name = "Btn_Effacer"
        Btn_Effacer.Size = New Size(66, 26)
        Btn_Effacer.TabIndex = 8
        Btn_Effacer.Values.DropDownArrowColor = Color.Empty
        Btn_Effacer.Values.Image = CType(resources.GetObject("Btn_Effacer.Values.Image"), Image)
        Btn_Effacer.Values.Text = "Effacer"
        ' 
        ' Btn_Supprimer
        ' 
        Btn_Supprimer.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Btn_Supprimer.Location = New Point(340, 188)
        Btn_Supprimer.Name = "Btn_Supprimer"
        Btn_Supprimer.Size = New Size(94, 26)
        Btn_Supprimer.TabIndex = 9
        Btn_Supprimer.Values.DropDownArrowColor = Color.Empty
        Btn_Supprimer.Values.Image = CType(resources.GetObject("Btn_Supprimer.Values.Image"), Image)
        Btn_Supprimer.Values.Text = "Supprimer"
        ' 
        ' Lbl_Titre
        ' 
        Lbl_Titre.LabelStyle = Krypton.Toolkit.LabelStyle.NormalPanel
        Lbl_Titre.Location = New Point(3, 4)
        Lbl_Titre.Name = "Lbl_Titre"
        Lbl_Titre.Size = New Size(422, 29)
        Lbl_Titre.TabIndex = 0
        Lbl_Titre.Values.Text = "Saisie / Modif. bord. de transfert de dette ATM"
        ' 
        ' grpBoxComposition
        ' 
        grpBoxComposition.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        grpBoxComposition.CaptionStyle = Krypton.Toolkit.LabelStyle.ItalicPanel
        grpBoxComposition.Location = New Point(340, 33)
        grpBoxComposition.Name = "grpBoxComposition"
        ' 
        ' grpBoxComposition.Panel
        ' 
        grpBoxComposition.Panel.Controls.Add(LabeledTextBox1)
        grpBoxComposition.Panel.Controls.Add(txtTotalTTC)
        grpBoxComposition.Panel.Controls.Add(btnCompositionCotis)
        grpBoxComposition.Panel.Controls.Add(txtNbBordereaux)
        grpBoxComposition.Size = New Size(306, 88)
        grpBoxComposition.TabIndex = 3
        grpBoxComposition.Values.Heading = "Composition du bordereau"
        ' 
        ' LabeledTextBox1
        ' 
        LabeledTextBox1.DataBindings.Add(New Binding("Text", dBindBordereauATM, "LibelleCvoTotalUbe", True))
        LabeledTextBox1.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        LabeledTextBox1.LabelText = "Total UBE"
        LabeledTextBox1.Location = New Point(3, 41)
        LabeledTextBox1.MaxLength = 32767
        LabeledTextBox1.Name = "LabeledTextBox1"
        LabeledTextBox1.ReadOnly = True
        LabeledTextBox1.Size = New Size(130, 22)
        LabeledTextBox1.TabIndex = 4
        LabeledTextBox1.TextAlign = HorizontalAlignment.Right
        LabeledTextBox1.TextBackColor = Color.Empty
        ' 
        ' txtTotalTTC
        ' 
        txtTotalTTC.DataBindings.Add(New Binding("Text", dBindBordereauATM, "LibelleCvoTotalHT", True))
        txtTotalTTC.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtTotalTTC.LabelText = "Total HT"
        txtTotalTTC.Location = New Point(132, 41)
        txtTotalTTC.MaxLength = 32767
        txtTotalTTC.Name = "txtTotalTTC"
        txtTotalTTC.ReadOnly = True
        txtTotalTTC.Size = New Size(137, 22)
        txtTotalTTC.TabIndex = 5
        txtTotalTTC.TextAlign = HorizontalAlignment.Right
        txtTotalTTC.TextBackColor = Color.Empty
        ' 
        ' grpBoxCaracteristique
        ' 
        grpBoxCaracteristique.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        grpBoxCaracteristique.Location = New Point(6, 33)
        grpBoxCaracteristique.Name = "grpBoxCaracteristique"
        ' 
        ' grpBoxCaracteristique.Panel
        ' 
        grpBoxCaracteristique.Panel.Controls.Add(ctlCampagne)
        grpBoxCaracteristique.Panel.Controls.Add(txtDtEmission)
        grpBoxCaracteristique.Panel.Controls.Add(txtNumOrdre)
        grpBoxCaracteristique.Panel.Controls.Add(txtDescription)
        grpBoxCaracteristique.Panel.Controls.Add(txtDtValidation)
        grpBoxCaracteristique.Panel.Controls.Add(Btn_Creer)
        grpBoxCaracteristique.Panel.Controls.Add(Btn_Valider)
        grpBoxCaracteristique.Panel.Controls.Add(Btn_OterValidation)
        grpBoxCaracteristique.Size = New Size(328, 186)
        grpBoxCaracteristique.TabIndex = 2
        grpBoxCaracteristique.Values.Description = "ID: {0}"
        grpBoxCaracteristique.Values.Heading = "Caractéristiques du bordereau"
        ' 
        ' ctlCampagne
        ' 
        ctlCampagne.DataBindings.Add(New Binding("Annee", dBindBordereauATM, "Campagne", True, DataSourceUpdateMode.OnPropertyChanged))
        ctlCampagne.Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        ctlCampagne.Location = New Point(6, 4)
        ctlCampagne.Name = "ctlCampagne"
        ctlCampagne.Size = New Size(156, 22)
        ctlCampagne.TabIndex = 0
        ctlCampagne.Titre = "Campagne C.V.O"
        ' 
        ' btnPrintLettreAbandonCvo
        ' 
        btnPrintLettreAbandonCvo.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnPrintLettreAbandonCvo.Location = New Point(340, 126)
        btnPrintLettreAbandonCvo.Name = "btnPrintLettreAbandonCvo"
        btnPrintLettreAbandonCvo.Size = New Size(306, 26)
        btnPrintLettreAbandonCvo.TabIndex = 6
        btnPrintLettreAbandonCvo.Values.DropDownArrowColor = Color.Empty
        btnPrintLettreAbandonCvo.Values.Image = CType(resources.GetObject("btnPrintLettreAbandonCvo.Values.Image"), Image)
        btnPrintLettreAbandonCvo.Values.Text = "Imprimer la lettre d'information pour l'éleveur"
        ' 
        ' btnExportListeATM
        ' 
        btnExportListeATM.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnExportListeATM.Location = New Point(340, 156)
        btnExportListeATM.Name = "btnExportListeATM"
        btnExportListeATM.Size = New Size(133, 26)
        btnExportListeATM.TabIndex = 7
        btnExportListeATM.Values.DropDownArrowColor = Color.Empty
        btnExportListeATM.Values.Image = CType(resources.GetObject("btnExportListeATM.Values.Image"), Image)
        btnExportListeATM.Values.Text = "Créer fichier A.T.M"
        ' 
        ' CtlMajBordereauTransDetteAtm
        ' 
        AutoScaleDimensions = New SizeF(6F, 14F)
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(btnExportListeATM)
        Controls.Add(btnPrintLettreAbandonCvo)
        Controls.Add(grpBoxCaracteristique)
        Controls.Add(grpBoxComposition)
        Controls.Add(Lbl_Titre)
        Controls.Add(Btn_Modifier)
        Controls.Add(Btn_Imprimer)
        Controls.Add(Btn_New)
        Controls.Add(Btn_Effacer)
        Controls.Add(Btn_Supprimer)
        Font = New Font("Arial", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        MinimumSize = New Size(606, 222)
        Name = "CtlMajBordereauTransDetteAtm"
        Size = New Size(656, 222)
        CType(txtDescription, ComponentModel.ISupportInitialize).EndInit()
        CType(dBindBordereauATM, ComponentModel.ISupportInitialize).EndInit()
        CType(txtNbBordereaux, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDtValidation, ComponentModel.ISupportInitialize).EndInit()
        CType(txtDtEmission, ComponentModel.ISupportInitialize).EndInit()
        CType(txtNumOrdre, ComponentModel.ISupportInitialize).EndInit()
        CType(grpBoxComposition.Panel, ComponentModel.ISupportInitialize).EndInit()
        grpBoxComposition.Panel.ResumeLayout(False)
        CType(grpBoxComposition, ComponentModel.ISupportInitialize).EndInit()
        CType(LabeledTextBox1, ComponentModel.ISupportInitialize).EndInit()
        CType(txtTotalTTC, ComponentModel.ISupportInitialize).EndInit()
        CType(grpBoxCaracteristique.Panel, ComponentModel.ISupportInitialize).EndInit()
        grpBoxCaracteristique.Panel.ResumeLayout(False)
        CType(grpBoxCaracteristique, ComponentModel.ISupportInitialize).EndInit()
        CType(ctlCampagne, ComponentModel.ISupportInitialize).EndInit()
        CType(Me, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Private WithEvents Btn_New As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Effacer As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Supprimer As Krypton.Toolkit.KryptonButton
    Private WithEvents dBindBordereauATM As BindingSource
    Private WithEvents txtDtEmission As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Private WithEvents txtNumOrdre As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtDtValidation As GallaTor.Winforms.KryptonToolkit.Controls.LabeledDateSelector
    Private WithEvents Btn_OterValidation As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Valider As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Creer As Krypton.Toolkit.KryptonButton
    Private WithEvents Btn_Imprimer As Krypton.Toolkit.KryptonButton
    Private WithEvents txtNbBordereaux As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents txtDescription As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents Btn_Modifier As Krypton.Toolkit.KryptonButton
    Private WithEvents btnCompositionCotis As Krypton.Toolkit.KryptonButton
    Private WithEvents Lbl_Titre As Krypton.Toolkit.KryptonLabel
    Private WithEvents grpBoxComposition As GallaTor.Winforms.KryptonToolkit.Controls.GroupBoxPanel
    Private WithEvents grpBoxCaracteristique As GallaTor.Winforms.KryptonToolkit.Controls.GroupBoxPanel
    Private WithEvents txtTotalTTC As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents LabeledTextBox1 As GallaTor.Winforms.KryptonToolkit.Controls.LabeledTextBox
    Private WithEvents btnPrintLettreAbandonCvo As Krypton.Toolkit.KryptonButton
    Private WithEvents btnExportListeATM As Krypton.Toolkit.KryptonButton
    Private WithEvents ctlCampagne As GallaTor.Winforms.KryptonToolkit.Controls.AnneeSelector
    Private WithEvents dialFolder As FolderBrowserDialog
End Class
End Namespace
